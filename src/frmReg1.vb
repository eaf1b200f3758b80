Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports SHDocVw
Public Class frmReg1
    Inherits System.Windows.Forms.Form
    '------------------Constants
    Private Const datDoubleKey As String = "YOUR_ENCRYPTION_KEY"
    '------------------

#Region "_DLL calls"
    ''' <summary>
    ''' GetVolumeInformationA reports the volume serial number through its fourth ByRef argument and
    ''' returns zero when the call fails.
    ''' </summary>
    Private Declare Function GetVolumeSerialNumber Lib "kernel32" Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Integer
#End Region
    ''' <summary>
    ''' Encrypts the volume serial number of the drive holding the application's parent folder with
    ''' datDoubleKey. The result is written into the hdNum/HdNum columns, and each call repeats the
    ''' lookup and the encryption.
    ''' </summary>
    Private Function hEncrypted() As String
        Dim myCDrive As String
        Dim myHDNum As String
        Dim objE As Encryption64
        ' Root of the parent folder gives the drive root; a startup path of C:\Apps\Prog yields
        ' "C:\".
        myCDrive = IO.Directory.GetParent(Application.StartupPath).Root.ToString
        objE = New Encryption64
        myHDNum = objE.Encrypt(VolumeSerialNumber(myCDrive), datDoubleKey)
        myCDrive = Nothing
        objE = Nothing
        Return myHDNum
    End Function
    Private Function VolumeSerialNumber(ByVal RootPath As String) As String
        Dim Tmp1 As Integer
        Dim Tmp2 As Integer
        Dim Tmp4 As Integer
        Dim Tmp5 As Integer
        Dim Result As String
        Dim retval As Integer
        Dim Tmp6 As Integer
        Dim Tmp7 As String = ""
        Dim VolumeNameBuffer As String = ""
        'This retrieves the volume serial number of the given drive root

        retval = GetVolumeSerialNumber(RootPath, VolumeNameBuffer, Tmp4, Tmp5, Tmp1, Tmp6, Tmp7, Tmp2)

        If retval <> 0 Then
            ' Hex$ gives no leading zeros and shows negative values as eight digits. A serial of
            ' &H1A2B3C4D becomes "1A2B-3C4D", but &H12345 gives "12345" and so becomes "1234-5".
            Result = Hex$(Tmp5)

            Dim strFrontHalf, strLastHalf As String
            strFrontHalf = Mid(Result, 1, 4)
            strLastHalf = Mid(Result, 5, 4)

            Result = strFrontHalf & "-" & strLastHalf
        Else
            ' A zero return means the drive could not be queried, so a fixed serial text is used
            ' instead.
            Result = "0000-0000"
        End If

        VolumeSerialNumber = Result

    End Function
    ''' <summary>
    ''' Fills the price label and link text from the first row of Updates through the shared
    ''' recordset rSR. Because of Resume Next, any failure just leaves those controls unchanged, and
    ''' the splash form is still disposed.
    ''' </summary>
    Private Sub frmReg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        openRemote("Select * From Updates")
        lblPrice.Text = rSR.Fields("RPrice").Value
        llNavigate.Text = rSR.Fields("RUrl").Value
        Call closeRemote()
        fSplash.Dispose()
    End Sub
    Private Sub cmdReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReg.Click
        On Error GoTo ErrorSection
        ' Or evaluates both sides, which is harmless here since both are plain string comparisons.
        If txtName.Text = "" Or txtSerial.Text = "" Then
            MsgBox("You must fill out both your Full Name and Serial Number", MsgBoxStyle.Information)
            Exit Sub
        End If
        'clean up the fields name
        txtName.Text = Replace(txtName.Text, "'", "")
        txtName.Text = Replace(txtName.Text, """", "")
        ' Quotes were stripped above so the name cannot end the SQL string literal early. Because
        ' the name itself changes, the stored FullName must match the stripped form.
        openRemote("Select * From Customers Where FullName='" & txtName.Text & "'")
        ' BOF and EOF both true means the query matched no customer.
        If rSR.BOF And rSR.EOF Then
            rSR.Close()
            ' The same recordset is reopened on cNR with a dynamic, pessimistically locked cursor
            ' so that AddNew and Update can write the failed attempt.
            rSR.Open("Select * From BadReg", cNR, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            With rSR
                .AddNew()
                .Fields("FullName").Value = txtName.Text
                .Fields("RegCode").Value = txtSerial.Text
                .Fields("hdNum").Value = hEncrypted()
                .Update()
            End With
            closeRemote()
            MsgBox("Registration Failed", MsgBoxStyle.Information)
        Else
            ' Only the first customer row with this name is checked, and the serial must match it
            ' exactly.
            If rSR.Fields("RegCode").Value = txtSerial.Text Then
                'Valid registration so record cust ID and add to client
                Dim myID As Integer
                Dim objProcess As Process
                ' The ID is read now because rSR is closed and reused for the Registration table
                ' right after.
                myID = rSR.Fields("ID").Value
                rSR.Fields("hdNum").Value = hEncrypted()
                rSR.Update()
                rSR.Close()
                rSR.Open("Select * From Registration", cNR, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                With rSR
                    .AddNew()
                    .Fields("RegCode").Value = txtSerial.Text
                    .Fields("CustID").Value = myID.ToString
                    .Fields("HdNum").Value = hEncrypted()
                    .Update()
                End With
                closeRemote()
                ' Local values are written only after both remote writes succeed. Any error before
                ' this point jumps to ErrorSection and leaves them unwritten.
                setEntrys()
                MsgBox("Registration Successful." & Chr(13) & Chr(10) & "You must restart the application for the settings to take effect.", MsgBoxStyle.Exclamation)
                objProcess = New Process
                ' Launches a fresh instance of the program; the following End then ends this
                ' process at once.
                Process.Start(Application.ExecutablePath)
                objProcess = Nothing
                End
            Else
                'Rong . . Oh Well
                rSR.Close()
                rSR.Open("Select * From BadReg")
                With rSR
                    .AddNew()
                    .Fields("FullName").Value = txtName.Text
                    .Fields("RegCode").Value = txtSerial.Text
                    .Fields("hdNum").Value = hEncrypted()
                    .Update()
                End With
                closeRemote()
                MsgBox("Registration Failed", MsgBoxStyle.Information)
            End If
        End If
        Exit Sub
' Any runtime error in the handler lands here, and the remote connection is closed before the
' message is shown.
ErrorSection:
        closeRemote()
        MsgBox("An error has occured when trying to connect to our server." & Chr(13) & Chr(10) & "If this problem persists please try back later", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Each of the five calls passes a decrypted name, the customer ID text, a decrypted value from
    ''' P1 to P5, and a key from clsKeys. iCustID is fixed at 99, so every call and subtractFile
    ''' receive "99".
    ''' </summary>
    Private Function setEntrys()
        Dim iCustID As Integer = 99
        Dim objClsReg As New clsREG
        Dim objClsKeys As New clsKeys
        Dim objE As New Encryption64
        objClsReg.setOtherEncryptedValue(objE.Decrypt("Ch0XV1gPp8LS6KWmYKB1EQ==", objClsKeys.Key082), iCustID.ToString, objE.Decrypt(objClsReg.P1, objClsKeys.Key088), objClsKeys.Key077)
        objClsReg.setOtherEncryptedValue(objE.Decrypt("3yyEfhK74ZqA5PwG3dZsnQ==", objClsKeys.Key136), iCustID.ToString, objE.Decrypt(objClsReg.P2, objClsKeys.Key054), objClsKeys.Key009)
        objClsReg.setOtherEncryptedValue(objE.Decrypt("Ltkom4IsLuTspME5NFdeww==", objClsKeys.Key171), iCustID.ToString, objE.Decrypt(objClsReg.P3, objClsKeys.Key017), objClsKeys.Key068)
        objClsReg.setOtherEncryptedValue(objE.Decrypt("SbKO+/s5Ebs=", objClsKeys.Key015), iCustID.ToString, objE.Decrypt(objClsReg.P4, objClsKeys.Key011), objClsKeys.Key184)
        objClsReg.setOtherEncryptedValue(objE.Decrypt("P4vqujNnM9PKNejPyBm//Q==", objClsKeys.Key011), iCustID.ToString, objE.Decrypt(objClsReg.P5, objClsKeys.Key182), objClsKeys.Key100)
        Dim objFile As New clsFile
        objFile.subtractFile(iCustID.ToString)
        objFile = Nothing
        objClsReg = Nothing
        objClsKeys = Nothing
        objE = Nothing
    End Function

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Closes the form without contacting the server.
        Me.Dispose()
    End Sub

    Private Sub llNavigate_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llNavigate.LinkClicked
        Dim objWEB As SHDocVw.InternetExplorer
        ' Opens a new Internet Explorer window through COM automation. It navigates to the URL
        ' that the load handler read from RUrl and then becomes visible.
        objWEB = New InternetExplorerClass
        objWEB.Navigate(llNavigate.Text)
        objWEB.Visible = True
        objWEB = Nothing
    End Sub
End Class
