''' <summary>
''' Seeds the program's SQLite files through Sql, runs the main form with WithMain, and compares its
''' list views with the tables after each menu action. The log test dates four of five rows today,
''' so Today shows IDs 1, 3, 4 and 5 while All shows every row; it then deletes the focused row, a
''' checked row and a whole day. The white list test removes rows the same ways, plus all at once.
''' The rest use Server.db: the update check and its hit counter, an unreachable server made by
''' moving Server.sql aside, and a refused registration stored in BadReg.
''' </summary>
Public Class DataTests
    Inherits ProgramTest

    <Fact>
    Public Sub LogsShowByDayAndAreDeletedFromTheTableAndEveryView()
        Dim shortDate As String = Today.ToShortDateString()
        Sql("PopupDestroyer.db", "Insert Into Logs (URL, Time, Date) Values ('http://a.test/', '10:00', @0), ('http://b.test/', '10:00', '01/01/2001'), ('http://c.test/', '10:00', @0), ('http://d.test/', '10:00', @0), ('http://e.test/', '10:00', @0)", shortDate)
        WithMain(Sub(main)
                     Dim ids As Func(Of String()) = Function() Sql("PopupDestroyer.db", "Select ID From Logs Order By ID").Select(Function(r) r(0).ToString()).ToArray()
                     Assert.Equal({"1", "3", "4", "5"}, Texts(main.lstToday))
                     Assert.Equal({"1", "2", "3", "4", "5"}, Texts(main.lstAll))
                     Assert.Empty(Texts(main.lstSession))
                     Assert.Equal(0, cN.State)

                     main.tbMain.SelectedTab = main.tbLog
                     main.tabLog.SelectedTab = main.tbAll
                     main.lstAll.Items(0).Focused = True
                     main.mnuSel.PerformClick()
                     Assert.Equal({"2", "3", "4", "5"}, ids())
                     Assert.Equal({"2", "3", "4", "5"}, Texts(main.lstAll))
                     Assert.Equal({"3", "4", "5"}, Texts(main.lstToday))

                     main.lstAll.Items(1).Checked = True
                     main.mnuCheck.PerformClick()
                     Assert.Equal({"2", "4", "5"}, ids())
                     Assert.Equal({"2", "4", "5"}, Texts(main.lstAll))
                     Assert.Equal({"4", "5"}, Texts(main.lstToday))

                     main.tabLog.SelectedTab = main.tbToday
                     main.mnuClear.PerformClick()
                     Assert.Equal({"2"}, ids())
                     Assert.Equal({"2"}, Texts(main.lstAll))
                     Assert.Empty(Texts(main.lstToday))
                 End Sub)
    End Sub

    <Fact>
    Public Sub WhiteListIsLoadedAndRemovedFromTheTableAndTheList()
        Sql("PopupDestroyer.db", "Insert Into WhiteList (URL) Values ('http://a.test/'), ('http://b.test/'), ('http://c.test/'), ('http://d.test/')")
        WithMain(Sub(main)
                     Dim urls As Func(Of String()) = Function() Sql("PopupDestroyer.db", "Select URL From WhiteList Order By ID").Select(Function(r) r(0).ToString()).ToArray()
                     Assert.Equal({"1", "2", "3", "4"}, Texts(main.lstWhite))
                     Assert.Equal({"http://a.test/", "http://b.test/", "http://c.test/", "http://d.test/"}, Texts(main.lstWhite, 1))

                     main.tbMain.SelectedTab = main.tbWhite
                     main.lstWhite.Items(0).Focused = True
                     main.mnuRSel.PerformClick()
                     Assert.Equal({"http://b.test/", "http://c.test/", "http://d.test/"}, urls())
                     Assert.Equal({"2", "3", "4"}, Texts(main.lstWhite))

                     main.lstWhite.Items(0).Checked = True
                     main.lstWhite.Items(1).Checked = True
                     main.mnuRCheck.PerformClick()
                     Assert.Equal({"http://d.test/"}, urls())
                     Assert.Equal({"4"}, Texts(main.lstWhite))

                     main.mnuRAll.PerformClick()
                     Assert.Empty(urls())
                     Assert.Empty(Texts(main.lstWhite))
                 End Sub)
    End Sub

    <Fact>
    Public Sub UpdateCheckFiveSecondsAfterStartCountsAHit()
        WithMain(Sub(main)
                     Assert.True(Pump(Function() main.sbStatus.Text = "No update available", 15))
                     Assert.Equal(1L, Sql("Server.db", "Select Hits From Updates").Single()(0))
                 End Sub)
    End Sub

    <Fact>
    Public Sub NewerVersionOffersTheUpdatePageInABrowserWindow()
        Dim update As String = Page("update.html", "<html>1.7</html>")
        Sql("Server.db", "Update Updates Set Version = '1.7', URL = @0", update)
        WithMain(Sub(main)
                     main.mnuUpdate.PerformClick()
                     Assert.Equal("Update available - Click Here", main.sbStatus.Text)
                     Assert.Equal(1L, Sql("Server.db", "Select Hits From Updates").Single()(0))
                     CallPrivate(main, "sbMain_PanelClick", main.sbMain, New StatusBarPanelClickEventArgs(main.sbStatus, MouseButtons.Left, 1, 0, 0))
                     Assert.True(Pump(Function() Windows().Any(Function(w) w.LocationURL = update)))
                 End Sub)
    End Sub

    <Fact>
    Public Sub UnreachableServerIsReported()
        WithMain(Sub(main)
                     Dim script As String = Path.Combine(Folder, "Server.sql")
                     File.Move(script, script & ".away")
                     Try
                         main.mnuUpdate.PerformClick()
                     Finally
                         File.Move(script & ".away", script)
                     End Try
                     Assert.Equal("Server unreachable", main.sbStatus.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub RegistrationShowsThePriceAndTheServerRefusesIt()
        Dim purchase As String = Page("purchase.html", "<html>buy</html>")
        Sql("Server.db", "Update Updates Set RPrice = '$5.00', RUrl = @0", purchase)
        WithMain(Sub(main)
                     main.mnuRegister.PerformClick()
                     Dim register As frmReg1 = Form(Of frmReg1)()
                     Assert.Equal({"$5.00", purchase}, {register.lblPrice.Text, register.llNavigate.Text})
                     CallPrivate(register, "llNavigate_LinkClicked", register.llNavigate, New LinkLabelLinkClickedEventArgs(register.llNavigate.Links(0)))
                     Assert.True(Pump(Function() Windows().Any(Function(w) w.LocationURL = purchase)))

                     register.txtName.Text = "Jane Doe"
                     Assert.Equal({"You must fill out both your Full Name and Serial Number"}, Answering(Sub() register.cmdReg.PerformClick()))
                     Assert.Empty(Sql("Server.db", "Select * From BadReg"))

                     register.txtSerial.Text = "ABCD-1234"
                     Assert.Equal({"Registration Failed"}, Answering(Sub() register.cmdReg.PerformClick()))
                     Dim refused As Object() = Sql("Server.db", "Select FullName, RegCode, hdNum From BadReg").Single()
                     Assert.Equal({"Jane Doe", "ABCD-1234"}, {refused(0), refused(1)})
                     Dim fsid As String = Process.Start(New ProcessStartInfo("stat", "-f -c %i /") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd().Trim()
                     Dim serial As String = Convert.ToUInt32(Left(fsid.PadLeft(16, "0"c), 8), 16).ToString("X")
                     Assert.Equal(Mid(serial, 1, 4) & "-" & Mid(serial, 5, 4), New Encryption64().Decrypt(CStr(refused(2)), "YOUR_ENCRYPTION_KEY"))
                 End Sub)
    End Sub
End Class
