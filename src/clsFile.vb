Imports System.IO

''' <summary>
''' Keeps the trial counter in four files, one in each of four per-user folders, encrypted the way
''' clsREG keeps the registry counters. startCheck compares them with the registry slots.
''' </summary>
Public Class clsFile

    Private Function filePath(ByVal n As Integer) As String
        Dim folders() As Environment.SpecialFolder = {Environment.SpecialFolder.ApplicationData, Environment.SpecialFolder.LocalApplicationData, Environment.SpecialFolder.UserProfile, Environment.SpecialFolder.Templates}
        Return Path.Combine(Environment.GetFolderPath(folders(n - 1)), ".peltaro", "pd16_" & n & ".dat")
    End Function

    Private Function fileKey(ByVal n As Integer) As String
        Dim oKey As clsKeys = New clsKeys
        Dim keys() As String = {oKey.Key041, oKey.Key093, oKey.Key147, oKey.Key164}
        Return keys(n - 1)
    End Function

    ''' <summary>
    ''' The count file n holds, -1 when it does not exist, and 0 when its text does not decrypt to a
    ''' number.
    ''' </summary>
    Public Function fileTry(ByVal n As Integer) As Integer
        If File.Exists(filePath(n)) = False Then Return -1
        Dim oE64 As Encryption64 = New Encryption64
        Dim sValue As String = oE64.Decrypt(File.ReadAllText(filePath(n)), fileKey(n))
        If IsNumeric(sValue) Then Return CInt(sValue)
        Return 0
    End Function

    ''' <summary>
    ''' -2 when no file exists (a new install), the shared count when all four agree, and -1 when
    ''' they disagree or only some exist.
    ''' </summary>
    Public Function getFileTrys() As Integer
        Dim aFile(3) As Integer
        For i As Integer = 1 To 4
            aFile(i - 1) = fileTry(i)
        Next
        If aFile(0) = -1 And aFile(1) = -1 And aFile(2) = -1 And aFile(3) = -1 Then Return -2
        If aFile(0) = aFile(1) And aFile(0) = aFile(2) And aFile(0) = aFile(3) Then Return aFile(0)
        Return -1
    End Function

    ''' <summary>
    ''' Writes the same count into all four files.
    ''' </summary>
    Public Function subtractFile(ByVal value As String)
        Dim oE64 As Encryption64 = New Encryption64
        For i As Integer = 1 To 4
            Directory.CreateDirectory(Path.GetDirectoryName(filePath(i)))
            File.WriteAllText(filePath(i), oE64.Encrypt(value, fileKey(i)))
        Next
    End Function
End Class
