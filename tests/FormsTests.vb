Public Class FormsTests
    Inherits ProgramTest

    <Fact>
    Public Sub AboutOpensAndOkClosesIt()
        WithMain(Sub(main)
                     main.mnuAbout.PerformClick()
                     Dim about As frmAbout = Form(Of frmAbout)()
                     Assert.True(about.Visible)
                     about.cmdOK.PerformClick()
                     Assert.True(about.IsDisposed)
                 End Sub)
    End Sub

    <Fact>
    Public Sub AddEntryAddsTheUrlToTheWhiteList()
        WithMain(Sub(main)
                     main.mnuAdd.PerformClick()
                     Form(Of frmAddEntry)().txtURL.Text = "http://ads.test/"
                     Form(Of frmAddEntry)().cmdOK.PerformClick()
                     Assert.Null(Form(Of frmAddEntry)())
                     Dim saved As Object() = Sql("PopupDestroyer.db", "Select ID, URL From WhiteList").Single()
                     Assert.Equal({saved(0).ToString(), "http://ads.test/"}, {main.lstWhite.Items(0).Text, main.lstWhite.Items(0).SubItems(1).Text})
                     Assert.Equal("http://ads.test/", saved(1))

                     main.mnuAdd.PerformClick()
                     Dim messages As List(Of String) = Answering(Sub() Form(Of frmAddEntry)().cmdOK.PerformClick())
                     Assert.Equal(1, messages.Count)
                     Assert.Equal(1, main.lstWhite.Items.Count)
                     Assert.Single(Sql("PopupDestroyer.db", "Select * From WhiteList"))
                     Form(Of frmAddEntry)().cmdCancel.PerformClick()
                     Assert.Null(Form(Of frmAddEntry)())
                 End Sub)
    End Sub

    <Fact>
    Public Sub TrayMenuTurnsBlockingOffAndOnAgain()
        WithMain(Sub(main)
                     Dim toggles As New List(Of Tuple(Of MenuItem, Func(Of Boolean))) From {
                         Tuple.Create(Of MenuItem, Func(Of Boolean))(main.mnuPop, Function() blockPopups),
                         Tuple.Create(Of MenuItem, Func(Of Boolean))(main.mnuErr, Function() blockErrors),
                         Tuple.Create(Of MenuItem, Func(Of Boolean))(main.mnuBan, Function() blockBanners)}
                     For Each toggle In toggles
                         Assert.True(toggle.Item1.Checked And toggle.Item2()())
                         toggle.Item1.PerformClick()
                         Assert.False(toggle.Item1.Checked Or toggle.Item2()())
                         toggle.Item1.PerformClick()
                         Assert.True(toggle.Item1.Checked And toggle.Item2()())
                     Next
                 End Sub)
    End Sub

    <Fact>
    Public Sub StatsLinkSlidesThePanelOpenAndClosed()
        WithMain(Sub(main)
                     Dim click As Action = Sub() CallPrivate(main, "llStats_LinkClicked", main.llStats, New LinkLabelLinkClickedEventArgs(main.llStats.Links(0)))
                     Assert.Equal(520, main.Width)
                     click()
                     Assert.Equal({"656", "<- Stats"}, {main.Width.ToString(), main.llStats.Text})
                     click()
                     Assert.Equal({"520", "Stats ->"}, {main.Width.ToString(), main.llStats.Text})
                 End Sub)
    End Sub

    ''' <summary>
    ''' Under Mono a form shown while minimized raises SizeChanged again and hides itself, so the
    ''' window does not come back on screen here; Show restores its state.
    ''' </summary>
    <Fact>
    Public Sub MinimisingHidesTheWindowAndShowRestoresIt()
        WithMain(Sub(main)
                     main.WindowState = FormWindowState.Minimized
                     Assert.True(Pump(Function() Not main.Visible))
                     main.mnuNShow.PerformClick()
                     Assert.True(Pump(Function() main.WindowState = FormWindowState.Normal))
                 End Sub)
    End Sub
End Class
