''' <summary>
''' Drives the running program's forms from inside its own message loop, with each test going
''' through WithMain, which hands over the visible main window and closes it afterwards. Menu items
''' and buttons are clicked with PerformClick, and private handlers are reached by reflection
''' instead. Results are read from the forms still open, the module-level blocking flags, the SQLite
''' whitelist table and the pixels drawn for a link.
''' </summary>
Public Class FormsTests
    Inherits ProgramTest

    <Fact>
    Public Sub AboutOpensAndOkClosesIt()
        WithMain(Sub(main)
                     ' Form(Of T) gives the first open form of that type, so the About box must
                     ' exist and be visible right after the menu click.
                     main.mnuAbout.PerformClick()
                     Dim about As frmAbout = Form(Of frmAbout)()
                     Assert.True(about.Visible)
                     ' OK must dispose the About box rather than merely hide it.
                     about.cmdOK.PerformClick()
                     Assert.True(about.IsDisposed)
                 End Sub)
    End Sub

    <Fact>
    Public Sub AddEntryAddsTheUrlToTheWhiteList()
        WithMain(Sub(main)
                     main.mnuAdd.PerformClick()
                     ' The add-entry form is looked up afresh on each use instead of being held,
                     ' so once OK closes it, the lookup returning Nothing proves it closed.
                     Form(Of frmAddEntry)().txtURL.Text = "http://ads.test/"
                     Form(Of frmAddEntry)().cmdOK.PerformClick()
                     Assert.Null(Form(Of frmAddEntry)())
                     ' Single fails unless exactly one row was saved. The saved ID must show as
                     ' the whitelist item's text and the URL as its second column.
                     Dim saved As Object() = Sql("PopupDestroyer.db", "Select ID, URL From WhiteList").Single()
                     Assert.Equal({saved(0).ToString(), "http://ads.test/"}, {main.lstWhite.Items(0).Text, main.lstWhite.Items(0).SubItems(1).Text})
                     Assert.Equal("http://ads.test/", saved(1))

                     main.mnuAdd.PerformClick()
                     ' A fresh form with nothing typed must raise exactly one message box, which
                     ' Answering closes, and add nothing to the list or the table. The form stays
                     ' open, so Cancel has to close it.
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
                     ' Each pair couples a tray menu item with a read of the matching module-level
                     ' flag, so one loop checks that the check mark and the flag always move
                     ' together.
                     Dim toggles As New List(Of Tuple(Of MenuItem, Func(Of Boolean))) From {
                         Tuple.Create(Of MenuItem, Func(Of Boolean))(main.mnuPop, Function() blockPopups),
                         Tuple.Create(Of MenuItem, Func(Of Boolean))(main.mnuErr, Function() blockErrors),
                         Tuple.Create(Of MenuItem, Func(Of Boolean))(main.mnuBan, Function() blockBanners)}
                     For Each toggle In toggles
                         ' And and Or evaluate both sides, and Item2()() calls the Func. Both
                         ' start True, one click must make both False, and a second click must
                         ' make both True again.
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
                     ' Calls the private LinkClicked handler by reflection, passing the label's
                     ' first Link, instead of clicking the label.
                     Dim click As Action = Sub() CallPrivate(main, "llStats_LinkClicked", main.llStats, New LinkLabelLinkClickedEventArgs(main.llStats.Links(0)))
                     ' What the user sees: whether the link, its text drawn whole, and the panel lie inside the window.
                     Dim shown As Func(Of Control, Boolean) = Function(c) main.ClientRectangle.Contains(c.Bounds)
                     ' Integer division keeps the threshold whole: a preferred width of 61 gives
                     ' 183 \ 4 = 45 inked pixels needed.
                     Dim linkShown As Func(Of String) = Function() (shown(main.llStats) And LinkInkWidth(main.llStats) >= main.llStats.PreferredWidth * 3 \ 4).ToString()
                     ' While closed, the window is 520 wide and the panel lies outside it. Opening
                     ' widens it to 656, flips the text to "<- Stats" and brings the panel in, and
                     ' the second click undoes all of this.
                     Assert.Equal({"520", "True", "False"}, {main.Width.ToString(), linkShown(), shown(main.Panel1).ToString()})
                     click()
                     Assert.Equal({"656", "<- Stats", "True", "True"}, {main.Width.ToString(), main.llStats.Text, linkShown(), shown(main.Panel1).ToString()})
                     click()
                     Assert.Equal({"520", "Stats ->", "False"}, {main.Width.ToString(), main.llStats.Text, shown(main.Panel1).ToString()})
                 End Sub)
    End Sub

    ''' <summary>How many pixels across the drawn link text spans.</summary>
    Private Shared Function LinkInkWidth(ByVal link As LinkLabel) As Integer
        ' Renders the label into a bitmap of its own size and keeps each column holding a bluish
        ' pixel (blue above 150, red below 100).
        Dim bitmap As New Drawing.Bitmap(link.Width, link.Height)
        link.DrawToBitmap(bitmap, New Drawing.Rectangle(0, 0, link.Width, link.Height))
        Dim inked As List(Of Integer) = Enumerable.Range(0, bitmap.Width).Where(Function(x) Enumerable.Range(0, bitmap.Height).Any(Function(y) bitmap.GetPixel(x, y).B > 150 And bitmap.GetPixel(x, y).R < 100)).ToList()
        ' The span runs from the leftmost to the rightmost inked column: ink in columns 3 to 47
        ' gives 45, and no ink gives 0.
        Return If(inked.Count = 0, 0, inked.Max() - inked.Min() + 1)
    End Function

    ''' <summary>
    ''' Under Mono a form shown while minimized raises SizeChanged again and hides itself, so the
    ''' window does not come back on screen here; Show restores its state.
    ''' </summary>
    <Fact>
    Public Sub MinimisingHidesTheWindowAndShowRestoresIt()
        WithMain(Sub(main)
                     main.WindowState = FormWindowState.Minimized
                     ' Pump keeps the message loop running for up to ten seconds, because the
                     ' hiding happens in later events.
                     Assert.True(Pump(Function() Not main.Visible))
                     main.mnuNShow.PerformClick()
                     Assert.True(Pump(Function() main.WindowState = FormWindowState.Normal))
                 End Sub)
    End Sub
End Class
