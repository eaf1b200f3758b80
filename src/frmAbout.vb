Public Class frmAbout

#Region " Windows Form Designer generated code "

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

#End Region

''' <summary>
''' Dispose closes the form and runs the Dispose override, which releases components. This instance
''' cannot be shown again.
''' </summary>
Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
    Me.Dispose()
End Sub
End Class
