''' <summary>
''' Checks the trial counter by running Sub main again and again against a fresh store and by
''' calling clsFile directly. StartProgram closes whichever of the main or registration windows
''' becomes visible first and reports its type and title, so successive calls show the tries going
''' down. The second test writes and deletes the four counter files to see which count each case
''' yields.
''' </summary>
Public Class TrialTests
    Inherits ProgramTest

    ''' <summary>Runs Sub main and closes the window it opens; gives its type and title.</summary>
    Private Shared Function StartProgram() As String
        Dim seen As String = Nothing
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   ' Or evaluates both type tests, and the Visible check keeps the
                                   ' timer waiting until a window is actually shown.
                                   Dim window As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) (TypeOf f Is frmMain Or TypeOf f Is frmReg1) AndAlso f.Visible)
                                   If window Is Nothing Then Exit Sub
                                   seen = window.GetType().Name & ": " & window.Text
                                   timer.Stop()
                                   window.Close()
                               End Sub
        timer.Start()
        modMain.main()
        timer.Dispose()
        Return seen
    End Function

    <Fact>
    Public Sub EachStartTakesATryAndAChangedCounterEndsTheTrial()
        Assert.Equal("frmMain: PELTARO Popup Destroyer 1.6  -  [10 Trys Remaining]", StartProgram())
        Assert.True(fSplash.IsDisposed)
        Assert.Equal("frmMain: PELTARO Popup Destroyer 1.6  -  [9 Trys Remaining]", StartProgram())
        ' Rewriting one of the four counter files makes them disagree. The next start opens
        ' registration, and afterwards the count reads 0, so later starts open it as well.
        File.WriteAllText(TrialFile(3), "changed")
        Assert.Equal("frmReg1: Register PELTARO Popup Destoyer 1.6", StartProgram())
        Assert.Equal(0, New clsFile().getFileTrys())
        Assert.Equal("frmReg1: Register PELTARO Popup Destoyer 1.6", StartProgram())
    End Sub

    <Fact>
    Public Sub CounterFilesTellANewInstallAShareCountAndADisagreement()
        Dim files As New clsFile
        ' With no counter files at all, the total is -2 and reading a single file gives -1.
        Assert.Equal({-2, -1}, {files.getFileTrys(), files.fileTry(1)})
        files.subtractFile("7")
        ' subtractFile writes the given count to all four files. The files sit in four different
        ' folders, none of them under the test folder.
        Assert.Equal({7, 7, 7, 7, 7}, {files.getFileTrys(), files.fileTry(1), files.fileTry(2), files.fileTry(3), files.fileTry(4)})
        Assert.Equal(4, Enumerable.Range(1, 4).Select(Function(n) Path.GetDirectoryName(TrialFile(n))).Distinct().Count())
        Assert.DoesNotContain(Enumerable.Range(1, 4), Function(n) TrialFile(n).StartsWith(Folder))
        File.Delete(TrialFile(4))
        ' With one file deleted, the total becomes -1, the same as that missing file's own read.
        Assert.Equal({-1, -1}, {files.getFileTrys(), files.fileTry(4)})
        For n As Integer = 1 To 4
            File.WriteAllText(TrialFile(n), "not a count")
        Next
        ' When every file holds text that is not a count, both the total and a single read give 0.
        Assert.Equal({0, 0}, {files.getFileTrys(), files.fileTry(2)})
    End Sub
End Class
