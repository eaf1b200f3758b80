Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Raises a top-level window to the front. mnuShow_Click uses it for the selected browser
    ''' window.
    ''' </summary>
    Public Declare Function BringWindowToTop Lib "user32" (ByVal hwnd As IntPtr) As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' This default is replaced by the registry value in loadRegistry. It is compared with the
    ''' server's Version for equality.
    ''' </summary>
    Private myVer As String = "1.5" 'This variable contains the version of THIS file, since it will be compared to the server file.
    'If it is lower then theirs, they need to update
    Private updateURL As String 'This is the URL of the website that contains the latest released version of the program

    Public key As Int32 'This private variable holds the encryption key if they are registered
    Public Registered As Boolean 'Registration State. If true, they are registered


    ''' <summary>
    ''' Deletes the focused log row by ID from the Logs table and from all three log views. On Error
    ''' Resume Next skips a failed step; a failed database step leaves the views as they are.
    ''' </summary>
    Private Sub mnuSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSel.Click
        'This sub deletes an item from the currently selected list, from all lists and the database
        On Error Resume Next
        'We will get a reference to the current list view
        Dim lv As ListView
        lv = getListview()
        Dim i As ListViewItem 'Reference for item that we've selected to delete
        If lv.FocusedItem Is Nothing Then Exit Sub 'If they haven't actually selected to delete anything, we'll exit

        Dim idnum As Integer 'This integer will hold the ID number of the item that has the focused item

        ' The first column of the log views holds the database ID. If the text is not a number,
        ' the error is skipped and idnum stays 0.
        idnum = CInt(lv.FocusedItem.Text) 'Convert the ID to a normal Integer value and store it for later 
        openDatabase("Select * From Logs Where ID=" & idnum) 'Open the database so that we can delete this item
        ' BOF and EOF are both true only when no row matched the ID. In that case nothing is
        ' deleted, but the views are still cleaned below.
        If rS.BOF And rS.EOF Then 'Make sure we excluded everything to make sure there are no items
        Else 'The other procedure of which I worry about makes me feel a little more concrete
            rS.Delete() 'Delete the item
            rS.Update() 'Commit the change
        End If
        closeDatabase() 'Now close the database
        If Err.Number <> 0 Then Exit Sub 'A failed open or delete leaves the row in every view

        'Now we remove it from the other views too
        For Each i In lstSession.Items 'We'll open each list view but the currently selected one (So the user doesn't get freaky life image) and
            'delete it - But only if the ID matches
            If CDbl(i.Text) = idnum Then 'If they all match, then delete it
                i.Remove()
            End If
        Next
        For Each i In lstToday.Items 'We'll open each list view but the currently selected one (So the user doesn't get freaky life image) and
            'delete it - But only if the ID matches
            If CDbl(i.Text) = idnum Then 'If they all match, then delete it
                i.Remove()
            End If
        Next
        For Each i In lstAll.Items 'We'll open each list view but the currently selected one (So the user doesn't get freaky life image) and
            'delete it - But only if the ID matches
            If CDbl(i.Text) = idnum Then 'If they all match, then delete it
                i.Remove()
            End If
        Next

    End Sub

    ''' <summary>
    ''' Like mnuSel_Click, but for every checked row of the current view. The database is opened and
    ''' closed once per checked row.
    ''' </summary>
    Private Sub mnuCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCheck.Click
        'This is almost the exact same procedure as mnuSel_Click, except that it applies to checked items.
        'We will get a reference to the current list view
        On Error Resume Next
        Dim lv As ListView
        lv = getListview()
        Dim i As ListViewItem 'Reference for item that we've selected to delete

        ' The loops that remove rows walk a copy: Mono's item collections shift under a running For Each.
        For Each i In New ArrayList(lv.Items) 'We'll open each list view but the currently selected one (So the user doesn't get freaky life image) and
            'delete it - But only if the ID matches
            If i.Checked = True Then 'If they're checked
                ' Val reads only the leading digits and gives 0 for text with none, so this never
                ' raises a conversion error. Val("12abc") gives 12.
                openDatabase("Select * From Logs Where ID=" & CLng(Val(i.Text))) 'Open the database so that we can delete this item
                If rS.BOF And rS.EOF Then 'Make sure we excluded everything to make sure there are no items
                Else 'The other procedure of which I worry about makes me feel a little more concrete
                    rS.Delete() 'Delete the item
                    rS.Update() 'Commit the change
                End If
                closeDatabase() 'Now close the database
                If Err.Number <> 0 Then Exit Sub 'A failed open or delete leaves the row in every view

                'Now we remove it from the other views too
                For Each j As ListViewItem In lstSession.Items 'We'll open each list view but the currently selected one (So the user doesn't get freaky life image) and
                    'delete it - But only if the ID matches
                    If j.Text = i.Text Then 'If they all match, then delete it
                        j.Remove()

                    End If
                Next
                For Each j As ListViewItem In lstToday.Items 'We'll open each list view but the currently selected one (So the user doesn't get freaky life image) and
                    'delete it - But only if the ID matches
                    If j.Text = i.Text Then 'If they all match, then delete it
                        j.Remove()
                    End If
                Next
                For Each j As ListViewItem In lstAll.Items 'We'll open each list view but the currently selected one (So the user doesn't get freaky life image) and
                    'delete it - But only if the ID matches
                    If j.Text = i.Text Then 'If they all match, then delete it
                        j.Remove()
                    End If
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Deletes every row of the current log view from Logs and from all three views, one database
    ''' open per row.
    ''' </summary>
    Private Sub mnuClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClear.Click
        'We are going to loop through each item in the selected list, and delete it from all other lists as well as the 
        'Database file. Easy, just a few lines of code (I think)...hehehe...I think..
        On Error Resume Next
        Dim lv As ListView
        lv = getListview()
        For Each i As ListViewItem In New ArrayList(lv.Items) 'Ok, so we're going to loop for every item in the list. Perhaps I'm finnicky,
            'but I think I want to check every item before I add them to the database. I don't want to give myself problems
            'trying to prevent, I'm going to cover my tail before anything happens.

            openDatabase("Select * From Logs Where ID=" & CLng(Val(i.Text))) 'Open the database so that we can delete this item
            If rS.BOF And rS.EOF Then 'Make sure we excluded everything to make sure there are no items
            Else 'The other procedure of which I worry about makes me feel a little more concrete
                rS.Delete() 'Delete the item
                rS.Update() 'Commit the change
            End If
            closeDatabase() 'Now close the database
            If Err.Number <> 0 Then Exit Sub 'A failed open or delete leaves the row in every view

            'Now we remove it from the other views too
            For Each j As ListViewItem In lstSession.Items 'We'll open each list view but the currently selected one (So the user doesn't get freaky life image) and
                'delete it - But only if the ID matches
                If j.Text = i.Text Then 'If they all match, then delete it
                    j.Remove()

                End If
            Next
            For Each j As ListViewItem In lstToday.Items 'We'll open each list view but the currently selected one (So the user doesn't get freaky life image) and
                'delete it - But only if the ID matches
                If j.Text = i.Text Then 'If they all match, then delete it
                    j.Remove()
                End If
            Next
            For Each j As ListViewItem In lstAll.Items 'We'll open each list view but the currently selected one (So the user doesn't get freaky life image) and
                'delete it - But only if the ID matches
                If j.Text = i.Text Then 'If they all match, then delete it
                    j.Remove()
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' The view is chosen by the tab caption. Renaming "Session", "Today" or "All" in the designer
    ''' makes this return Nothing.
    ''' </summary>
    Private Function getListview() As ListView
        'This function will get a reference to the current ListView
        Select Case tabLog.SelectedTab.Text
            Case "Session"
                getListview = lstSession
            Case "Today"
                getListview = lstToday
            Case "All"
                getListview = lstAll
        End Select
    End Function

    Private Sub mnuHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHome.Click
        'Return To The Home Page
        On Error Resume Next
        If lstLive.FocusedItem Is Nothing Then Exit Sub
        ' The ID column of the live row is used as the index into ieArray. The string is converted
        ' to the Integer index implicitly.
        ieArray(lstLive.FocusedItem.Text).iE.GoHome()
    End Sub

    Private Sub mnuBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBack.Click
        'Go Back
        On Error Resume Next
        If lstLive.FocusedItem Is Nothing Then Exit Sub
        ieArray(lstLive.FocusedItem.Text).iE.GoBack()
    End Sub

    Private Sub mnuStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStop.Click
        'Stop Loading
        On Error Resume Next
        If lstLive.FocusedItem Is Nothing Then Exit Sub
        ieArray(lstLive.FocusedItem.Text).iE.Stop()

    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        'Refresh Page
        On Error Resume Next
        If lstLive.FocusedItem Is Nothing Then Exit Sub
        ieArray(lstLive.FocusedItem.Text).iE.Refresh2()
    End Sub

    Private Sub mnuShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShow.Click
        'Show the window
        On Error Resume Next
        If lstLive.FocusedItem Is Nothing Then Exit Sub
        ' HWND of the chosen browser window is passed on to raise it above other windows.
        BringWindowToTop(ieArray(lstLive.FocusedItem.Text).iE.HWND)
    End Sub

    Private Sub mnuFullscreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFullscreen.Click
        'Full screen
        On Error Resume Next
        If lstLive.FocusedItem Is Nothing Then Exit Sub
        ' The current FullScreen value decides which way to toggle, so one menu item serves both
        ' directions.
        If ieArray(lstLive.FocusedItem.Text).iE.FullScreen = False Then
            ieArray(lstLive.FocusedItem.Text).iE.FullScreen = True
        Else
            'If the window is set to fullscreen, we have to reset the toolbars to visible before resetting it to non-fullscreen
            'or it will not get the menu bar back.. The order we reset them in is also important
            ieArray(lstLive.FocusedItem.Text).iE.MenuBar = True
            ieArray(lstLive.FocusedItem.Text).iE.StatusBar = True
            ieArray(lstLive.FocusedItem.Text).iE.ToolBar = True
            ieArray(lstLive.FocusedItem.Text).iE.FullScreen = False
        End If

    End Sub

    ''' <summary>
    ''' The sound plays only when navSounds is on.
    ''' </summary>
    Private Sub mnuTools_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTools.Popup
        'Play open sound
        If (navSounds = True) Then
            Media.Open(Application.StartupPath & "\Sounds\004.wav")
        End If
    End Sub

    Private Sub mnuFile_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile.Popup
        'Play open sound
        If (navSounds = True) Then
            Media.Open(Application.StartupPath & "\Sounds\004.wav")
        End If
    End Sub

    Private Sub mnuHelp_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Popup
        'Play open sound
        If (navSounds = True) Then
            Media.Open(Application.StartupPath & "\Sounds\004.wav")
        End If
    End Sub



    Private Sub mnuUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUpdate.Click
        On Error GoTo lblErr
        ' The timer is switched off first, so the automatic check (5000 ms after start, set in the
        ' designer) runs at most once. A manual check also cancels the pending automatic one.
        tmrUpdate.Enabled = False
        sbStatus.Text = "Checking for updates" 'This will update the status bar informing the user of the fact that we are checking
        'for updates. But we need to connect to the server first..
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        'OK I want to attempt to get a response from the remote server
        openRemote("Select * From Updates")
        ' Hits is raised on every check, but it only reaches the server through rSR.Update below.
        ' Any error jumps to lblErr and skips that Update.
        rSR.Fields("Hits").Value += 1 'We need to add one to hit counter so that we can the number of times this product
        'has been used. This will give my boss a holdup if he doesn't want to do the updates this month because he misses a big
        'major paycheck (No offense just a recent history made up by a friend..hehehe)
        If (rSR.Fields("Version").Value = myVer) Then 'No updates available
            sbStatus.Text = "No update available"
        Else
            updateURL = rSR.Fields("URL").Value
            ' This text must match the string tested in sbMain_PanelClick exactly, or clicking the
            ' panel does nothing.
            sbStatus.Text = "Update available - Click Here"

        End If
        rSR.Update()
        closeRemote()
        Exit Sub
' closeRemote is reached here even when openRemote itself failed.
lblErr:
        closeRemote()
        sbStatus.Text = "Server unreachable"
    End Sub


    ''' <summary>
    ''' Adds the URL of the focused live window to WhiteList, then shows the new row with its
    ''' database ID in lstWhite.
    ''' </summary>
    Private Sub mnuLWhite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLWhite.Click
        'Ok, this where I begin to think out loud (In text of course).. Here I will insert into the database an entry,
        'Then I will get that ID from the database (It will be the most recent entry into the database, and therefore will
        'have the highest ID number, so I will order my SQL statement as Descending ID, stating that I only want one reocord,
        'the highest ID) for whatever reason, then I'll make sure that our Recordset is still on it and not in limbo, and then
        'proceed to retrieve the ID, close the Database, and finish off by reading out the ID # I just captured.

        If lstLive.FocusedItem Is Nothing Then Exit Sub
        openDatabase("Select * From WhiteList") 'Open the database so that we can add an entry to the white list
        With rS 'Start our insert
            .AddNew() 'Add a new blank entry to the database
            ' Only the URL is written here. The ID is read back from the database afterwards.
            .Fields.Item("URL").Value = lstLive.FocusedItem.SubItems(1).Text 'Store the item into the database
            .Update() 'Update the entry
            ' The recordset is closed here because ADO raises an error when Open is called on a
            ' recordset that is already open. The reopen on the next step needs it closed.
            .Close() 'Close the entry
        End With


        ' The first row of this descending query is taken as the new entry's ID. That holds only
        ' while the row just added has the highest ID in WhiteList.
        rS.Open("Select * From WhiteList Order By ID Desc", cN, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic) 'Open the Recordset again because I want to get the highest
        'Remember this could be the same as our current highest ID, depending on how large the number gets. If we are up
        'to the Int32.MaxValue, then we might need to rethink our strategy in retrieving the ID #'s. But since this is
        'not likely, I am going to continue with the SELECT statement that I originally planed to use I might later
        'have to reuse this code, so i'll comment my progress. This statement should render one item, the highest ID #
        'in our database. Since we added one in, it should be the one we just added.

        'Now we'll store this integer in a variable
        Dim ids As Integer 'Our ID variable!
        ' The new row was just added, so this recordset is not empty.
        ids = CInt(rS.Fields("ID").Value) 'Store the ID we just collected


        closeDatabase() 'Now we'll close the database so we can avoid errors (hahaha) (more than usual!)
        'Now we'll add the new entry to the listview
        Dim li As New ListViewItem
        li.Text = CStr(ids)
        ' SubItems(1) is the URL column (chURL) of lstLive.
        li.SubItems.Add(lstLive.FocusedItem.SubItems(1).Text)
        lstWhite.Items.Add(li)
        li = Nothing
        ids = Nothing

    End Sub

    ''' <summary>
    ''' Removes the focused white list row from the WhiteList table by ID, then from lstWhite.
    ''' </summary>
    Private Sub mnuRSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRSel.Click
        'Removing an entry from the White List, one at a time
        If lstWhite.FocusedItem Is Nothing Then Exit Sub 'If they haven't actually selected to delete anything, we'll exit
        openDatabase("Select * From WhiteList Where ID=" & CLng(Val(lstWhite.FocusedItem.Text))) 'Open the database so that we can delete this item
        If rS.BOF And rS.EOF Then 'Make sure we excluded everything to make sure there are no items
        Else 'The other procedure of which I worry about makes me feel a little more concrete
            rS.Delete() 'Delete the item
            rS.Update() 'Commit the change
        End If
        closeDatabase() 'Now close the database
        'Remove the item from the lstview
        lstWhite.FocusedItem.Remove()

    End Sub

    ''' <summary>
    ''' Removes every checked white list row from the table and from lstWhite, one open per row.
    ''' </summary>
    Private Sub mnuRCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRCheck.Click
        'This will loop through all the checked items in our lstWhite and delete them from the database and infact
        'the ListView. Sounds easy enough right?
        'Just copy and paste from the delete code.. :-)
        Dim li As ListViewItem
        For Each li In New ArrayList(lstWhite.Items)
            If li.Checked = True Then
                openDatabase("Select * From WhiteList Where ID=" & CLng(Val(li.Text))) 'Open the database so that we can delete this item
                If rS.BOF And rS.EOF Then 'Make sure we excluded everything to make sure there are no items
                Else 'The other procedure of which I worry about makes me feel a little more concrete
                    rS.Delete() 'Delete the item
                    rS.Update() 'Commit the change
                End If
                closeDatabase() 'Now close the database
                'Remove the item from the lstview
                li.Remove()
            End If
        Next
        li = Nothing

    End Sub

    ''' <summary>
    ''' Deletes every WhiteList row from the table, then empties lstWhite.
    ''' </summary>
    Private Sub mnuRAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRAll.Click
        openDatabase("Select * From WhiteList") 'Open the database so that we can delete this item
        ' After Delete the cursor stays on the deleted row, so MoveNext is what moves it forward.
        ' The loop ends when EOF turns True.
        Do While rS.EOF <> True
            rS.Delete()
            rS.Update()
            rS.MoveNext()
        Loop
        closeDatabase() 'Now close the database
        'Remove the item from the lstview
        Dim li As ListViewItem
        For Each li In New ArrayList(lstWhite.Items)
            li.Remove()
        Next
        li = Nothing

    End Sub

    Private Sub mnuOpt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpt.Click
        'Show Options Dialog
        Dim fOpt As New frmOpt
        fOpt.Show()
        fOpt = Nothing
    End Sub

    Private Sub mnuFile_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuFile.DrawItem
        drawMenuBarItem(e, mnuFile)
    End Sub

    Private Sub mnuFile_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuFile.MeasureItem
        measureMenuBarItem(e, mnuFile)
    End Sub

    Private Sub mnuRegister_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuRegister.DrawItem
        DrawItems(e, mnuRegister, New Icon(Application.StartupPath & "\Icons\006.ico"))
    End Sub

    Private Sub mnuRegister_MeasureItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuRegister.MeasureItem
        MeasureItems(e, mnuRegister)
    End Sub

    Private Sub mnuSp3_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuSP3.DrawItem
        DrawItems(e, mnuSP3, Nothing)
    End Sub

    Private Sub mnuSp3_MeasureItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuSP3.MeasureItem
        MeasureItems(e, mnuSP3)
    End Sub

    Private Sub mnuExit_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuExit.DrawItem
        DrawItems(e, mnuExit, New Icon(Application.StartupPath & "\Icons\001.ico"))
    End Sub

    Private Sub mnuExit_MeasureItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuExit.MeasureItem
        MeasureItems(e, mnuExit)
    End Sub

    Private Sub mnuTools_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuTools.DrawItem
        drawMenuBarItem(e, mnuTools)
    End Sub

    Private Sub mnuTools_MeasureItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuTools.MeasureItem
        measureMenuBarItem(e, mnuTools)
    End Sub

    Private Sub mnuOpt_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuOpt.DrawItem
        DrawItems(e, mnuOpt, New Icon(Application.StartupPath & "\Icons\011.ico"))
    End Sub

    Private Sub mnuOpt_MeasureItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuOpt.MeasureItem
        MeasureItems(e, mnuOpt)
    End Sub

    Private Sub mnuSp1_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuSp1.DrawItem
        DrawItems(e, mnuSp1, Nothing)
    End Sub

    Private Sub mnuSp1_MeasureItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuSp1.MeasureItem
        MeasureItems(e, mnuSp1)
    End Sub

    Private Sub mnuUpdate_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuUpdate.DrawItem
        DrawItems(e, mnuUpdate, New Icon(Application.StartupPath & "\Icons\011.ico"))
    End Sub

    Private Sub mnuUpdate_MeasureItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuUpdate.MeasureItem
        MeasureItems(e, mnuUpdate)
    End Sub


    Private Sub mnuHelp_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuHelp.DrawItem
        drawMenuBarItem(e, mnuHelp)
    End Sub

    Private Sub mnuHelp_MeasureItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuHelp.MeasureItem
        measureMenuBarItem(e, mnuHelp)
    End Sub

    Private Sub mnuAbout_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuAbout.DrawItem
        DrawItems(e, mnuAbout, New Icon(Application.StartupPath & "\Icons\010.ico"))
    End Sub

    Private Sub mnuAbout_MeasureItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuAbout.MeasureItem
        MeasureItems(e, mnuAbout)
    End Sub

    Private Sub mnuSp2_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuSp2.DrawItem
        DrawItems(e, mnuSp2, Nothing)
    End Sub

    Private Sub mnuSp2_MeasureItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuSp2.MeasureItem
        MeasureItems(e, mnuSp2)
    End Sub

    Private Sub mnuHlp2_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles mnuHlp2.DrawItem
        DrawItems(e, mnuHlp2, New Icon(Application.StartupPath & "\Icons\009.ico"))
    End Sub

    Private Sub mnuHlp2_MeasureItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles mnuHlp2.MeasureItem
        MeasureItems(e, mnuHlp2)
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'OK, so here we will find existing windows, open windows, WHOOPEE!
        fMain = Me 'Set Form Variable in Module
        Dim ieShell As New SHDocVw.ShellWindows
        Dim ie As SHDocVw.InternetExplorer
        Dim q As Integer
        For Each ie In ieShell 'Assign them names
            q = getNewWindow() 'Reserve Place
            ' ReDim Preserve sets the upper bound to q and keeps the entries below it. For
            ' example, q = 3 leaves slots 0 to 3, with the new window stored at slot 3.
            ReDim Preserve ieArray(q)
            ieArray(q) = New clsIE(ie, q) 'Add it to Public array etc.

            ' Setting q to Nothing resets it to 0 before the next window reserves its place.
            q = Nothing
        Next
        cWin = New clsWin

        ' 520 is the collapsed width. Panel1 starts at x = 515, so the stats are cut off. At 656
        ' the panel (515 to 643) shows in full. LoadOptions may overwrite this width below.
        Me.Width = 520
        If Registered = True Then
            mnuRegister.Enabled = False
        End If

        ' loadData runs before LoadOptions, so the lists are filled no matter which options are
        ' set.
        loadData() 'We need to load the list boxes, with support for the "All" box
        LoadOptions() 'We have to initialize the Options
        ' runMinimized is only read from the registry inside LoadOptions, so this check has to
        ' come after that call.
        If runMinimized = True Then Me.WindowState = FormWindowState.Minimized 'If we're supposed to run minimized, we're supposed to run minimized
        ' The splash screen is disposed only after loading and options are done.
        fSplash.Dispose() 'Dump the splash screen

    End Sub
    ''' <summary>
    ''' Reads each option from the registry under optPath into the shared flags. Every read stands
    ''' on its own, so one bad value does not stop the rest.
    ''' </summary>
    Private Function loadRegistry()
        On Error Resume Next
        Dim reg As New clsREG
        ' With On Error Resume Next, a failed read leaves the previous value in place. myVer keeps
        ' "1.5" only if this read fails.
        myVer = reg.getOtherValue("Version", optPath) 'This variable contains the version of THIS file, since it will be compared to the server file.
        blockBanners = reg.getOtherValue("bBanners", optPath)
        blockErrors = reg.getOtherValue("bErrors", optPath)
        blockPopups = reg.getOtherValue("bPopups", optPath)
        logsEnabled = reg.getOtherValue("Logs", optPath)
        wListEnabled = reg.getOtherValue("wList", optPath)
        soundPath = reg.getOtherValue("SoundPath", optPath)
        runMinimized = reg.getOtherValue("Minimized", optPath)
        showStats = reg.getOtherValue("Stats", optPath)
        navSounds = reg.getOtherValue("NavSounds", optPath)
        gMenu = reg.getOtherValue("gMenu", optPath)
        playSound = reg.getOtherValue("PlaySound", optPath)
        soundType = reg.getOtherValue("SoundType", optPath)
        flashIcon = reg.getOtherValue("FlashIcon", optPath)
        sKey = reg.getOtherValue("sKey", optPath)
        reg = Nothing
    End Function
    ''' <summary>
    ''' Fills lstWhite from WhiteList and lstToday and lstAll from Logs. lstSession is not filled
    ''' here, so it starts empty.
    ''' </summary>
    Private Function loadData()
        'This will load up the three list views with accurate data, namely the logs folder and the white list
        'Start with the White List, then the days list, the session list, and then the all list

        'First, we will open our database and loop through all of the entries in it
        'Add items to the White List ListView

        openDatabase("Select * From WhiteList") 'Open the white list
        ' Every white list row is shown, with its ID in the first column and the URL in the
        ' second.
        Do While rS.EOF <> True
            Dim li As New ListViewItem
            li.Text = rS.Fields.Item("ID").Value
            li.SubItems.Add(rS.Fields.Item("URL").Value)
            lstWhite.Items.Add(li)
            li = Nothing
            rS.MoveNext()
        Loop
        closeDatabase()
        'Now the Log List
        openDatabase("Select * From Logs") 'Open the logs
        Do While rS.EOF <> True
            ' Date is compared as text against today's short date in the current culture. A row
            ' stored in any other date format goes to "All" only.
            If rS.Fields.Item("Date").Value = Today.ToShortDateString Then
                'Add it to the "Today" and "All" Views
                Dim li2 As New ListViewItem
                li2.Text = rS.Fields("ID").Value
                li2.SubItems.Add(rS.Fields.Item("URL").Value)
                li2.SubItems.Add(rS.Fields.Item("Time").Value)
                li2.SubItems.Add(rS.Fields.Item("Date").Value)
                lstToday.Items.Add(li2)
                li2 = Nothing
                Dim ald As New ListViewItem
                ald.Text = rS.Fields("ID").Value
                ald.SubItems.Add(rS.Fields.Item("URL").Value)
                ald.SubItems.Add(rS.Fields.Item("Time").Value)
                ald.SubItems.Add(rS.Fields.Item("Date").Value)
                lstAll.Items.Add(ald)
                ald = Nothing

            Else
                Dim ale As New ListViewItem
                ale.Text = rS.Fields("ID").Value
                ale.SubItems.Add(rS.Fields.Item("URL").Value)
                ale.SubItems.Add(rS.Fields.Item("Time").Value)
                ale.SubItems.Add(rS.Fields.Item("Date").Value)
                lstAll.Items.Add(ale)
                ale = Nothing

            End If
            rS.MoveNext()
        Loop
        closeDatabase()
        'Now the Session List.. But IE doesn't update it.. Perhaps a force refresh?
        'HI - No need to code anything, because IE is automatically updating it, and since it is just a listview, it won't
        'mess with the selected items.

    End Function

    Private Function checkMenus()
        For Each menuBar As MenuItem In MainMenu1.MenuItems 'Open up the menu bar, with the items on it as a reference for MenuBar
            ' Top-level bar items are always drawn by the system here. Only the items inside each
            ' drop-down follow the gMenu setting.
            menuBar.OwnerDraw = False 'We have to reset the Owner Draw property to False, explained code could get messy if we didn't.. :-)
            For Each item As MenuItem In menuBar.MenuItems 'Open up each drop-down menu and assign each item an item
                item.OwnerDraw = gMenu
            Next
        Next
    End Function
    ''' <summary>
    ''' Reapplies the registry settings to the drop-down drawing, the form width and the tray menu
    ''' checks.
    ''' </summary>
    Public Function LoadOptions()
        'Load Options
        loadRegistry() 'Load the Registry
        checkMenus() 'Load the Menus according to if they want them or not..
        ' showStats decides whether the form opens expanded (656) or collapsed (520).
        If showStats = True Then
            Me.Width = 656
        Else
            Me.Width = 520
        End If
        ' The tray check marks mirror the blocking flags, so a check mark means that kind of
        ' blocking is on.
        mnuPop.Checked = blockPopups
        mnuErr.Checked = blockErrors
        mnuBan.Checked = blockBanners
    End Function

    Private Sub tmrUpdate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrUpdate.Tick
        On Error GoTo lblErr
        ' Same steps as mnuUpdate_Click. The timer disables itself first so this tick fires only
        ' once.
        tmrUpdate.Enabled = False
        sbStatus.Text = "Checking for updates" 'This will update the status bar informing the user of the fact that we are checking
        'for updates. But we need to connect to the server first..
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        'OK I want to attempt to get a response from the remote server
        openRemote("Select * From Updates")
        rSR.Fields("Hits").Value += 1 'We need to add one to hit counter so that we can the number of times this product
        'has been used. This will give my boss a holdup if he doesn't want to do the updates this month because he misses a big
        'major paycheck (No offense just a recent history made up by a friend..hehehe)
        If (rSR.Fields("Version").Value = myVer) Then 'No updates available
            sbStatus.Text = "No update available"
        Else
            updateURL = rSR.Fields("URL").Value
            sbStatus.Text = "Update available - Click Here"

        End If
        rSR.Update()
        closeRemote()
        Exit Sub
lblErr:
        closeRemote()
        sbStatus.Text = "Server unreachable"
    End Sub


    ''' <summary>
    ''' This only acts when the panel shows the update-available text. updateURL is set only in that
    ''' same branch.
    ''' </summary>
    Private Sub sbMain_PanelClick(ByVal sender As Object, ByVal e As System.Windows.Forms.StatusBarPanelClickEventArgs) Handles sbMain.PanelClick
        If e.StatusBarPanel.Text = "Update available - Click Here" Then
            Dim ie As New SHDocVw.InternetExplorer
            With ie
                .Navigate(updateURL)
                ' A new InternetExplorer automation object starts hidden, so Visible has to be set
                ' to show it.
                .Visible = True
            End With
            ie = Nothing
        End If


    End Sub

    Private Sub llStats_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llStats.LinkClicked
        On Error GoTo lblErr
        'Here we are going to tackle a task few programs attept accomplishing
        'Our Little Stats Menu managed ot slide out!
        'I did that by thinking, "Ok, if it was sliding out, what were the steps"
        'and just trickled it out in code.. And
        'VOILLA!

        If Me.Width = 520 Then 'lets see if it is .!
            'Now we will make the box slide out *thinking* hmm how do i do that?
            ' **********************************
            'I have to loop through one by one, using DoEvents in between to
            'give our form time to talk. Now I could setup some trick with
            'Timers, but that requires to much tinkering :-)
            'I just want my form...
            'to move... OK

            While Me.Width < 656 'This will keep the loop going until the form
                'is a specific size
                Me.Width = Me.Width + 5 'WHOOPEEEE! +5 
                ' DoEvents lets the form repaint and handle input between steps. Without it the
                ' form would jump straight to the final width.
                Application.DoEvents() 'Pretty cool, yes?
                Me.Refresh() 'I have to refresh my form each time to see it move
                'VERY cool indeed!
            End While

            Me.Width = 656 'Finalizing at a static width anyways :-)
            llStats.Text = "<- Stats"

        ElseIf Me.Width = 656 Then 'Same thing rinse and repeat
            While Me.Width > 520 'practically the same  code, reverse
                Me.Width = Me.Width - 5 'i say this is a GOOD thing!
                Application.DoEvents() 'Yes, parts of the code is more proper
                Me.Refresh() 'than the others, but I'll leave a few 
                'comments here and there
            End While

            llStats.Text = "Stats ->"
            Me.Width = 520
            'Did you see that? His hand slowly is opening and
            'Cleanly Shutting his Little stats, VERY cool
        End If
        Exit Sub
lblErr:
        Me.Width = 520
        llStats.Text = "Stats ->"

    End Sub

    Private Sub frmMain_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ' Minimizing hides the form, leaving only the tray icon. mnuNShow and a double click on
        ' the icon bring it back.
        If Me.WindowState = FormWindowState.Minimized Then Me.Hide()
    End Sub

    Private Sub mnuNShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNShow.Click
        ' Show comes first so the hidden form exists on screen before it is restored from
        ' minimized.
        Me.Show()
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub lblFlashIcon_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFlashIcon.TextChanged
        ' lblFlashIcon is a hidden label. Changing its Text is what triggers flashIconWindow.
        flashIconWindow()
    End Sub

    Private Sub mnuRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRegister.Click
        'Show registration dialog
        Dim fReg1 As New frmReg1
        fReg1.Show()
        fReg1 = Nothing
    End Sub

    Private Sub mnuAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdd.Click
        'Manually Add a Blocked Popup
        Dim fAdd As New frmAddEntry
        fAdd.Show()
        fAdd = Nothing
    End Sub

    Private Sub mnuHlp2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHlp2.Click
        'Open HTML Help File
        ' Mono's shell execute does not reach the desktop's opener, so the file goes to xdg-open.
        Process.Start("xdg-open", """" & IO.Path.Combine(Application.StartupPath, "Help", "Help.chm") & """")
    End Sub

    Private Sub nI_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles nI.MouseDown
    End Sub

    Private Sub nI_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles nI.DoubleClick
        Me.Show()
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim fAbout As New frmAbout
        fAbout.Show()
        fAbout = Nothing
    End Sub

    ''' <summary>
    ''' End stops the program at once, without raising the form closing events.
    ''' </summary>
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        End
    End Sub

    Private Sub mnuPop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPop.Click
        'Toggle Popup Blocking
        If mnuPop.Checked = True Then
            blockPopups = False
            mnuPop.Checked = False
        Else
            blockPopups = True
            mnuPop.Checked = True
        End If
    End Sub

    Private Sub mnuErr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuErr.Click
        'Toggle Error Blocking
        If mnuErr.Checked = True Then
            blockErrors = False
            mnuErr.Checked = False
        Else
            blockErrors = True
            mnuErr.Checked = True
        End If
    End Sub

    Private Sub mnuBan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBan.Click
        'Toggle Banner Blocking
        If mnuBan.Checked = True Then
            blockBanners = False
            mnuBan.Checked = False
        Else
            blockBanners = True
            mnuBan.Checked = True
        End If
    End Sub

    Private Sub mnuExit2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit2.Click
        End
    End Sub

End Class
