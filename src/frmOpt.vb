''' <summary>
''' Options dialog that loads settings from registry values under optPath into checkboxes, a
''' sound-file label and a modifier-key combo, then writes them back when the user applies. Load
''' reads each value through a new clsREG. Every change handler calls enableApply. cmdApply_Click
''' stores each value and updates the Windows Run key for startup, then calls fMain.LoadOptions so
''' the main form picks up the new values. OK applies and then disposes the form, while Cancel
''' disposes it without writing anything.
''' </summary>
Public Class frmOpt

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmOpt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A failing read or conversion skips only that statement, leaving the control as designed,
        ' and loading continues with the next setting.
        On Error Resume Next
        Dim reg As New clsREG
        ' cmdApply_Click stores these flags as "1" or "0", and VB converts them to Boolean on
        ' assignment, so "1" checks the box and "0" clears it.
        chkStart.Checked = reg.getOtherValue("Startup", optPath)
        chkMin.Checked = reg.getOtherValue("Minimized", optPath)
        chkStats.Checked = reg.getOtherValue("Stats", optPath)
        chkNavSound.Checked = reg.getOtherValue("NavSounds", optPath)
        chkGMenu.Checked = reg.getOtherValue("gMenu", optPath)
        chkdPop.Checked = reg.getOtherValue("bPopups", optPath)
        chkdErr.Checked = reg.getOtherValue("bErrors", optPath)
        chkdBan.Checked = reg.getOtherValue("bBanners", optPath)
        ' The label shows only the text after the last backslash, while Tag keeps the full path
        ' for testing and saving. For example, "C:\Sounds\ding.wav" splits into three parts and
        ' s(2) is "ding.wav".
        Dim s() As String = Split(reg.getOtherValue("SoundPath", optPath), "\")
        lblFile.Text = s(s.GetLength(0) - 1)
        lblFile.Tag = reg.getOtherValue("SoundPath", optPath)
        ' SoundType 1 means the chosen file and 2 means chkDSound. Any other value, such as the 0
        ' written when sound is off, leaves both boxes unchanged.
        Select Case reg.getOtherValue("SoundType", optPath)
            Case 1
                chkSound.Checked = True
                chkDSound.Checked = False
            Case 2
                chkDSound.Checked = True
                chkSound.Checked = False
        End Select
        chkTray.Checked = reg.getOtherValue("FlashIcon", optPath)
        chkLog.Checked = reg.getOtherValue("Logs", optPath)
        chkWList.Checked = reg.getOtherValue("wList", optPath)
        ' The values are Windows virtual-key codes: 17 is Control, 18 is Alt and 16 is Shift. Any
        ' other stored value leaves the combo text as designed.
        Select Case reg.getOtherValue("sKey", optPath)
            Case 17
                comButton.Text = "Control"
            Case 18
                comButton.Text = "Alt"
            Case 16
                comButton.Text = "Shift"
        End Select
        ' Setting Checked above fires the change handlers, which enable Apply, so Apply is
        ' disabled again once loading ends.
        cmdApply.Enabled = False
    End Sub

    Private Function enableApply()
        cmdApply.Enabled = True
    End Function
    ''' <summary>
    ''' The two sound boxes are mutually exclusive, though both may be cleared. Unchecking the other
    ''' box fires its handler, but that handler's If is false, so the calls do not loop.
    ''' </summary>
    Private Sub chkSound_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSound.CheckedChanged
        If chkSound.Checked = True Then chkDSound.Checked = False
        enableApply()
    End Sub
    Private Sub chkDSound_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDSound.CheckedChanged
        If chkDSound.Checked = True Then chkSound.Checked = False
        enableApply()
    End Sub
    Private Sub llTest_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llTest.LinkClicked

        ' Hands the full path kept in Tag, not the shortened label text, to the main form's Media
        ' object.
        fMain.Media.Open(lblFile.Tag)
    End Sub
    Private Sub llChange_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llChange.LinkClicked
        fD1.InitialDirectory = Application.StartupPath & "\Sounds\"
        fD1.Filter = "Wave Files (*.wav)|*.wav|Mp3 Files (*.mp3)|*.mp3"
        ' FileName is cleared first because the ShowDialog result is not checked. An unchanged
        ' empty FileName is the only sign of a cancel, and it keeps the current selection.
        fD1.FileName = ""
        fD1.ShowDialog()
        If fD1.FileName = "" Then Exit Sub
        Dim s() As String = Split(fD1.FileName, "\")
        lblFile.Text = s(s.GetLength(0) - 1)
        lblFile.Tag = fD1.FileName
    End Sub
    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        Dim reg As New clsREG
        If chkStart.Checked = True Then
            reg.setOtherValue("Startup", "1", optPath)
            ' Registers the executable under the Run key with the value name PopupDestroyer, and
            ' unchecking Startup deletes that value.
            reg.setOtherValue("PopupDestroyer", Application.ExecutablePath, "SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
        Else
            reg.setOtherValue("Startup", "0", optPath)
            reg.deleteOtherValue("PopupDestroyer", "SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
        End If

        If chkMin.Checked = True Then reg.setOtherValue("Minimized", "1", optPath) Else reg.setOtherValue("Minimized", "0", optPath)
        If chkStats.Checked = True Then reg.setOtherValue("Stats", "1", optPath) Else reg.setOtherValue("Stats", "0", optPath)
        If chkNavSound.Checked = True Then reg.setOtherValue("NavSounds", "1", optPath) Else reg.setOtherValue("NavSounds", "0", optPath)
        If chkGMenu.Checked = True Then reg.setOtherValue("gMenu", "1", optPath) Else reg.setOtherValue("gMenu", "0", optPath)
        If chkdPop.Checked = True Then reg.setOtherValue("bPopups", "1", optPath) Else reg.setOtherValue("bPopups", "0", optPath)
        If chkdErr.Checked = True Then reg.setOtherValue("bErrors", "1", optPath) Else reg.setOtherValue("bErrors", "0", optPath)
        If chkdBan.Checked = True Then reg.setOtherValue("bBanners", "1", optPath) Else reg.setOtherValue("bBanners", "0", optPath)
        ' The custom sound is saved only if a file name is shown. Otherwise the box is cleared,
        ' which sends it into the no-sound branch below.
        If chkSound.Checked = True Then
            If lblFile.Text = "" Then
                chkSound.Checked = False
            Else
                reg.setOtherValue("SoundPath", lblFile.Tag, optPath)
                reg.setOtherValue("SoundType", "1", optPath)
            End If
        End If
        If chkDSound.Checked = True Then reg.setOtherValue("SoundType", "2", optPath)
        If chkDSound.Checked = False And chkSound.Checked = False Then
            reg.setOtherValue("SoundType", "0", optPath)
            reg.setOtherValue("PlaySound", "0", optPath)
        Else
            reg.setOtherValue("PlaySound", "1", optPath)
        End If
        If chkTray.Checked = True Then reg.setOtherValue("FlashIcon", "1", optPath) Else reg.setOtherValue("FlashIcon", "0", optPath)
        If chkLog.Checked = True Then reg.setOtherValue("Logs", "1", optPath) Else reg.setOtherValue("Logs", "0", optPath)
        If chkWList.Checked = True Then reg.setOtherValue("wList", "1", optPath) Else reg.setOtherValue("wList", "0", optPath)
        ' Maps the combo text back to key codes, and any unrecognised text stores "0".
        Select Case comButton.Text
            Case "Control"
                reg.setOtherValue("sKey", "17", optPath)
            Case "Alt"
                reg.setOtherValue("sKey", "18", optPath)
            Case "Shift"
                reg.setOtherValue("sKey", "16", optPath)
            Case Else
                reg.setOtherValue("sKey", "0", optPath)
        End Select
        fMain.LoadOptions()
        cmdApply.Enabled = False
    End Sub
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' OK runs the Apply handler even when Apply is disabled, so every setting is written again
        ' before the form is disposed.
        Me.cmdApply_Click(Me, System.EventArgs.Empty)
        Me.Dispose()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Disposes the form without writing, so any changes not yet applied are lost.
        Me.Dispose()
    End Sub

    Private Sub chkTray_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTray.CheckedChanged
        enableApply()
    End Sub
    Private Sub chkLog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLog.CheckedChanged
        enableApply()
    End Sub

    Private Sub chkWList_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWList.CheckedChanged
        enableApply()
    End Sub
    Private Sub comButton_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comButton.SelectedIndexChanged
        enableApply()
    End Sub
    Private Sub chkStart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStart.CheckedChanged
        enableApply()
    End Sub
    Private Sub chkMin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMin.CheckedChanged
        enableApply()
    End Sub
    Private Sub chkStats_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStats.CheckedChanged
        enableApply()
    End Sub
    Private Sub chkNavSound_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNavSound.CheckedChanged
        enableApply()
    End Sub
    Private Sub chkGMenu_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGMenu.CheckedChanged
        enableApply()
    End Sub
    Private Sub chkdPop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdPop.CheckedChanged
        enableApply()
    End Sub
    Private Sub chkdErr_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdErr.CheckedChanged
        enableApply()
    End Sub
    Private Sub chkdBan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdBan.CheckedChanged
        enableApply()
    End Sub
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged

    End Sub

End Class
