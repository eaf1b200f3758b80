Imports System.Reflection
Imports Microsoft.Win32
Imports Mono.Data.Sqlite

''' <summary>
''' Each test starts from a fresh registry store, no trial files and no databases, and starts the
''' program through Sub main. The README's test command gives the run its own registry store
''' (MONO_REGISTRY_PATH) and HOME.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Protected Shared ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Protected Shared ReadOnly RunKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"

    Public Sub New()
        Assert.False(String.IsNullOrEmpty(Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH")), "run the tests with the README's command: they clear the registry store")
        For Each name As String In Registry.LocalMachine.GetSubKeyNames()
            Registry.LocalMachine.DeleteSubKeyTree(name)
        Next
        Registry.LocalMachine.CreateSubKey(RunKey)
        For n As Integer = 1 To 4
            File.Delete(TrialFile(n))
        Next
        File.Delete(Path.Combine(Folder, "PopupDestroyer.db"))
        File.Delete(Path.Combine(Folder, "Server.db"))
        tPop = 0 : tEr = 0 : tBan = 0 : wCount = 0
        ieArray = Nothing
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        For Each window As SHDocVw.InternetExplorer In New SHDocVw.ShellWindows
            window.Quit()
        Next
        ' Each start's clsWin listens to the browser stand-in for good: the next test starts afresh.
        CType(GetType(SHDocVw.ShellWindows).GetField("Instances", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), IList).Clear()
        cWin = Nothing
        For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
            form.Dispose()
        Next
        fMain = Nothing
    End Sub

    Protected Shared Function TrialFile(ByVal n As Integer) As String
        Return CStr(CallPrivate(New clsFile, "filePath", n))
    End Function

    Protected Shared Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, args)
    End Function

    ''' <summary>
    ''' Starts the program through Sub main, behind its trial check (a fresh store: a first start with
    ''' 10 tries), runs the body in its message loop once the main window is up, then closes it.
    ''' </summary>
    Protected Shared Sub WithMain(ByVal body As Action(Of frmMain))
        Dim failure As Exception = Nothing
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim main As frmMain = Form(Of frmMain)()
                                   If main Is Nothing OrElse Not main.Visible Then Exit Sub
                                   timer.Stop()
                                   Try
                                       body(main)
                                   Catch ex As Exception
                                       failure = ex
                                   End Try
                                   main.Close()
                               End Sub
        timer.Start()
        modMain.main()
        timer.Dispose()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Protected Shared Sub SetOption(ByVal name As String, ByVal value As String)
        Call New clsREG().setOtherValue(name, value, optPath)
        fMain.LoadOptions()
    End Sub

    ''' <summary>Lets the forms and the browser stand-in work until the condition holds.</summary>
    Protected Shared Function Pump(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 10) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        While Not condition() And Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return condition()
    End Function

    Protected Shared Function Form(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).FirstOrDefault()
    End Function

    ''' <summary>Runs the action, answering each message box it shows; gives the messages.</summary>
    Protected Shared Function Answering(ByVal action As Action) As List(Of String)
        Dim messages As New List(Of String)
        Dim boxType As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.MessageBox+MessageBoxForm")
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType() Is boxType).ToList()
                                       messages.Add(CStr(boxType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                                       box.Close()
                                   Next
                               End Sub
        timer.Start()
        action()
        timer.Dispose()
        Return messages
    End Function

    ''' <summary>A page in the test folder; gives its path, which the browser stand-in loads.</summary>
    Protected Shared Function Page(ByVal name As String, ByVal html As String) As String
        Dim file As String = Path.Combine(Folder, "pages", name)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, html)
        Return file
    End Function

    Protected Shared Function OpenWindow(ByVal url As String) As SHDocVw.InternetExplorer
        Dim window As New SHDocVw.InternetExplorer
        window.Navigate(url)
        Assert.True(Pump(Function() window.LocationURL = url))
        Return window
    End Function

    Protected Shared Function Windows() As List(Of SHDocVw.InternetExplorer)
        Return New SHDocVw.ShellWindows().Cast(Of SHDocVw.InternetExplorer).ToList()
    End Function

    ''' <summary>The live list row of a window: ID, URL, Popups, Errors, Banners.</summary>
    Protected Shared Function Row(ByVal window As SHDocVw.InternetExplorer) As String()
        Dim id As String = Array.FindIndex(ieArray, Function(c) c IsNot Nothing AndAlso c.iE Is window).ToString()
        Dim item As ListViewItem = fMain.lstLive.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = id)
        Return item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray()
    End Function

    ''' <summary>Runs SQL with parameters @0, @1, ... on one of the databases; gives the rows.</summary>
    Protected Shared Function Sql(ByVal database As String, ByVal text As String, ByVal ParamArray values() As Object) As List(Of Object())
        Dim rows As New List(Of Object())
        ' The program's first connection makes the database from its .sql file.
        Dim create As New ADODB.Connection
        If database = "PopupDestroyer.db" Then create.Open("file") Else create.Open()
        create.Close()
        Using db As New SqliteConnection("Data Source=" & Path.Combine(Folder, database))
            db.Open()
            Using cmd As New SqliteCommand(text, db)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@" & i, values(i))
                Next
                Using reader As SqliteDataReader = cmd.ExecuteReader()
                    While reader.Read()
                        Dim values2(reader.FieldCount - 1) As Object
                        reader.GetValues(values2)
                        rows.Add(values2)
                    End While
                End Using
            End Using
        End Using
        Return rows
    End Function

    Protected Shared Function Texts(ByVal list As ListView, Optional ByVal column As Integer = 0) As String()
        Return list.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(column).Text).ToArray()
    End Function
End Class
