' Wraps one Internet Explorer window, adds it as a row in fMain.lstLive and reacts to its events.
' It cancels new windows unless the row is unchecked, sKey is down or the URL is whitelisted. It
' also cancels navigation errors and shrinks 468x60 images to zero size. Each blocked item raises
' a per-window count shown in the row and a shared total shown in labels, and blocked popups may
' be logged to the Logs table and three lists. Rows are found by matching the number passed to the
' constructor.
Imports SHDocVw
Imports mshtml

Public Class clsIE

    Public WithEvents iE As InternetExplorer
    Dim popups As Integer
    Dim errors As Integer
    Dim banners As Integer
    Dim lstNum As Integer


    Declare Function GetAsyncKeyState Lib "user32" (ByVal dwMessage As Integer) As Short

    ''' <summary>
    ''' The row's columns are number, current URL, then popup, error and banner counts starting at
    ''' "0". With On Error Resume Next, a failing step is skipped and the row may be added with
    ''' fewer columns.
    ''' </summary>
    Sub New(ByVal iE2 As InternetExplorer, ByVal lstNum2 As Integer)
        On Error Resume Next
        iE = iE2
        Dim lstItem As New ListViewItem()
        lstItem.Checked = True
        lstItem.Text = lstNum2.ToString
        lstItem.SubItems.Add(iE.LocationURL.ToString)
        lstItem.SubItems.Add("0")
        lstItem.SubItems.Add("0")
        lstItem.SubItems.Add("0")
        fMain.lstLive.Items.Add(lstItem)
        lstItem = Nothing
        lstNum = lstNum2
    End Sub

    Private Function playSounds()


        ' soundType 1 plays the file at soundPath through fMain.Media and 2 beeps; any other value
        ' plays nothing.
        If playSound = True Then
            Select Case soundType
                Case 1
                    fMain.Media.Open(soundPath)
                Case 2
                    Beep()
            End Select
        End If

    End Function

    Private Sub iE_NewWindow2(ByRef ppDisp As Object, ByRef Cancel As Boolean) Handles iE.NewWindow2
        On Error Resume Next

        If blockPopups = True Then

            ' An unchecked row turns blocking off for this window only, so the new window opens.
            If fMain.lstLive.Items(findIndex).Checked = False Then
                Exit Sub
            End If

            ' GetAsyncKeyState is nonzero while sKey is down or if it was pressed since the last
            ' query, and either case lets the window through.
            If GetAsyncKeyState(sKey) <> 0 Then
                'the only time they'll be here is if the user
                'wants it to stay down and push it down, OR
                'they want to open the new window on purpose. 
                Exit Sub
            End If

            If Me.getWhiteList = True Then
                Cancel = False
                Exit Sub
            End If

            ' Cancel stops the window. The count goes to column 2 of this row and to the shared
            ' tPop.
            Cancel = True
            popups += 1
            tPop += 1
            fMain.lblPopup.Text = tPop.ToString
            fMain.lstLive.Items.Item(findIndex).SubItems(2).Text = popups
            If logsEnabled = True Then
                addLogs(iE.LocationURL.ToString)
            End If

            fMain.lblFlashIcon.Text = tPop.ToString
            playSounds()
        End If
    End Sub

    Private Function getWhiteList() As Boolean
        If wListEnabled = False Then
            Return False
        End If

        Dim lstItem As ListViewItem
        For Each lstItem In fMain.lstWhite.Items
            If lstItem.SubItems(1).Text = iE.LocationURL Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Function addLogs(ByVal url As String)

        ' Inserts the log row, then reopens the table sorted by ID descending and reads the first
        ' ID, taken as the new row's ID.
        openDatabase("Select * From Logs")
        Dim lstItem As ListViewItem
        Dim iNum As Integer
        With rS
            .AddNew()
            .Fields("URL").Value = iE.LocationURL
            .Fields("Time").Value = TimeOfDay.ToShortTimeString
            .Fields("Date").Value = Today.ToShortDateString

            .Update()
            .Close()

            'this part gets the ID of the newest log (the one with the highest ID)
            .Open("Select * From Logs Order By ID Desc")
            iNum = .Fields("ID").Value
        End With

        closeDatabase()


        lstItem = New ListViewItem
        lstItem.Text = iNum
        lstItem.SubItems.Add(url)
        lstItem.SubItems.Add(TimeOfDay.ToShortTimeString)
        lstItem.SubItems.Add(Today.ToShortDateString)
        fMain.lstSession.Items.Add(lstItem)
        lstItem = Nothing

        ' todayDate records which day lstToday holds. The first log on a new day clears the list
        ' before adding.
        If todayDate = Today Then
            lstItem = New ListViewItem
            lstItem.Text = iNum
            lstItem.SubItems.Add(url)
            lstItem.SubItems.Add(TimeOfDay.ToShortTimeString)
            lstItem.SubItems.Add(Today.ToShortDateString)
            fMain.lstToday.Items.Add(lstItem)
            lstItem = Nothing
        Else
            fMain.lstToday.Items.Clear()
            todayDate = Today
            lstItem = New ListViewItem
            lstItem.Text = iNum
            lstItem.SubItems.Add(url)
            lstItem.SubItems.Add(TimeOfDay.ToShortTimeString)
            lstItem.SubItems.Add(Today.ToShortDateString)
            fMain.lstToday.Items.Add(lstItem)
            lstItem = Nothing

        End If
        

        lstItem = New ListViewItem
        lstItem.Text = iNum
        lstItem.SubItems.Add(url)
        lstItem.SubItems.Add(TimeOfDay.ToShortTimeString)
        lstItem.SubItems.Add(Today.ToShortDateString)
        fMain.lstAll.Items.Add(lstItem)
        lstItem = Nothing

    End Function

    ''' <summary>
    ''' Returns the index of the first row whose text equals lstNum. If no row matches, rowIndex
    ''' stays 0, and non-numeric row text makes CDbl throw.
    ''' </summary>
    Private Function findIndex() As Integer
        Dim myLst As ListViewItem
        Dim rowIndex As Integer
        For Each myLst In fMain.lstLive.Items
            If CDbl(myLst.Text) = lstNum Then
                rowIndex = myLst.Index
                Exit For
            End If
        Next
        Return rowIndex
    End Function

    Private Sub iE_NavigateError(ByVal pDisp As Object, ByRef URL As Object, ByRef Frame As Object, ByRef StatusCode As Object, ByRef Cancel As Boolean) Handles iE.NavigateError
        ' Cancelled errors are counted in column 3 and in the shared tEr.
        If blockErrors = True Then
            Cancel = True
            errors += 1
            tEr += 1
            fMain.lblErr.Text = tEr.ToString
            fMain.lstLive.Items.Item(findIndex).SubItems(3).Text = errors
            fMain.lblFlashIcon.Text = tEr.ToString
        End If
    End Sub

    Private Sub iE_DocumentComplete(ByVal pDisp As Object, ByRef URL As Object) Handles iE.DocumentComplete
        If blockBanners = True Then
            ' The URL column is refreshed only while blockBanners is on.
            fMain.lstLive.Items.Item(findIndex).SubItems(1).Text = iE.LocationURL.ToString
            Dim myDoc As HTMLDocument = iE.Document
            Dim myImage As HTMLImg


            For Each myImage In myDoc.images
                ' Only images exactly 468 wide and 60 high are hidden, so a 468x61 image is left
                ' alone.
                If myImage.height = 60 And myImage.width = 468 Then
                    banners += 1
                    tBan += 1
                    fMain.lblBan.Text = tBan.ToString
                    fMain.lstLive.Items.Item(findIndex).SubItems(4).Text = banners
                    myImage.height = 0
                    myImage.width = 0
                    fMain.lblFlashIcon.Text = tBan.ToString
                End If
            Next
        End If
    End Sub

    Private Sub iE_OnQuit() Handles iE.OnQuit
        ' Errors are ignored, so a missing row does not stop the quit handler.
        On Error Resume Next
        fMain.lstLive.Items.Item(findIndex).Remove()
    End Sub
End Class
