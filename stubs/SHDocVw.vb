' Stand-in for Internet Explorer's automation (SHDocVw and mshtml, COM libraries of a host program
' and renderer that this machine lacks), with only what the program calls. Each window loads its
' pages through the framework's WebClient and reads from them only what the program looks at:
' window.open calls and the size of <img> tags. Each line on the program's standard input is a
' person at the browser: "open URL", "go N URL", "quit N" (N is the window's HWND).
Imports System.Configuration
Imports System.Net
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Windows.Forms

Namespace SHDocVw

    ''' <summary>The open windows: one list for every instance.</summary>
    Public Class ShellWindows
        Implements IEnumerable

        Public Event WindowRegistered(ByVal lCookie As Integer)
        Friend Shared ReadOnly Windows As New List(Of InternetExplorer)
        Private Shared ReadOnly Instances As New List(Of ShellWindows)

        Shared Sub New()
            Dim ui As SynchronizationContext = SynchronizationContext.Current
            Dim reader As New Thread(Sub() readCommands(ui))
            reader.IsBackground = True
            reader.Start()
        End Sub

        Public Sub New()
            Instances.Add(Me)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Windows.ToArray().GetEnumerator()
        End Function

        ''' <summary>The window at index, in the order they registered: Count - 1 is the newest.</summary>
        Public Function Item(ByVal index As Object) As InternetExplorer
            Return Windows(CInt(index))
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Windows.Count
            End Get
        End Property

        Friend Shared Sub Register(ByVal window As InternetExplorer)
            Windows.Add(window)
            For Each list As ShellWindows In Instances.ToArray()
                list.raiseRegistered(window.HWND)
            Next
        End Sub

        Private Sub raiseRegistered(ByVal lCookie As Integer)
            RaiseEvent WindowRegistered(lCookie)
        End Sub

        Private Shared Sub readCommands(ByVal ui As SynchronizationContext)
            Dim line As String = Console.In.ReadLine()
            While line IsNot Nothing
                Dim command As String = line.Trim()
                If ui Is Nothing Then runCommand(command) Else ui.Post(Sub(state) runCommand(command), Nothing)
                line = Console.In.ReadLine()
            End While
        End Sub

        Private Shared Sub runCommand(ByVal line As String)
            Dim words() As String = line.Split(New Char() {" "c}, 3, StringSplitOptions.RemoveEmptyEntries)
            If words.Length = 2 AndAlso words(0) = "open" Then
                Dim window As New InternetExplorer
                window.Visible = True
                window.Navigate(words(1))
            ElseIf words.Length >= 2 AndAlso (words(0) = "go" Or words(0) = "quit") Then
                For Each window As InternetExplorer In Windows.ToArray()
                    If window.HWND.ToString() = words(1) Then
                        If words(0) = "quit" Then window.Quit() Else If words.Length = 3 Then window.Navigate(words(2))
                    End If
                Next
            End If
        End Sub
    End Class

    Public Class ShellWindowsClass
        Inherits ShellWindows
    End Class

    ''' <summary>
    ''' A browser window. Events reach the program on the thread that made the window, as Internet
    ''' Explorer's reach its UI thread.
    ''' </summary>
    Public Class InternetExplorer
        Public Event NewWindow2(ByRef ppDisp As Object, ByRef Cancel As Boolean)
        Public Event NavigateError(ByVal pDisp As Object, ByRef URL As Object, ByRef Frame As Object, ByRef StatusCode As Object, ByRef Cancel As Boolean)
        Public Event DocumentComplete(ByVal pDisp As Object, ByRef URL As Object)
        Public Event OnQuit()

        Private Shared lastHWND As Integer
        Public ReadOnly HWND As Integer
        Public LocationURL As String = ""
        Public Document As Object
        Public Visible As Boolean
        Public FullScreen As Boolean
        Public MenuBar As Boolean = True
        Public StatusBar As Boolean = True
        Public ToolBar As Boolean = True
        Private history As New Stack(Of String)
        Private loader As WebClient
        Private ui As New Control

        Public Sub New()
            ' The handle ties the window's events to the thread that made it.
            Dim handle As IntPtr = ui.Handle
            lastHWND += 1
            HWND = lastHWND
            ShellWindows.Register(Me)
        End Sub

        Public Sub Navigate(ByVal URL As String)
            load(URL, True)
        End Sub

        ''' <summary>The home page is the stand-in's setting SHDocVw.HomePage, blank by default.</summary>
        Public Sub GoHome()
            load(ConfigurationManager.AppSettings("SHDocVw.HomePage") & "", True)
        End Sub

        Public Sub GoBack()
            If history.Count > 0 Then load(history.Pop(), False)
        End Sub

        Public Sub Refresh2()
            load(LocationURL, False)
        End Sub

        ''' <summary>Ends a load: the window stays where it was.</summary>
        Public Sub [Stop]()
            If loader IsNot Nothing Then loader.CancelAsync()
            loader = Nothing
        End Sub

        Public Sub Quit()
            [Stop]()
            ShellWindows.Windows.Remove(Me)
            RaiseEvent OnQuit()
        End Sub

        Private Sub load(ByVal url As String, ByVal remember As Boolean)
            [Stop]()
            If url = "" Then
                ui.BeginInvoke(New Action(Sub() arrive(url, "", remember)))
                Exit Sub
            End If
            Dim client As New WebClient
            loader = client
            AddHandler client.DownloadStringCompleted, Sub(sender, e) ui.BeginInvoke(New Action(Sub() loaded(client, url, remember, e)))
            Try
                client.DownloadStringAsync(New Uri(url))
            Catch ex As UriFormatException
                ui.BeginInvoke(New Action(Sub() loaded(client, url, remember, Nothing)))
            End Try
        End Sub

        Private Sub loaded(ByVal client As WebClient, ByVal url As String, ByVal remember As Boolean, ByVal e As DownloadStringCompletedEventArgs)
            If client IsNot loader Then Exit Sub
            loader = Nothing
            If e IsNot Nothing AndAlso e.Error Is Nothing Then
                arrive(url, e.Result, remember)
                Exit Sub
            End If
            Dim status As Object = -1
            Dim response As HttpWebResponse = Nothing
            If e IsNot Nothing AndAlso TypeOf e.Error Is WebException Then response = TryCast(CType(e.Error, WebException).Response, HttpWebResponse)
            If response IsNot Nothing Then status = CInt(response.StatusCode)
            Dim cancel As Boolean = False
            RaiseEvent NavigateError(Me, url, "", status, cancel)
            If Not cancel Then arrive(url, "", remember)
        End Sub

        ''' <summary>
        ''' The page is loaded: each window.open call may open a new window, then the document
        ''' takes the page's images and DocumentComplete follows.
        ''' </summary>
        Private Sub arrive(ByVal url As String, ByVal html As String, ByVal remember As Boolean)
            If remember And LocationURL <> "" Then history.Push(LocationURL)
            LocationURL = url
            For Each opener As Match In Regex.Matches(html, "window\.open\s*\(\s*[""']([^""']*)[""']")
                Dim cancel As Boolean = False
                RaiseEvent NewWindow2(Nothing, cancel)
                If Not cancel Then
                    Dim popup As New InternetExplorer
                    popup.Visible = True
                    popup.Navigate(New Uri(New Uri(url), opener.Groups(1).Value).ToString())
                End If
            Next
            Document = New mshtml.HTMLDocument(html)
            RaiseEvent DocumentComplete(Me, url)
        End Sub
    End Class

    Public Class InternetExplorerClass
        Inherits InternetExplorer
    End Class
End Namespace

Namespace mshtml

    Public Class HTMLDocument
        Public ReadOnly images As New List(Of HTMLImg)

        Public Sub New(ByVal html As String)
            For Each tag As Match In Regex.Matches(html, "<img\b[^>]*>", RegexOptions.IgnoreCase)
                Dim image As New HTMLImg
                image.width = size(tag.Value, "width")
                image.height = size(tag.Value, "height")
                images.Add(image)
            Next
        End Sub

        Private Shared Function size(ByVal tag As String, ByVal name As String) As Integer
            Dim found As Match = Regex.Match(tag, "\b" & name & "\s*=\s*[""']?(\d+)", RegexOptions.IgnoreCase)
            If found.Success Then Return CInt(found.Groups(1).Value)
            Return 0
        End Function
    End Class

    Public Class HTMLImg
        Public height As Integer
        Public width As Integer
    End Class
End Namespace
