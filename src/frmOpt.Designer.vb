Partial Class frmOpt
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Friend WithEvents comButton As System.Windows.Forms.ComboBox
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tbGeneral As System.Windows.Forms.TabPage
    Friend WithEvents tbPopup As System.Windows.Forms.TabPage
    Friend WithEvents chkStats As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents chkMin As System.Windows.Forms.CheckBox
    Friend WithEvents chkdBan As System.Windows.Forms.CheckBox
    Friend WithEvents chkdErr As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkdPop As System.Windows.Forms.CheckBox
    Friend WithEvents chkGMenu As System.Windows.Forms.CheckBox
    Friend WithEvents chkNavSound As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents chkStart As System.Windows.Forms.CheckBox
    Friend WithEvents chkWList As System.Windows.Forms.CheckBox
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents chkLog As System.Windows.Forms.CheckBox
    Friend WithEvents llChange As System.Windows.Forms.LinkLabel
    Friend WithEvents llTest As System.Windows.Forms.LinkLabel
    Friend WithEvents chkDSound As System.Windows.Forms.CheckBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents chkSound As System.Windows.Forms.CheckBox
    Friend WithEvents chkTray As System.Windows.Forms.CheckBox
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents fD1 As System.Windows.Forms.OpenFileDialog
End Class
