Imports Microsoft.Win32

Public Class OptionsTests
    Inherits ProgramTest

    ''' <summary>
    ''' The page's script calls window.open, and the later tests expect that opened window to be
    ''' counted in the Popups column.
    ''' </summary>
    Private Shared ReadOnly PopupPage As String = Page("popup.html", "<script>window.open(""ad.html"")</script>")

    ''' <summary>
    ''' Reads a value the program saved under the local-machine hive, from optPath unless another
    ''' key path is given. GetValue gives Nothing for a missing value, which the Run-key checks rely
    ''' on.
    ''' </summary>
    Private Shared Function Saved(ByVal name As String, Optional ByVal path As String = Nothing) As Object
        Return Registry.LocalMachine.OpenSubKey(If(path, optPath)).GetValue(name)
    End Function

    <Fact>
    Public Sub ApplyAndOkSaveTheOptionsAndTheMainWindowTakesThem()
        WithMain(Sub(main)
                     main.mnuOpt.PerformClick()
                     Dim options As frmOpt = Form(Of frmOpt)()
                     ' These are the defaults a fresh store shows on the options form.
                     Assert.Equal({True, False, True}, {options.chkdPop.Checked, options.chkStats.Checked, options.chkGMenu.Checked})
                     Assert.Equal({"Control", "001.wav"}, {options.comButton.Text, options.lblFile.Text})
                     Assert.True(main.mnuExit.OwnerDraw)
                     options.chkdPop.Checked = False
                     options.chkStats.Checked = True
                     options.chkGMenu.Checked = False
                     options.chkLog.Checked = True
                     options.chkStart.Checked = True
                     options.chkDSound.Checked = True
                     options.comButton.Text = "Alt"
                     options.cmdApply.PerformClick()
                     ' Apply stores every option as a string, and the shortcut choice "Alt" is
                     ' stored as sKey 18.
                     Assert.Equal({"0", "1", "0", "1", "18", "2", "1", "1"}, {"bPopups", "Stats", "gMenu", "Logs", "sKey", "SoundType", "PlaySound", "Startup"}.Select(Function(n) Saved(n)))
                     ' Turning startup on writes the executable path under the Run key's
                     ' PopupDestroyer value.
                     Assert.Equal(Application.ExecutablePath, Saved("PopupDestroyer", RunKey))
                     ' The main window takes the changes at once. Popup blocking goes off in both
                     ' the menu and the flag, logging goes on, the stats widen the window to 656,
                     ' and the exit item stops being owner-drawn.
                     Assert.Equal({False, False, True}, {main.mnuPop.Checked, blockPopups, logsEnabled})
                     Assert.Equal({656, 18}, {main.Width, sKey})
                     Assert.False(main.mnuExit.OwnerDraw)

                     ' OK saves just as Apply does and also disposes the form. Startup off removes
                     ' the Run value, and stats off shrinks the window back to 520.
                     options.chkStart.Checked = False
                     options.chkStats.Checked = False
                     options.cmdOk.PerformClick()
                     Assert.True(options.IsDisposed)
                     Assert.Null(Saved("PopupDestroyer", RunKey))
                     Assert.Equal(520, main.Width)

                     main.mnuOpt.PerformClick()
                     ' Cancel discards the change, so bPopups stays "0".
                     Form(Of frmOpt)().chkdPop.Checked = True
                     Form(Of frmOpt)().cmdCancel.PerformClick()
                     Assert.Null(Form(Of frmOpt)())
                     Assert.Equal("0", Saved("bPopups"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub SoundChoiceDecidesWhatADestroyedPopupPlays()
        WithMain(Sub(main)
                     main.mnuOpt.PerformClick()
                     ' The private test-link handler plays the sound saved under SoundPath through
                     ' the main window's player, without the options being applied.
                     CallPrivate(Form(Of frmOpt)(), "llTest_LinkClicked", Nothing, New LinkLabelLinkClickedEventArgs(Form(Of frmOpt)().llTest.Links(0)))
                     Assert.Equal(Saved("SoundPath"), main.Media.FileName)
                     Form(Of frmOpt)().cmdCancel.PerformClick()

                     ' With default options, opening the page counts one popup in the window's
                     ' live row and plays soundPath.
                     Dim window As SHDocVw.InternetExplorer = OpenWindow(PopupPage)
                     Assert.Equal("1", Row(window)(2))
                     Assert.Equal(soundPath, main.Media.FileName)
                     ' Each entry is SoundType, PlaySound and the Popups count expected after a
                     ' reload. The counts 2 and 3 accumulate on the same window, and neither
                     ' choice sets a file name on the player.
                     Dim beepThenNone()() As String = {New String() {"2", "1", "2"}, New String() {"1", "0", "3"}}
                     For Each choice As String() In beepThenNone
                         main.Media.FileName = Nothing
                         SetOption("SoundType", choice(0))
                         SetOption("PlaySound", choice(1))
                         ' Refresh2 reloads the page, so its script opens another window.
                         window.Refresh2()
                         Assert.True(Pump(Function() Row(window)(2) = choice(2)))
                         Assert.Null(main.Media.FileName)
                     Next
                 End Sub)
    End Sub

    <Fact>
    Public Sub OverrideKeyLetsAPopupOpenWhileItIsHeld()
        WithMain(Sub(main)
                     ' xdotool presses or releases Ctrl on the display, and WaitForExit makes sure
                     ' the key is down before the page opens.
                     Dim hold As Action(Of String) = Sub(action) Process.Start("xdotool", action & " ctrl").WaitForExit()
                     hold("keydown")
                     Try
                         Dim window As SHDocVw.InternetExplorer = OpenWindow(PopupPage)
                         ' While Ctrl is held, the opened window survives: there are two windows
                         ' and the Popups count stays "0".
                         Assert.True(Pump(Function() Windows().Count = 2))
                         Assert.Equal("0", Row(window)(2))
                     Finally
                         ' Finally releases Ctrl even when an assertion fails, so the key is not
                         ' left held for later tests.
                         hold("keyup")
                     End Try
                     Dim second As SHDocVw.InternetExplorer = OpenWindow(PopupPage)
                     ' With Ctrl released, the second page's popup is counted and three windows
                     ' remain: the first page, its kept popup and the second page.
                     Assert.True(Pump(Function() Row(second)(2) = "1"))
                     Assert.Equal(3, Windows().Count)
                 End Sub)
    End Sub

    <Fact>
    Public Sub MenusPlayTheNavigationSoundWhenItIsOn()
        WithMain(Sub(main)
                     For Each menu As MenuItem In {main.mnuFile, main.mnuTools, main.mnuHelp}
                         main.Media.FileName = Nothing
                         ' OnPopup is invoked by reflection as though the menu had opened, and
                         ' each top menu must play 004.wav from the Sounds folder.
                         CallPrivate(menu, "OnPopup", EventArgs.Empty)
                         Assert.Equal(Application.StartupPath & "\Sounds\004.wav", main.Media.FileName)
                     Next
                     ' SetOption writes the registry and reloads the main window's options, so
                     ' with NavSounds at "0" the player must be left untouched.
                     SetOption("NavSounds", "0")
                     main.Media.FileName = Nothing
                     CallPrivate(main.mnuTools, "OnPopup", EventArgs.Empty)
                     Assert.Null(main.Media.FileName)
                 End Sub)
    End Sub
End Class
