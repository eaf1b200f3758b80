Imports System
Imports Microsoft.Win32

''' <summary>
''' Reads and writes string values under HKEY_LOCAL_MACHINE, optionally passing them through
''' Encryption64 with a caller-supplied key. Every read leaves its result in the shared regValue
''' field.
''' </summary>
Public Class clsREG
    Public P1 As String = "ZFP3X/5U3yATnvnoC7BdRXiS+H2g5RTfo37AWT94JMMxPQ1O97NG+xlEE3EPV8HN"
    Public P2 As String = "c5v0gNxVDVV74bEB9+WFBnpQSAxObzj0uYgPevUxwa+FskHDc82DXopLCgm4eWEL"
    Public P3 As String = "uCwm9o7LcxZ4jhb4bhPqgh5INB3OzZpa"
    Public P4 As String = "koPc4XYfD9GmD3ChWIMJIXv2h3EdpKP8OuhaIJ34He0ZswEeiyM+LMEysheXAdqxEZaJup0v1dyM4mUla0HHaw=="
    Public P5 As String = "fqqWmmc+rBdftEIHzgbN3KHGlszc0mlKfxWskPvwabD/hyog0XOCBrYt6ZcBBZ68aiK8TUvDfaI="

    ''' <summary>
    ''' CreateSubKey opens a key that already exists without touching its values, so running this on
    ''' every start keeps saved settings. The extra paths are decrypted at run time, each with its
    ''' own key.
    ''' </summary>
    Public Function createKeys()
        Dim enc As New Encryption64
        Dim keys As New clsKeys

        Registry.LocalMachine.CreateSubKey(regPath)
        Registry.LocalMachine.CreateSubKey(optPath)

        Registry.LocalMachine.CreateSubKey(enc.Decrypt(P1, keys.Key088))
        Registry.LocalMachine.CreateSubKey(enc.Decrypt(P2, keys.Key054))
        Registry.LocalMachine.CreateSubKey(enc.Decrypt(P3, keys.Key017))
        Registry.LocalMachine.CreateSubKey(enc.Decrypt(P4, keys.Key011))
        Registry.LocalMachine.CreateSubKey(enc.Decrypt(P5, keys.Key182))

        keys = Nothing
        enc = Nothing
    End Function

    ''' <summary>
    ''' There is no error handling here, so regPath must already exist (see createKeys). Otherwise
    ''' OpenSubKey returns Nothing and SetValue raises.
    ''' </summary>
    Public Function setEncryptValue(ByVal rName As String, ByVal rValue As String, ByVal rKey As String)
        Dim rp
        Dim enc As New Encryption64
        rValue = enc.Encrypt(rValue, rKey)

        rp = Registry.LocalMachine.OpenSubKey(regPath, True)
        rp.SetValue(rName, rValue)
        rp.close()
        rp = Nothing
    End Function

    ''' <summary>
    ''' Works like setEncryptValue for any path under HKEY_LOCAL_MACHINE, and rPath must already
    ''' exist.
    ''' </summary>
    Public Function setOtherEncryptedValue(ByVal rName As String, ByVal rValue As String, ByVal rPath As String, ByVal rKey As String)
        Dim rp
        Dim enc As New Encryption64
        rValue = enc.Encrypt(rValue, rKey)

        rp = Registry.LocalMachine.OpenSubKey(rPath, True)
        rp.SetValue(rName, rValue)
        rp.close()
        rp = Nothing
    End Function

    Public Function setOtherValue(ByVal rName As String, ByVal rValue As String, ByVal rPath As String)
        Dim rp = Registry.LocalMachine.OpenSubKey(rPath, True)
        rp.SetValue(rName, rValue)
        rp.close()
        rp = Nothing
    End Function

    ''' <summary>
    ''' Errors are suppressed, so a missing key or value leaves the registry unchanged and raises
    ''' nothing.
    ''' </summary>
    Public Function deleteOtherValue(ByVal rName As String, ByVal rPath As String)
        On Error Resume Next
        Dim rp = Registry.LocalMachine.OpenSubKey(rPath, True)
        rp.DeleteValue(rName)
        rp.close()
        rp = Nothing
    End Function

    Public Function getOtherValue(rName As String, rPath As String)
        On Error Resume Next
        ' GetValue returns "" when the value is absent. If rPath itself is absent, OpenSubKey
        ' returns Nothing and the next line raises error 91.
        Dim rp = Registry.LocalMachine.OpenSubKey(rPath, False)
        regValue = rp.GetValue(rName, "")
        ' Creating the missing key lets later setOtherValue calls on rPath succeed.
        If Err.Number = 91 Then Registry.LocalMachine.CreateSubKey(rPath)
        rp.close()
        rp = Nothing
        Return regValue
    End Function

    Public Function getOtherEncryptedValue(rName As String, rPath As String, rKey As String)
        On Error Resume Next
        Dim rp
        Dim enc As New Encryption64

        regValue = Registry.LocalMachine.OpenSubKey(rPath, False).GetValue(rName, "")
        ' Under On Error Resume Next a failed Decrypt skips the assignment, so regValue keeps the
        ' raw stored text.
        regValue = enc.Decrypt(regValue, rKey)

        If Err.Number = 91 Then Registry.LocalMachine.CreateSubKey(rPath)
        rp.close()
        rp = Nothing
        Return regValue
    End Function

    Public Function getEncryptValue(rName As String, rKey As String)
        On Error Resume Next
        Dim rp
        Dim enc As New Encryption64
        regValue = Registry.LocalMachine.OpenSubKey(regPath, False).GetValue(rName, "")
        regValue = enc.Decrypt(regValue, rKey)
        If Err.Number = 91 Then
        End If
        rp.close()
        rp = Nothing
        Return regValue
    End Function

    Public Function setValue(ByVal rName As String, ByVal rValue As String)
        Dim rp = Registry.LocalMachine.OpenSubKey(regPath, True)
        rp.SetValue(rName, rValue)
        rp.close()
        rp = Nothing
    End Function

    Public Function getValue(rName As String)
        On Error Resume Next
        Dim rp = Registry.LocalMachine.OpenSubKey(regPath, False)
        regValue = rp.GetValue(rName, "")
        If Err.Number = 91 Then
        End If
        rp.close()
        rp = Nothing
        Return regValue
    End Function

    Public regValue
End Class
