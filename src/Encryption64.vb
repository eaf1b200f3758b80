Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

Public  Class Encryption64

    ''' <summary>
    ''' Holds the DES key bytes; Encrypt, Encrypt2 and Decrypt each overwrite it before use, so its
    ''' value is whatever the most recent call set.
    ''' </summary>
    Private key() As Byte = {}
    ''' <summary>
    ''' The fixed eight-byte IV, one DES block, is shared by every call, so the same text and key
    ''' always give the same output.
    ''' </summary>
    Private IV() As Byte = {18, 52, 86, 120, 144, 171, 205, 239}

    Public Function Decrypt(ByVal stringToDecrypt As String, ByVal sEncryptionKey As String) As String
        Dim inputByteArray(stringToDecrypt.Length) As Byte
        Try
            ' Only the first 8 characters are used: "abcdefghij" becomes "abcdefgh", which is 8
            ' bytes. A key of another byte length makes DES throw, and the Catch below handles it.
            key = System.Text.Encoding.UTF8.GetBytes(Left(sEncryptionKey, 8))
            Dim des As New DESCryptoServiceProvider()
            ' The input must be Base64, as produced by Encrypt.
            inputByteArray = Convert.FromBase64String(stringToDecrypt)
            Dim ms As New MemoryStream()
            Dim cs As New CryptoStream(ms, des.CreateDecryptor(key, IV), CryptoStreamMode.Write)
            cs.Write(inputByteArray, 0, inputByteArray.Length)
            ' Processes the final block and removes the padding; without it the last bytes would
            ' be missing from ms.
            cs.FlushFinalBlock()
            Dim encoding As System.Text.Encoding = System.Text.Encoding.UTF8
            Return encoding.GetString(ms.ToArray())
        Catch e As Exception
            ' Any failure returns the exception message as if it were the plaintext.
            Return e.Message
        End Try
    End Function

    ''' <summary>
    ''' The second encryption runs over the Base64 text from the first; DecryptDouble undoes them in
    ''' reverse key order.
    ''' </summary>
    Public Function DoubleEncrypt(ByVal stringToEncrypt As String, ByVal SEncryptionKey As String, ByVal SEncryptionKey2 As String)
        Dim TmpString As String = Encrypt(stringToEncrypt, SEncryptionKey)
        TmpString = Encrypt(TmpString, SEncryptionKey2)
        Return TmpString
    End Function

    Public Function DecryptDouble(ByVal stringToEncrypt As String, ByVal SEncryptionKey As String, ByVal SEncryptionKey2 As String)
        Dim TmpString As String = Decrypt(stringToEncrypt, SEncryptionKey2)
        TmpString = Decrypt(TmpString, SEncryptionKey)
        Return TmpString
    End Function

    Public Function Encrypt(ByVal stringToEncrypt As String, ByVal SEncryptionKey As String) As String
        Try
            key = System.Text.Encoding.UTF8.GetBytes(Left(SEncryptionKey, 8))
            Dim des As New DESCryptoServiceProvider()
            Dim inputByteArray() As Byte = Encoding.UTF8.GetBytes(stringToEncrypt)
            Dim ms As New System.IO.MemoryStream()
            Dim cs As New CryptoStream(ms, des.CreateEncryptor(key, IV), CryptoStreamMode.Write)
            cs.Write(inputByteArray, 0, inputByteArray.Length)
            cs.FlushFinalBlock()
            Dim strTemp As String = Nothing
            Dim ErrorCount As Integer = 0
            ' Round-trip check: VB treats Nothing as equal to "", so an empty input skips the
            ' loop. Normally the first Decrypt matches, ErrorCount becomes 1 and the loop exits.
            ' If it never matches, the tenth pass returns "-FATALERROR-".
            While strTemp <> stringToEncrypt
                strTemp = Decrypt(Convert.ToBase64String(ms.ToArray()), SEncryptionKey)
                If strTemp <> stringToEncrypt Then
                    strTemp = Encrypt2(stringToEncrypt, SEncryptionKey)
                End If
                ErrorCount += 1
                If ErrorCount = 10 Then
                    Return "-FATALERROR-"
                End If
            End While
            ' The ciphertext returned is always the one built above; Encrypt2's result only feeds
            ' the loop check.
            Return Convert.ToBase64String(ms.ToArray())
        Catch e As Exception
            Return e.Message
        End Try
    End Function

    ''' <summary>
    ''' Encrypts and then decrypts, so it returns round-tripped text rather than ciphertext.
    ''' </summary>
    Private Function Encrypt2(ByVal stringToEncrypt As String, ByVal SEncryptionKey As String) As String
        Try
            key = System.Text.Encoding.UTF8.GetBytes(Left(SEncryptionKey, 8))
            Dim des As New DESCryptoServiceProvider()
            Dim inputByteArray() As Byte = Encoding.UTF8.GetBytes(stringToEncrypt)
            Dim ms As New System.IO.MemoryStream()
            Dim cs As New CryptoStream(ms, des.CreateEncryptor(key, IV), CryptoStreamMode.Write)
            cs.Write(inputByteArray, 0, inputByteArray.Length)
            cs.FlushFinalBlock()
            Dim ReturnThis As String = Decrypt(Convert.ToBase64String(ms.ToArray()), SEncryptionKey)
            Return ReturnThis
        Catch e As Exception
            Return e.Message
        End Try
    End Function

End Class
