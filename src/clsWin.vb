Imports System
Imports SHDocVw
Imports mshtml

''' <summary>
''' Listens to the shell window list and wraps each newly registered browser window in a clsIE.
''' </summary>
Public Class clsWin
    Private WithEvents sWin As SHDocVw.ShellWindows

    Public Sub New()
        sWin = New SHDocVw.ShellWindowsClass
    End Sub

    Private Sub sWin_WindowRegistered(ByVal lCookie As Integer) Handles sWin.WindowRegistered
        Dim x As Integer = getNewWindow()        'get new unique array number for new IE
        ' Preserve keeps the existing entries. The upper bound becomes x, so any entries above x
        ' are dropped.
        ReDim Preserve ieArray(x)                    'Increase ieArray's size
        ieArray(x) = New clsIE(sWin.Item(sWin.Count - 1), x)   'set the new window in collection
        x = 0
    End Sub
End Class
