''' <summary>
''' Drives the main form against the SHDocVw stub's browser windows and checks what each of its
''' features does to them. Each test writes its pages with Page and then waits with Pump, because
''' the stub's loads finish asynchronously on the form's thread. Row reads a window's entry in the
''' live list: the handle, then the URL and the popup, error and banner counts, so Row(window)(2) is
''' the popup count. Options such as Logs and wList are switched with SetOption, and menu items are
''' clicked with PerformClick on the focused or checked live row.
''' </summary>
Public Class BrowserTests
    Inherits ProgramTest

    Private Shared ReadOnly PopupPage As String = Page("popup.html", "<script>window.open(""ad.html"")</script>")
    Private Shared ReadOnly AdPage As String = Page("ad.html", "<html>ad</html>")

    <Fact>
    Public Sub LiveListShowsOpenWindowsAndDropsClosedOnes()
        Dim before As SHDocVw.InternetExplorer = OpenWindow(AdPage)
        WithMain(Sub(main)
                     Assert.Equal({"1", AdPage, "0", "0", "0"}, Row(before))
                     Dim later As New SHDocVw.InternetExplorer
                     Assert.Equal({"2", "", "0", "0", "0"}, Row(later))
                     before.Quit()
                     Assert.Equal({"2"}, Texts(main.lstLive))
                 End Sub)
    End Sub

    <Fact>
    Public Sub PopupsAreDestroyedCountedAndLogged()
        WithMain(Sub(main)
                     SetOption("Logs", "1")
                     Dim window As SHDocVw.InternetExplorer = OpenWindow(PopupPage)
                     Assert.Equal({PopupPage, "1"}, Row(window).Skip(1).Take(2))
                     Assert.Single(Windows())
                     Assert.Equal("1", main.lblPopup.Text)
                     Assert.StartsWith("1 Popups", main.nI.Text)
                     For Each list As ListView In {main.lstSession, main.lstToday, main.lstAll}
                         Assert.Equal({PopupPage}, Texts(list, 1))
                     Next
                     Assert.Equal({PopupPage}, Sql("PopupDestroyer.db", "Select URL From Logs").Select(Function(r) r(0)))
                 End Sub)
    End Sub

    <Fact>
    Public Sub PopupsOpenForAnUncheckedRowWithBlockingOffOrOnTheWhiteList()
        WithMain(Sub(main)
                     Dim window As New SHDocVw.InternetExplorer
                     Dim item As ListViewItem = main.lstLive.Items(0)
                     item.Checked = False
                     window.Navigate(PopupPage)
                     Assert.True(Pump(Function() Windows().Count = 2))

                     item.Checked = True
                     main.mnuPop.PerformClick()
                     window.Refresh2()
                     Assert.True(Pump(Function() Windows().Count = 3))

                     main.mnuPop.PerformClick()
                     SetOption("wList", "1")
                     item.Focused = True
                     main.mnuLWhite.PerformClick()
                     window.Refresh2()
                     Assert.True(Pump(Function() Windows().Count = 4))
                     Assert.Equal("0", Row(window)(2))

                     SetOption("wList", "0")
                     window.Refresh2()
                     Assert.True(Pump(Function() Row(window)(2) = "1"))
                     Assert.Equal(4, Windows().Count)
                 End Sub)
    End Sub

    <Fact>
    Public Sub ErrorPagesAreCancelledAndCountedWhileErrorBlockingIsOn()
        WithMain(Sub(main)
                     Dim window As SHDocVw.InternetExplorer = OpenWindow(AdPage)
                     Dim missing As String = Path.Combine(Folder, "pages", "missing.html")
                     window.Navigate(missing)
                     Assert.True(Pump(Function() Row(window)(3) = "1"))
                     Assert.Equal({AdPage, "1"}, {window.LocationURL, main.lblErr.Text})

                     main.mnuErr.PerformClick()
                     window.Navigate(missing)
                     Assert.True(Pump(Function() window.LocationURL = missing))
                     Assert.Equal({"1", "1"}, {Row(window)(3), main.lblErr.Text})
                 End Sub)
    End Sub

    <Fact>
    Public Sub BannersShrinkToNothingWhileBannerBlockingIsOn()
        WithMain(Sub(main)
                     Dim banner As String = Page("banner.html", "<img src=""a.gif"" width=""468"" height=""60""><img src=""b.gif"" width=""120"" height=""60"">")
                     Dim window As SHDocVw.InternetExplorer = OpenWindow(banner)
                     Assert.True(Pump(Function() Row(window)(4) = "1"))
                     Assert.Equal({banner, "1"}, {Row(window)(1), main.lblBan.Text})
                     Dim images As List(Of mshtml.HTMLImg) = CType(window.Document, mshtml.HTMLDocument).images
                     Assert.Equal({0, 0, 120, 60}, {images(0).width, images(0).height, images(1).width, images(1).height})
                 End Sub)
    End Sub

    <Fact>
    Public Sub LiveListMenuDrivesTheFocusedWindow()
        WithMain(Sub(main)
                     Dim first As String = Page("first.html", "<html>first</html>")
                     Dim window As SHDocVw.InternetExplorer = OpenWindow(first)
                     window.Navigate(AdPage)
                     Assert.True(Pump(Function() window.LocationURL = AdPage))
                     main.lstLive.Items(0).Focused = True

                     main.mnuBack.PerformClick()
                     Assert.True(Pump(Function() window.LocationURL = first))
                     main.mnuLWhite.PerformClick()
                     Assert.Equal({first}, Texts(main.lstWhite, 1))
                     Assert.Equal({first}, Sql("PopupDestroyer.db", "Select URL From WhiteList").Select(Function(r) r(0)))
                     File.WriteAllText(first, "<img width=""468"" height=""60"">")
                     main.mnuRefresh.PerformClick()
                     Assert.True(Pump(Function() Row(window)(4) = "1"))
                     main.mnuHome.PerformClick()
                     Assert.True(Pump(Function() window.LocationURL = ""))

                     Dim silent As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
                     silent.Start()
                     window.Navigate("http://localhost:" & CType(silent.LocalEndpoint, Net.IPEndPoint).Port & "/")
                     main.mnuStop.PerformClick()
                     Assert.False(Pump(Function() window.LocationURL <> "" Or Row(window)(3) <> "0", 2))
                     silent.Stop()

                     main.mnuShow.PerformClick()
                     main.mnuFullscreen.PerformClick()
                     Assert.True(window.FullScreen)
                     window.MenuBar = False : window.StatusBar = False : window.ToolBar = False
                     main.mnuFullscreen.PerformClick()
                     Assert.Equal({False, True, True, True}, {window.FullScreen, window.MenuBar, window.StatusBar, window.ToolBar})

                 End Sub)
    End Sub
End Class
