Partial Public Class frmSplash

    ''' <summary>
    ''' Creates the designer-defined controls so the splash form can be shown.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
