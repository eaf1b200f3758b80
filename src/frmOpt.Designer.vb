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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.comButton = New System.Windows.Forms.ComboBox
        Me.cmdOk = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tbGeneral = New System.Windows.Forms.TabPage
        Me.tbPopup = New System.Windows.Forms.TabPage
        Me.chkStats = New System.Windows.Forms.CheckBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.chkMin = New System.Windows.Forms.CheckBox
        Me.chkdBan = New System.Windows.Forms.CheckBox
        Me.chkdErr = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkdPop = New System.Windows.Forms.CheckBox
        Me.chkGMenu = New System.Windows.Forms.CheckBox
        Me.chkNavSound = New System.Windows.Forms.CheckBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.chkStart = New System.Windows.Forms.CheckBox
        Me.chkWList = New System.Windows.Forms.CheckBox
        Me.cmdApply = New System.Windows.Forms.Button
        Me.chkLog = New System.Windows.Forms.CheckBox
        Me.llChange = New System.Windows.Forms.LinkLabel
        Me.llTest = New System.Windows.Forms.LinkLabel
        Me.chkDSound = New System.Windows.Forms.CheckBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.chkSound = New System.Windows.Forms.CheckBox
        Me.chkTray = New System.Windows.Forms.CheckBox
        Me.lblFile = New System.Windows.Forms.Label
        Me.fD1 = New System.Windows.Forms.OpenFileDialog
        Me.TabControl1.SuspendLayout()
        Me.tbGeneral.SuspendLayout()
        Me.tbPopup.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.AddRange(New System.Windows.Forms.Control() {Me.tbGeneral, Me.tbPopup})
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(336, 240)
        '
        'tbGeneral
        '
        Me.tbGeneral.Controls.AddRange(New System.Windows.Forms.Control() {Me.PictureBox1, Me.chkStart, Me.chkMin, Me.chkStats, Me.chkNavSound, Me.chkGMenu, Me.chkdPop, Me.chkdErr, Me.chkdBan})
        Me.tbGeneral.Name = "tbGeneral"
        Me.tbGeneral.Text = "General"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(280, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        '
        'chkStart
        '
        Me.chkStart.Location = New System.Drawing.Point(16, 12)
        Me.chkStart.Name = "chkStart"
        Me.chkStart.Size = New System.Drawing.Size(200, 20)
        Me.chkStart.Text = "Start with Windows"
        '
        'chkMin
        '
        Me.chkMin.Location = New System.Drawing.Point(16, 36)
        Me.chkMin.Name = "chkMin"
        Me.chkMin.Size = New System.Drawing.Size(200, 20)
        Me.chkMin.Text = "Start minimized"
        '
        'chkStats
        '
        Me.chkStats.Location = New System.Drawing.Point(16, 60)
        Me.chkStats.Name = "chkStats"
        Me.chkStats.Size = New System.Drawing.Size(200, 20)
        Me.chkStats.Text = "Show the stats panel"
        '
        'chkNavSound
        '
        Me.chkNavSound.Location = New System.Drawing.Point(16, 84)
        Me.chkNavSound.Name = "chkNavSound"
        Me.chkNavSound.Size = New System.Drawing.Size(200, 20)
        Me.chkNavSound.Text = "Play navigation sounds"
        '
        'chkGMenu
        '
        Me.chkGMenu.Location = New System.Drawing.Point(16, 108)
        Me.chkGMenu.Name = "chkGMenu"
        Me.chkGMenu.Size = New System.Drawing.Size(200, 20)
        Me.chkGMenu.Text = "Graphical menus"
        '
        'chkdPop
        '
        Me.chkdPop.Location = New System.Drawing.Point(16, 132)
        Me.chkdPop.Name = "chkdPop"
        Me.chkdPop.Size = New System.Drawing.Size(200, 20)
        Me.chkdPop.Text = "Block popups"
        '
        'chkdErr
        '
        Me.chkdErr.Location = New System.Drawing.Point(16, 156)
        Me.chkdErr.Name = "chkdErr"
        Me.chkdErr.Size = New System.Drawing.Size(200, 20)
        Me.chkdErr.Text = "Block error pages"
        '
        'chkdBan
        '
        Me.chkdBan.Location = New System.Drawing.Point(16, 180)
        Me.chkdBan.Name = "chkdBan"
        Me.chkdBan.Size = New System.Drawing.Size(200, 20)
        Me.chkdBan.Text = "Block banner ads"
        '
        'tbPopup
        '
        Me.tbPopup.Controls.AddRange(New System.Windows.Forms.Control() {Me.PictureBox2, Me.chkSound, Me.lblFile, Me.llTest, Me.llChange, Me.chkDSound, Me.chkTray, Me.chkLog, Me.chkWList, Me.Label2, Me.comButton})
        Me.tbPopup.Name = "tbPopup"
        Me.tbPopup.Text = "Popups"
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(280, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(32, 32)
        '
        'chkSound
        '
        Me.chkSound.Location = New System.Drawing.Point(16, 12)
        Me.chkSound.Name = "chkSound"
        Me.chkSound.Size = New System.Drawing.Size(260, 20)
        Me.chkSound.Text = "Play a sound file when a popup is destroyed"
        '
        'lblFile
        '
        Me.lblFile.Location = New System.Drawing.Point(36, 36)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(140, 20)
        '
        'llTest
        '
        Me.llTest.Location = New System.Drawing.Point(184, 36)
        Me.llTest.Name = "llTest"
        Me.llTest.Size = New System.Drawing.Size(40, 20)
        Me.llTest.Text = "Test"
        '
        'llChange
        '
        Me.llChange.Location = New System.Drawing.Point(232, 36)
        Me.llChange.Name = "llChange"
        Me.llChange.Size = New System.Drawing.Size(56, 20)
        Me.llChange.Text = "Change"
        '
        'chkDSound
        '
        Me.chkDSound.Location = New System.Drawing.Point(16, 60)
        Me.chkDSound.Name = "chkDSound"
        Me.chkDSound.Size = New System.Drawing.Size(260, 20)
        Me.chkDSound.Text = "Beep when a popup is destroyed"
        '
        'chkTray
        '
        Me.chkTray.Location = New System.Drawing.Point(16, 84)
        Me.chkTray.Name = "chkTray"
        Me.chkTray.Size = New System.Drawing.Size(260, 20)
        Me.chkTray.Text = "Flash the tray icon"
        '
        'chkLog
        '
        Me.chkLog.Location = New System.Drawing.Point(16, 108)
        Me.chkLog.Name = "chkLog"
        Me.chkLog.Size = New System.Drawing.Size(260, 20)
        Me.chkLog.Text = "Log destroyed popups"
        '
        'chkWList
        '
        Me.chkWList.Location = New System.Drawing.Point(16, 132)
        Me.chkWList.Name = "chkWList"
        Me.chkWList.Size = New System.Drawing.Size(260, 20)
        Me.chkWList.Text = "Enable the white list"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 160)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(180, 20)
        Me.Label2.Text = "Hold this key to allow a popup:"
        '
        'comButton
        '
        Me.comButton.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comButton.Items.AddRange(New Object() {"Control", "Alt", "Shift"})
        Me.comButton.Location = New System.Drawing.Point(200, 158)
        Me.comButton.Name = "comButton"
        Me.comButton.Size = New System.Drawing.Size(96, 21)
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(104, 256)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(184, 256)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdApply
        '
        Me.cmdApply.Location = New System.Drawing.Point(264, 256)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Text = "Apply"
        '
        'fD1
        '
        Me.fD1.Title = "Choose a sound"
        '
        'frmOpt
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(352, 288)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabControl1, Me.cmdOk, Me.cmdCancel, Me.cmdApply})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOpt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        Me.TabControl1.ResumeLayout(False)
        Me.tbGeneral.ResumeLayout(False)
        Me.tbPopup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
