''' <summary>
''' Adds a URL typed by the user to the white list, the way mnuLWhite_Click adds a live window's URL.
''' </summary>
Public Class frmAddEntry

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If txtURL.Text = "" Then
            MsgBox("You must enter the URL to add to the White List", MsgBoxStyle.Information)
            Exit Sub
        End If
        openDatabase("Select * From WhiteList")
        With rS
            .AddNew()
            .Fields.Item("URL").Value = txtURL.Text
            .Update()
            .Close()
        End With
        ' The new row has the highest ID, as in mnuLWhite_Click.
        rS.Open("Select * From WhiteList Order By ID Desc", cN, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        Dim li As New ListViewItem
        li.Text = CStr(CInt(rS.Fields("ID").Value))
        closeDatabase()
        li.SubItems.Add(txtURL.Text)
        fMain.lstWhite.Items.Add(li)
        Me.Dispose()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Dispose()
    End Sub
End Class
