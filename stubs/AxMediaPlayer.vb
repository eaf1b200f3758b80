' Stand-in for Windows Media Player's ActiveX control (a renderer that this machine lacks): it plays
' nothing and keeps the name of the file it was last asked to play.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace AxMediaPlayer

    Public Class AxMediaPlayer
        Inherits Control
        Implements ISupportInitialize

        Public OcxState As AxHost.State
        Public FileName As String

        Public Sub Open(ByVal bstrFileName As String)
            FileName = bstrFileName
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
