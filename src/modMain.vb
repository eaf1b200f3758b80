''' <summary>
''' Starts the application and holds its shared state: option flags, running totals and two ADO
''' connection/recordset pairs, one for a remote server and one for a local data source. Sub main
''' refuses to run beside another process with the same name, shows the splash form and calls
''' startCheck. startCheck compares a tries counter kept in five encrypted registry values with four
''' slots kept by clsFile. Depending on the result, it starts the main form as registered,
''' decrements the counter, or rewrites every store through setupNewInstall or setupOldInstall. Each
''' start path ends in Application.Run, so main returns only after the started form closes.
''' </summary>
Module modMain
    Public regPath As String = "Software\PELTARO Software Development\Popup Destroyer\1.6"
    ''' <summary>
    ''' Subkey under which setRegEntrys writes every option default.
    ''' </summary>
    Public optPath As String = "Software\PELTARO Software Development\Popup Destroyer\1.6\Options"
    ''' <summary>
    ''' cNR and rSR are filled by openRemote and released by closeRemote; cN and rS below are the
    ''' local pair handled by openDatabase and closeDatabase.
    ''' </summary>
    Public cNR As ADODB.Connection
    Public rSR As ADODB.Recordset
    Public cN As ADODB.Connection
    Public rS As ADODB.Recordset
    Public fSplash As frmSplash
    Public fMain As frmMain
    ''' <summary>
    ''' Advanced only by getNewWindow; it starts at 0, so the first id handed out is 1.
    ''' </summary>
    Public wCount As Integer
    Public cWin As clsWin
    Public blockPopups As Boolean
    Public blockBanners As Boolean
    Public blockErrors As Boolean
    ''' <summary>
    ''' Running totals that flashIconWindow writes into the tray tooltip.
    ''' </summary>
    Public tPop As Integer
    Public tEr As Integer
    Public tBan As Integer
    Public logsEnabled As Boolean
    Public soundPath As String
    Public runMinimized As Boolean
    Public showStats As Boolean
    Public navSounds As Boolean
    Public gMenu As Boolean
    Public playSound As Boolean
    Public soundType As Integer
    Public flashIcon As Boolean
    Public wListEnabled As Boolean
    Public sKey As Integer
    Public aVersion As String
    Public ieArray() As clsIE
    ''' <summary>
    ''' Read once when the module is initialized, so it keeps the start-up date even if the program
    ''' runs past midnight.
    ''' </summary>
    Public todayDate As Date = Today

    ''' <summary>
    ''' Opens the remote connection and a dynamic, pessimistically locked recordset for sSql into
    ''' the shared cNR/rSR fields. On any failure it reports to the status bar instead of raising,
    ''' and rSR may be left unopened. Callers get no return value to test.
    ''' </summary>
    Public Function openRemote(ByVal sSql As String)

        On Error GoTo errhandler
        Dim oE64 As Encryption64
        Dim oKey As clsKeys = New clsKeys
        oE64 = New Encryption64
        cNR = New ADODB.Connection
        ' The provider and the four properties below come from encrypted literals decrypted with
        ' clsKeys keys. The timeout of 5 seconds limits the connect attempt.
        cNR.Provider = oE64.Decrypt("ilZhLNcWOhDd6v92f0RQJg==", oKey.Key176)
        cNR.ConnectionTimeout = 5
        cNR.Properties(oE64.Decrypt("xPb/RcLQGuwVkBm+4vlIuQ==", oKey.Key115)).Value = oE64.Decrypt("TGlVoTkNA3KecVN9NrteuQ==", oKey.Key071)
        cNR.Properties(oE64.Decrypt("ZDK5fdj+mLs=", oKey.Key023)).Value = oE64.Decrypt("YClK9BqC+TrUKHc3tUKINQ==", oKey.Key038)
        cNR.Properties(oE64.Decrypt("np8MlJ8nzEnAZGRUxleTBA==", oKey.Key036)).Value = oE64.Decrypt("ajJ3Bs4lfl1pVNsuNnOY5h9NvrhLlq6L4nw1+NpzQ+0=", oKey.Key135)
        cNR.Properties(oE64.Decrypt("jvBspNYHnnCGz9lMa443Iw==", oKey.Key198)).Value = oE64.Decrypt("DrQK5G65m353vGZ8NqC4ZQ==", oKey.Key099)
        ' Connection string, user and password are empty, so the connection relies on the provider
        ' properties set above.
        cNR.Open("", "", "", ADODB.ConnectOptionEnum.adAsyncConnect)
        ' State 2 is adStateConnecting. Pumping messages keeps the UI responsive until the
        ' asynchronous attempt ends, whether it succeeds or not.
        Do Until cNR.State <> 2
            System.Windows.Forms.Application.DoEvents()
        Loop
        rSR = New ADODB.Recordset
        rSR.Open(sSql, cNR, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        oKey = Nothing
        oE64 = Nothing
        Exit Function
errhandler:
        ' fMain can still be Nothing during start-up, so the status bar is touched only once the
        ' main form exists.
        If fMain Is Nothing = False Then
            fMain.sbStatus.Text = "Server unreachable"
        End If
        oKey = Nothing
        oE64 = Nothing
        Exit Function
    End Function
    Public Function closeRemote()
        ' Errors are ignored, so this can follow an openRemote that failed before either object
        ' was opened.
        On Error Resume Next
        rSR.Close()
        cNR.Close()
    End Function
    Public Sub openDatabase(ByVal sSql As String)
        Dim oE64 As Encryption64 = New Encryption64
        Dim oKey As clsKeys = New clsKeys
        cN = New ADODB.Connection
        ' The local data source is located relative to the application folder: a decrypted prefix,
        ' then StartupPath, then a decrypted suffix. There is no error handler, so an open failure
        ' reaches the caller.
        cN.Open(oE64.Decrypt("UPBBmFEYzUsVAt6sMtpQ/isNBoWrEyOlsszVcWk7Fjqu0A0VygfvP4Kwzkgu+EW4", oKey.Key125) & System.Windows.Forms.Application.StartupPath & oE64.Decrypt("FlNvpcp2xgpGS8+VgEe1Pvbu0Ysi2BEfh1vtYwF3BUarcuLFimLPQIMsOD4uImLN", oKey.Key125))
        rS = New ADODB.Recordset
        rS.Open(sSql, cN, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        oKey = Nothing
        oE64 = Nothing
    End Sub
    Public Function closeDatabase()
        ' Unlike closeRemote, errors are not suppressed. Calling this without a prior openDatabase
        ' fails on the Nothing fields.
        rS.Close()
        cN.Close()
    End Function

    Public Function PrevInstance() As Boolean
        Dim intProcCount As Integer
        ' The array includes the current process, so a lone instance gives UBound 0. With one
        ' other copy running there are two entries, UBound is 1, and the result is True; otherwise
        ' it stays False.
        intProcCount = UBound(System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName))
        If intProcCount > 0 Then
            PrevInstance = True
        End If

    End Function
    Public Function getNewWindow() As Integer
        wCount = wCount + 1
        getNewWindow = wCount
    End Function
    Sub main()
        ' Ends the process before any form or registry work happens.
        If PrevInstance() = True Then
            MsgBox("A previous instance of PELTARO Popup Destroyer has been dectected." & vbCrLf & "Cannot Start Application", MsgBoxStyle.Information)
            End
        End If
        fSplash = New frmSplash
        fSplash.Show()
        ' Blocks until the form that startCheck runs has closed.
        startCheck()
    End Sub
    ''' <summary>
    ''' Overwrites every option with its default, so existing user choices are lost. Both setup
    ''' paths call it.
    ''' </summary>
    Private Function setRegEntrys()
        Dim oREG As clsREG = New clsREG
        oREG.setOtherValue("bBanners", "1", optPath)
        oREG.setOtherValue("bErrors", "1", optPath)
        oREG.setOtherValue("bPopups", "1", optPath)
        oREG.setOtherValue("FlashIcon", "1", optPath)
        oREG.setOtherValue("gMenu", "1", optPath)
        oREG.setOtherValue("Logs", "0", optPath)
        oREG.setOtherValue("Minimized", "0", optPath)
        oREG.setOtherValue("NavSounds", "1", optPath)
        oREG.setOtherValue("PlaySound", "1", optPath)
        oREG.setOtherValue("sKey", "17", optPath)
        oREG.setOtherValue("SoundPath", System.Windows.Forms.Application.StartupPath & "\Sounds\001.wav", optPath)
        oREG.setOtherValue("SoundType", "1", optPath)
        oREG.setOtherValue("Startup", "0", optPath)
        oREG.setOtherValue("Stats", "0", optPath)
        oREG.setOtherValue("wList", "0", optPath)
        oREG.setOtherValue("Version", "1.6", optPath)
        oREG = Nothing
    End Function
    ''' <summary>
    ''' Reads the five registry copies of the counter into aFind and checks them against clsFile's
    ''' four slots. It chooses between a new install, a reset to zero tries, a decrement, or the
    ''' registered start.
    ''' </summary>
    Private Function startCheck()
        ' A failed read or conversion leaves its aFind element at 0, so unreadable values fall
        ' into the all-zero branch below.
        On Error Resume Next
        Dim oREG As clsREG = New clsREG
        Dim oKey As clsKeys = New clsKeys
        Dim oE64 As Encryption64 = New Encryption64
        Dim aFind(4) As Integer
        aFind(0) = Convert.ToInt16(oREG.getOtherEncryptedValue(oE64.Decrypt("Ch0XV1gPp8LS6KWmYKB1EQ==", oKey.Key082), oE64.Decrypt(oREG.P1, oKey.Key088), oKey.Key077))
        aFind(1) = Convert.ToInt16(oREG.getOtherEncryptedValue(oE64.Decrypt("3yyEfhK74ZqA5PwG3dZsnQ==", oKey.Key136), oE64.Decrypt(oREG.P2, oKey.Key054), oKey.Key009))
        aFind(2) = Convert.ToInt16(oREG.getOtherEncryptedValue(oE64.Decrypt("Ltkom4IsLuTspME5NFdeww==", oKey.Key171), oE64.Decrypt(oREG.P3, oKey.Key017), oKey.Key068))
        aFind(3) = Convert.ToInt16(oREG.getOtherEncryptedValue(oE64.Decrypt("SbKO+/s5Ebs=", oKey.Key015), oE64.Decrypt(oREG.P4, oKey.Key011), oKey.Key184))
        aFind(4) = Convert.ToInt16(oREG.getOtherEncryptedValue(oE64.Decrypt("P4vqujNnM9PKNejPyBm//Q==", oKey.Key011), oE64.Decrypt(oREG.P5, oKey.Key182), oKey.Key100))
        Dim oFile As clsFile = New clsFile
        ' All five registry copies are zero or missing, so the file slots decide what happens.
        If aFind(0) = 0 And aFind(1) = 0 And aFind(2) = 0 And aFind(3) = 0 And aFind(4) = 0 Then

            ' All four file slots at -1 means neither store has been initialized, so the counter
            ' is set up with 10 tries.
            If oFile.fileTry(1) = -1 And oFile.fileTry(2) = -1 And oFile.fileTry(3) = -1 And oFile.fileTry(4) = -1 Then
                setupNewInstall()
                Exit Function
            End If

            ' getFileTrys gives -2 for another new-install case, -1 for the zero-tries reset, and
            ' 0 for the registration form.
            Dim fElse As Integer = oFile.getFileTrys
            If fElse = -2 Then
                setupNewInstall()
                Exit Function
            End If
            If fElse = -1 Then
                setupOldInstall()
            End If
            If fElse = 0 Then
                startUnregistered(0)
            End If

            ' These branches are not exclusive. The comparison below runs after any of them
            ' returns, with aFind(0) still 0.
            If fElse <> aFind(0) Then
                If oFile.fileTry(1) = aFind(0) And oFile.fileTry(2) = aFind(0) And oFile.fileTry(3) = aFind(0) And oFile.fileTry(4) = aFind(0) Then
                    ' A stored count of 99 starts the main form with Registered set to True, and
                    ' the count is not decremented.
                    If aFind(0) = 99 Then
                        startRegistered()
                    Else
                        subtractReg(Convert.ToInt16(aFind(0) - 1))
                        startUnregistered(aFind(0) - 1)
                    End If
                Else
                    setupOldInstall()
                End If
            End If

            Exit Function
        End If
        ' Each file slot must equal its matching registry copy, and slot 1 must also equal
        ' aFind(0). Any mismatch leads to setupOldInstall.
        If oFile.fileTry(1) = aFind(1) And oFile.fileTry(2) = aFind(2) And oFile.fileTry(3) = aFind(3) And oFile.fileTry(4) = aFind(4) And oFile.fileTry(1) = aFind(0) Then
            If aFind(0) = 99 Then
                startRegistered()
            Else
                ' Example: a stored 10 rewrites all stores to 9 and shows "[9 Trys Remaining]". A
                ' stored 1 rewrites them to 0 and opens frmReg1 instead.
                subtractReg(CType(Convert.ToString(aFind(0) - 1), Integer))
                startUnregistered(aFind(0) - 1)
            End If
        Else
            setupOldInstall()
        End If
    End Function
    Private Function startRegistered()
        Dim fitesting As frmMain = New frmMain
        fitesting.Registered = True
        ' Runs the message loop on this form and returns only when it closes.
        Application.Run(fitesting)
        fitesting = Nothing
    End Function
    Private Function startUnregistered(ByVal trysRemaining As Integer)
        ' Zero or negative shows the registration form rather than the main form.
        If trysRemaining <= 0 Then
            Dim fReg1 As frmReg1 = New frmReg1
            fReg1.Show()
            Application.Run(fReg1)
            fReg1 = Nothing
        Else
            Dim frmitesting As frmMain = New frmMain
            ' The remaining count is appended to the form's existing caption.
            frmitesting.Text = frmitesting.Text & "  -  [" & trysRemaining & " Trys Remaining]"
            frmitesting.Registered = False
            Application.Run(frmitesting)
            frmitesting = Nothing
        End If
    End Function
    ''' <summary>
    ''' Writes the same value to all five registry copies and to the file store, keeping the six in
    ''' step so the next startCheck comparison passes.
    ''' </summary>
    Private Function subtractReg(ByVal newValue As Integer)
        Dim oREG As clsREG = New clsREG
        Dim oKey As clsKeys = New clsKeys
        Dim oE64 As Encryption64 = New Encryption64
        oREG.setOtherEncryptedValue(oE64.Decrypt("Ch0XV1gPp8LS6KWmYKB1EQ==", oKey.Key082), newValue.ToString(), oE64.Decrypt(oREG.P1, oKey.Key088), oKey.Key077)
        oREG.setOtherEncryptedValue(oE64.Decrypt("3yyEfhK74ZqA5PwG3dZsnQ==", oKey.Key136), newValue.ToString(), oE64.Decrypt(oREG.P2, oKey.Key054), oKey.Key009)
        oREG.setOtherEncryptedValue(oE64.Decrypt("Ltkom4IsLuTspME5NFdeww==", oKey.Key171), newValue.ToString(), oE64.Decrypt(oREG.P3, oKey.Key017), oKey.Key068)
        oREG.setOtherEncryptedValue(oE64.Decrypt("SbKO+/s5Ebs=", oKey.Key015), newValue.ToString(), oE64.Decrypt(oREG.P4, oKey.Key011), oKey.Key184)
        oREG.setOtherEncryptedValue(oE64.Decrypt("P4vqujNnM9PKNejPyBm//Q==", oKey.Key011), newValue.ToString(), oE64.Decrypt(oREG.P5, oKey.Key182), oKey.Key100)
        Dim oFile As clsFile = New clsFile
        oFile.subtractFile(newValue.ToString())
        oFile = Nothing
        oREG = Nothing
        oKey = Nothing
        oE64 = Nothing
    End Function
    Private Function setupOldInstall()
        Dim oREG As clsREG = New clsREG
        Dim oE64 As Encryption64 = New Encryption64
        Dim oKey As clsKeys = New clsKeys
        ' Keys are created before setGarbage and the counter writes that use them.
        oREG.createKeys()
        setGarbage()
        setRegEntrys()
        oREG.setOtherEncryptedValue(oE64.Decrypt("Ch0XV1gPp8LS6KWmYKB1EQ==", oKey.Key082), "0", oE64.Decrypt(oREG.P1, oKey.Key088), oKey.Key077)
        oREG.setOtherEncryptedValue(oE64.Decrypt("3yyEfhK74ZqA5PwG3dZsnQ==", oKey.Key136), "0", oE64.Decrypt(oREG.P2, oKey.Key054), oKey.Key009)
        oREG.setOtherEncryptedValue(oE64.Decrypt("Ltkom4IsLuTspME5NFdeww==", oKey.Key171), "0", oE64.Decrypt(oREG.P3, oKey.Key017), oKey.Key068)
        oREG.setOtherEncryptedValue(oE64.Decrypt("SbKO+/s5Ebs=", oKey.Key015), "0", oE64.Decrypt(oREG.P4, oKey.Key011), oKey.Key184)
        oREG.setOtherEncryptedValue(oE64.Decrypt("P4vqujNnM9PKNejPyBm//Q==", oKey.Key011), "0", oE64.Decrypt(oREG.P5, oKey.Key182), oKey.Key100)
        Dim oFile As clsFile = New clsFile
        ' The file store gets 0 as well, matching the five registry copies just written.
        oFile.subtractFile(0)
        oFile = Nothing
        ' With zero tries, this always opens the registration form.
        startUnregistered(0)
    End Function
    Private Function setupNewInstall()
        Dim oREG As clsREG = New clsREG
        Dim oE64 As Encryption64 = New Encryption64
        Dim oKey As clsKeys = New clsKeys
        oREG.createKeys()
        setGarbage()
        setRegEntrys()
        oREG.setOtherEncryptedValue(oE64.Decrypt("Ch0XV1gPp8LS6KWmYKB1EQ==", oKey.Key082), "10", oE64.Decrypt(oREG.P1, oKey.Key088), oKey.Key077)
        oREG.setOtherEncryptedValue(oE64.Decrypt("3yyEfhK74ZqA5PwG3dZsnQ==", oKey.Key136), "10", oE64.Decrypt(oREG.P2, oKey.Key054), oKey.Key009)
        oREG.setOtherEncryptedValue(oE64.Decrypt("Ltkom4IsLuTspME5NFdeww==", oKey.Key171), "10", oE64.Decrypt(oREG.P3, oKey.Key017), oKey.Key068)
        oREG.setOtherEncryptedValue(oE64.Decrypt("SbKO+/s5Ebs=", oKey.Key015), "10", oE64.Decrypt(oREG.P4, oKey.Key011), oKey.Key184)
        oREG.setOtherEncryptedValue(oE64.Decrypt("P4vqujNnM9PKNejPyBm//Q==", oKey.Key011), "10", oE64.Decrypt(oREG.P5, oKey.Key182), oKey.Key100)
        Dim oFile As clsFile = New clsFile
        ' Same sequence as setupOldInstall, but with 10 tries written to every store.
        oFile.subtractFile(10)
        oFile = Nothing
        startUnregistered(10)
    End Function
    ''' <summary>
    ''' Writes 200 encrypted values under random keys from clsKeys2, each a random number from 0 to
    ''' 99, since the upper bound of Next is exclusive.
    ''' </summary>
    Private Function setGarbage()
        Dim oREG As clsREG = New clsREG
        Dim oE64 As Encryption64 = New Encryption64
        Dim oKey As clsKeys = New clsKeys
        Dim oKey2 As clsKeys2 = New clsKeys2
        Dim oRND As Random = New Random
        ' Names are zero-padded to three digits: i = 7 gives "007", i = 42 gives "042", and i =
        ' 200 gives "200".
        For i As Integer = 1 To 200
            Select Case Len(i.ToString)
                Case 1
                    oREG.setEncryptValue("00" & i, oRND.Next(0, 100), oKey2.getRandomKey)
                Case 2
                    oREG.setEncryptValue("0" & i, oRND.Next(0, 100), oKey2.getRandomKey)
                Case 3
                    ' Three-digit i needs no padding and is converted to its string implicitly.
                    oREG.setEncryptValue(i, oRND.Next(0, 100), oKey2.getRandomKey)
            End Select
        Next
    End Function
    ''' <summary>
    ''' Returns the counter when all five registry copies agree, otherwise -1. The file slots are
    ''' not consulted.
    ''' </summary>
    Private Function getRegTrys() As Integer
        On Error Resume Next
        Dim oREG As clsREG = New clsREG
        Dim oKey As clsKeys = New clsKeys
        Dim oE64 As Encryption64 = New Encryption64
        Dim aFind(4) As Integer
        aFind(0) = Convert.ToInt16(oREG.getOtherEncryptedValue(oE64.Decrypt("Ch0XV1gPp8LS6KWmYKB1EQ==", oKey.Key082), oE64.Decrypt(oREG.P1, oKey.Key088), oKey.Key077))
        aFind(1) = Convert.ToInt16(oREG.getOtherEncryptedValue(oE64.Decrypt("3yyEfhK74ZqA5PwG3dZsnQ==", oKey.Key136), oE64.Decrypt(oREG.P2, oKey.Key054), oKey.Key009))
        aFind(2) = Convert.ToInt16(oREG.getOtherEncryptedValue(oE64.Decrypt("Ltkom4IsLuTspME5NFdeww==", oKey.Key171), oE64.Decrypt(oREG.P3, oKey.Key017), oKey.Key068))
        aFind(3) = Convert.ToInt16(oREG.getOtherEncryptedValue(oE64.Decrypt("SbKO+/s5Ebs=", oKey.Key015), oE64.Decrypt(oREG.P4, oKey.Key011), oKey.Key184))
        aFind(4) = Convert.ToInt16(oREG.getOtherEncryptedValue(oE64.Decrypt("P4vqujNnM9PKNejPyBm//Q==", oKey.Key011), oE64.Decrypt(oREG.P5, oKey.Key182), oKey.Key100))
        oREG = Nothing
        oKey = Nothing
        oE64 = Nothing
        ' If every read failed, all elements are 0, they agree, and the result is 0 rather than
        ' -1.
        If aFind(0) = aFind(1) And _
           aFind(0) = aFind(2) And _
           aFind(0) = aFind(3) And _
           aFind(0) = aFind(4) Then
            Return aFind(0)
        End If
        Return -1
    End Function
    ''' <summary>
    ''' When flashIcon is on, swaps the tray icon to 201.ico, waits, and restores 200.ico. It then
    ''' always refreshes the tooltip with the three totals.
    ''' </summary>
    Public Function flashIconWindow()
        Dim iCounter As Integer
        If flashIcon = True Then
            ' This handler takes effect only once executed. With flashIcon off, an error while
            ' setting the tooltip below reaches the caller.
            On Error Resume Next
            fMain.nI.Icon = New System.Drawing.Icon(Application.StartupPath & "\Icons\201.ico")
            ' The wait is a count of 35000 DoEvents passes, not a timed delay, so its length
            ' depends on machine speed and message load.
            Do Until iCounter = 35000
                Application.DoEvents()
                iCounter = iCounter + 1
            Loop
            fMain.nI.Icon = New System.Drawing.Icon(Application.StartupPath & "\Icons\200.ico")
            iCounter = 0

        End If

        ' A tray tooltip holds at most 63 characters.
        fMain.nI.Text = tPop & " Popups" & vbCrLf & tEr & " Errors" & vbCrLf & tBan & " Banners Destroyed"
    End Function

End Module
