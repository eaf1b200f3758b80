''' <summary>
''' The program started as its users start it, driven from the keyboard with xdotool.
''' </summary>
Public Class ProcessTests
    Inherits ProgramTest

    ''' <summary>
    ''' Every launched process is kept here, so Dispose can kill those still running even after a
    ''' failed test.
    ''' </summary>
    Private ReadOnly started As New List(Of Process)

    Private Function Start() As Process
        Dim info As New ProcessStartInfo(Path.Combine(Folder, "PopupDestroyer16"), "PopupDestroyer16.exe")
        info.WorkingDirectory = Folder
        info.UseShellExecute = False
        info.RedirectStandardInput = True
        Dim program As Process = Process.Start(info)
        started.Add(program)
        Return program
    End Function

    ''' <summary>
    ''' Returns xdotool's trimmed output, such as matching window ids one per line. It reads all
    ''' output before WaitForExit so a full pipe cannot stall the tool.
    ''' </summary>
    Private Shared Function Xdotool(ByVal args As String) As String
        Dim info As New ProcessStartInfo("xdotool", args)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Using tool As Process = Process.Start(info)
            Dim output As String = tool.StandardOutput.ReadToEnd()
            tool.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    ''' <summary>Waits for a visible window whose name matches, and activates it.</summary>
    Private Shared Sub Activate(ByVal name As String)
        Dim found As String = ""
        ' The search is retried for up to 30 seconds, and found keeps the result of the last
        ' attempt.
        Assert.True(Pump(Function()
                             found = Xdotool("search --onlyvisible --name """ & name & """")
                             Return found <> ""
                         End Function, 30))
        ' Only the first matching id is activated, and --sync waits until it is active so the
        ' following keystrokes reach it.
        Xdotool("windowactivate --sync " & found.Split(CChar(vbLf))(0))
    End Sub

    Public Overrides Sub Dispose()
        For Each program As Process In started
            If Not program.HasExited Then program.Kill()
        Next
        MyBase.Dispose()
    End Sub

    <Fact>
    Public Sub ASecondStartSaysAnInstanceRunsAndEnds()
        Dim first As Process = Start()
        Activate("Trys Remaining")
        ' ^ and $ make the name match whole, and no window may carry this bare title, since the
        ' main window's title also holds the remaining tries.
        Assert.Equal("", Xdotool("search --name ""^PELTARO Popup Destroyer 1.6$"""))
        Dim second As Process = Start()
        ' The second start shows a window titled exactly PopupDestroyer16. Return dismisses it,
        ' after which only that second process must end.
        Activate("^PopupDestroyer16$")
        Xdotool("key Return")
        Assert.True(second.WaitForExit(10000))
        Assert.False(first.HasExited)
    End Sub

    <Fact>
    Public Sub F1HandsTheHelpFileToTheSystemsOpener()
        Dim bin As String = Path.Combine(Folder, "opener")
        Dim opened As String = Path.Combine(bin, "opened.txt")
        Directory.CreateDirectory(bin)
        File.Delete(opened)
        ' The script named xdg-open sits first on PATH and writes its first argument to
        ' opened.txt, showing what the program asked the system to open.
        File.WriteAllText(Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > '" & opened & "'" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(bin, "xdg-open")).WaitForExit()
        Dim searchPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", bin & ":" & searchPath)
        Start()
        ' PATH is restored right after Start, because the started process has already inherited
        ' the changed value.
        Environment.SetEnvironmentVariable("PATH", searchPath)
        Activate("Trys Remaining")
        Xdotool("key F1")
        Assert.True(Pump(Function() File.Exists(opened) AndAlso File.ReadAllText(opened) <> ""))
        ' Backslashes become slashes so the comparison holds whichever separator the program
        ' passed.
        Assert.Equal(Path.Combine(Folder, "Help", "Help.chm"), File.ReadAllText(opened).Trim().Replace("\", "/"))
    End Sub

    <Fact>
    Public Sub FileExitEndsTheProgram()
        Dim program As Process = Start()
        Activate("Trys Remaining")
        ' Alt+F opens the File menu, and Up then Return choose the item above the first one, which
        ' must end the program within ten seconds.
        Xdotool("key alt+f")
        Xdotool("key Up Return")
        Assert.True(program.WaitForExit(10000))
    End Sub
End Class
