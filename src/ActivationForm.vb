Imports System.Security.Cryptography
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Management

Friend Class ActivationForm

    ' Used to remove menu item for clossing the form
    Private Const MF_BYPOSITION As Integer = 1024
    <DllImport("User32")> _
    Private Shared Function RemoveMenu(ByVal hMenu As System.IntPtr, ByVal nPosition As Integer, ByVal wFlags As Integer) As Integer
    End Function
    <DllImport("User32")> _
    Private Shared Function GetSystemMenu(ByVal hWnd As System.IntPtr, ByVal bRevert As Boolean) As System.IntPtr
    End Function
    <DllImport("User32")> _
    Private Shared Function GetMenuItemCount(ByVal hWnd As System.IntPtr) As Integer
    End Function

    Private ScriptAppID As String
    Private ScriptAppBuild As Integer

    Private FormOnFocus As Boolean = True

    Private strRandom As String = ""

    ' Return the license key that has been passed for verification by the
    ' application after successful verification
    Friend strLicKey As String = String.Empty

    ' Provided appname and build# is further sent to license check server
    Public Sub New(ByVal AppID As String, ByVal AppBuild As Integer)
        '
        ' Required for Windows Form Designer support
        '
        InitializeComponent()

        'Get all the resources which has been passed along from main application
        ScriptAppID = AppID.ToString()
        ScriptAppBuild = AppBuild

        'Remove the close button on captionbar
        Dim hMenu As System.IntPtr = GetSystemMenu(Me.Handle, False)
        Dim itemCount As Integer = GetMenuItemCount(hMenu)
        RemoveMenu(hMenu, itemCount - 1, MF_BYPOSITION)

        lblPleaseWait.Visible = True
        panelKeyInput.Visible = False
        panelLicGroup.Visible = False

        timerUnlockProc.Interval = 10
        timerUnlockProc.Start()

    End Sub

    Private Sub ActivationForm_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim tempX As Integer = (Me.Width \ 2) - (lblPleaseWait.Width \ 2)
        Dim tempY As Integer = (Me.Height \ 2) - (lblPleaseWait.Height \ 2)

        lblPleaseWait.Location = New Point(tempX, tempY)
        lblPleaseWait.Visible = True
        Me.Refresh()
        Me.Cursor = Cursors.AppStarting
        Dim centerX As Integer = (Me.Width \ 2) - (panelLicGroup.Width \ 2)
        Dim centerY As Integer = (Me.Height \ 2) - (panelLicGroup.Height \ 2)
        panelLicGroup.Location = New Point(centerX, centerY)
        'Start the thread to generate the key before hand
        Me.MinimumSize = New Size(Me.Height, Me.Height)
        Dim keygen As System.Threading.Thread = New Threading.Thread(AddressOf Me.GetRandomKey)
        keygen.Start()
        Dim CPUThr As System.Threading.Thread = New Threading.Thread(AddressOf Me.GetCPUSerr)
        CPUThr.Start()
        lblPleaseWait.Visible = False
        panelLicGroup.Visible = True
        Me.Cursor = Cursors.Default
    End Sub

    'User should not be allowed to close the license window without any valid keys verified by server
    'Will only be able to close window after successful verification or trial locks has exceeded
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        If FormOnFocus Then
            e.Cancel = True
        End If
    End Sub

    'Shows the generated code once the background generator has finished
    Private Sub timerEnd(ByVal sender As Object, ByVal e As System.EventArgs)
        'Do we have randomly generated password, if so update the textbox to display
        If strRandom.Length <> 0 Then
            If randGenDone = False Then
                txtMachineCode.Text = strRandom.ToString()
                timerUnlockProc.Stop()
                randGenDone = True
            End If
        End If

    End Sub

    Private Sub GetCPUSerr()
        CPUThread = GetProcessorId()
    End Sub

    Private Sub GetRandomKey()
        Dim password As New LicenseControl.GeneratePW.Service
        'Random password generator
        strRandom = password.GenPWDictionary(14, True, True, True, True, 1, True, True, True, True, True, True, True, False)
    End Sub

    'Button proceed is clicked
    Private Sub btnProceed_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If radioTrial.Checked = True Then
            'Send user info to server to request for a trial date
            Me.Cursor = Cursors.WaitCursor

            Dim UserCompName As String = Environment.MachineName.ToString
            UserCompName = UserCompName.Replace("'", "")
            Dim user_cpuID As String = ""
            'Do we have anythread, i.e get cpu completed?
            If CPUThread <> "" Then
                user_cpuID = CPUThread
            Else
                user_cpuID = GetProcessorId()
            End If
            Dim TrailReg As LicenseControl.TrialReg.License = New LicenseControl.TrialReg.License
            Dim msg As String = TrailReg.TrialRequest(ScriptAppID.ToString(), ScriptAppBuild.ToString(), user_cpuID.ToString(), UserCompName.ToString(), "0")
            Me.Cursor = Cursors.Default
            'Base on the results returned, expire the application as necessary
            If msg.Substring(0, 3) = "LSR" Then
                MessageBox.Show("Unable to connect to remote license server. Unable to verify your evaluation license status. Please contact the program vendor for the latest software update.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
            ElseIf msg.Substring(0, 3) = "TP0" Then
                MessageBox.Show("You have exceeded the " + msg.Substring(msg.Length - 1, 1) + " evaluation period allowed for use of this software product. Please contact the program vendor for the latest software update.", "Limited Evaluation Expired Notification", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
                FormOnFocus = False
                timerUnlockProc.Stop()
                Me.Close()
            ElseIf msg.Substring(0, 3) = "it2" Then
                MessageBox.Show("You have exceeded the maximum (2) limited evaluation period allowed for use of this software product. Please contact the program vendor for the latest software update.", "Limited Evaluation Expired Notification", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
                FormOnFocus = False
                timerUnlockProc.Stop()
                Me.Close()
            ElseIf msg.Substring(0, 3) = "ite" Then
                MessageBox.Show("This version of software has expired, do you want to purchase a newer version now?", "Limited Evaluation Expired Notification", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
                Environment.Exit(-1)
            Else
                MessageBox.Show("Thank you for your order. Your license has been assigned. Please restart this software to begin using it.", "License Registration Completed", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Environment.Exit(-1)
            End If
        Else
            If btnProceed.Text = "Next" Then
                panelKeyInput.Visible = True
                btnProceed.Text = "Close"
                btnReturn.Text = "Back"
            Else
                'Check for valid key length/format
                If txtKey.Text.Length = 36 Then 'Valid, proceed to registering the key with the registration server
                    Me.Cursor = Cursors.WaitCursor
                    Dim UserCompName As String = Environment.MachineName.ToString
                    UserCompName = UserCompName.Replace("'", "")
                    Dim user_cpuID As String = ""
                    'Do we have anythread, i.e get cpu completed?
                    If CPUThread <> "" Then
                        user_cpuID = CPUThread
                    Else
                        user_cpuID = GetProcessorId()
                    End If
                    Dim RegLic As LicenseControl.LicenceCheck.License = New LicenseControl.LicenceCheck.License
                    'Parramenter 1 = Machine ID in txtbox 
                    'Parramenter 2 = APP ID
                    'Parramenter 3 = Current version number
                    'Parramenter 4 = User inputed key
                    Dim LicReply As String = RegLic.LicReg(txtMachineCode.Text.ToString(), ScriptAppID.ToString(), ScriptAppBuild.ToString(), txtKey.Text.ToString(), user_cpuID.ToString(), UserCompName.ToString())
                    'We got replies from the web server, now check what are we getting
                    If LicReply.ToString().Substring(0, 3) = "USD" Then
                        MessageBox.Show("Network error, cannot connect to the license server. Please try again.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    ElseIf LicReply.ToString().Substring(0, 3) = "LKD" OrElse LicReply.ToString().Substring(0, 3) = "LK2" Then
                        MessageBox.Show("The software has been unlocked. Please restart this software to begin using it.", "Notice", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Me.DialogResult = Windows.Forms.DialogResult.OK 'Good were done, return the dialog result as true
                        strLicKey = txtKey.Text.ToString() ' Return the legal license key to the main app for storage
                        FormOnFocus = False
                        timerUnlockProc.Stop()
                        Me.Close()
                    ElseIf LicReply.ToString().Substring(0, 3) = "ILK" Then
                        MessageBox.Show("Invalid key has been entered. Please check and try again.", "Invalid Licence Key", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
                    Else
                        txtKey.Text = LicReply.ToString().Substring(0, 3)
                    End If
                    Me.Cursor = Cursors.Default
                Else
                    MessageBox.Show("Invalid key has been entered. Please check and try again.", "Invalid Licence Key")
                End If
            End If
        End If
    End Sub

    Private Shared ReadOnly satn As String = StringDecoder.DecodedText80
    Private Shared ReadOnly cpID As String = StringDecoder.DecodedText81

    Friend Shared Function GetProcessorId() As String

        Dim cpuID As String = String.Empty
        Dim cpuIDs As String = String.Empty
        Dim mc As ManagementClass = New ManagementClass(satn)
        Dim moc As ManagementObjectCollection = mc.GetInstances()
        For Each mo As ManagementObject In moc
            If cpuID = String.Empty Then
                cpuID = mo.Properties(cpID).Value.ToString() + ";"
            End If
            cpuIDs = cpuIDs + cpuID

        Next

        Return cpuIDs
    End Function

    Private Sub btnReturn_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If btnReturn.Text = "Cancel" Then
            If MessageBox.Show("This software has not been activated. Do you wish to quit?", "Notice", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Environment.Exit(-1)
            End If
        Else
            panelKeyInput.Visible = False
            btnReturn.Text = "Cancel"
            btnProceed.Text = "Next"
        End If
    End Sub

    'Replace the special characters of a base64 string and back
    Friend Shared Function ToSafeBase64(ByVal replaceme As String) As String
        replaceme = replaceme.Replace("\"c, "Æ"c)
        replaceme = replaceme.Replace("="c, "Å"c)
        replaceme = replaceme.Replace("+"c, "Ø"c)
        replaceme = replaceme.Replace("/"c, "½"c)
        Return replaceme
    End Function

    Friend Shared Function FromSafeBase64(ByVal replaceme As String) As String
        replaceme = replaceme.Replace("Æ"c, "\"c)
        replaceme = replaceme.Replace("Å"c, "="c)
        replaceme = replaceme.Replace("Ø"c, "+"c)
        replaceme = replaceme.Replace("½"c, "/"c)
        Return replaceme
    End Function

    Private Shared randGenDone As Boolean = False
    Friend Shared CPUThread As String = ""

    Private Const pps As String = "PASSPHRASE_PLACEHOLDER"
    Private Const slt As String = "SALT_PLACEHOLDER"
    Private Const cpss As String = "IV_PLACEHOLDER16"
    Private Shared ReadOnly hshalgo As String = StringDecoder.DecodedText89
    Private Shared ReadOnly hshal As String = StringDecoder.DecodedText93

    Friend Shared Function Decrypt(ByVal Crypt As String) As String
        Dim Decrypted As String = Decrypt(Crypt, pps, slt, hshalgo, 1024, cpss, 256)
        Return Decrypted
    End Function

    Friend Shared Function Encrypt(ByVal Crypt As String) As String
        Dim Encrypted As String = Encrypt(Crypt, pps, slt, hshal, 1024, cpss, 256)
        Return Encrypted
    End Function

    Private Shared Function Encrypt(ByVal PlainText As String, ByVal PassPhrase As String, _
      ByVal SaltValue As String, ByVal HashAlgorithm As String, _
      ByVal PasswordIterations As Integer, ByVal InitVector As String, _
      ByVal KeySize As Integer _
    ) As String

        ' Convert strings defining encryption key characteristics into byte
        ' arrays. Let us assume that strings only contain ASCII codes.
        ' If strings include Unicode characters, use Unicode, UTF7, or UTF8
        ' encoding.

        Dim InitVectorBytes As Byte()
        Dim SaltValueBytes As Byte()
        Dim PlainTextBytes As Byte()
        Dim KeyBytes As Byte()
        Dim password As PasswordDeriveBytes

        'Convert our inital vector and salt to asci
        InitVectorBytes = Encoding.ASCII.GetBytes(InitVector)
        SaltValueBytes = Encoding.ASCII.GetBytes(SaltValue)

        'Convert our text to be converted to UTF8 bytes
        PlainTextBytes = Encoding.UTF8.GetBytes(PlainText)

        'First, we must create a password, from which the key will be 
        'derived. This password will be generated from the specified 
        'passphrase and salt value. The password will be created using
        'the specified hash algorithm. Password creation can be done in
        'several iterations.
        password = New PasswordDeriveBytes(PassPhrase, SaltValueBytes, HashAlgorithm, PasswordIterations)

        ' Use the password to generate pseudo-random bytes for the encryption
        ' key. Specify the size of the key in bytes (instead of bits).
        KeyBytes = password.GetBytes(KeySize \ 8)

        ' Create uninitialized Rijndael encryption object.
        Dim symmetricKey As _
                                RijndaelManaged = _
                           New RijndaelManaged()

        ' It is reasonable to set Cipher Mode to CBC (Cipher Block Chaining),
        ' which is also default setting for this property.
        symmetricKey.Mode = CipherMode.CBC

        ' Generate encryptor from the existing key bytes and initialization 
        ' vector. Key size will be defined based on the number of the key 
        ' bytes.

        Dim encryptor As _
                                ICryptoTransform = _
                             symmetricKey.CreateEncryptor(KeyBytes, InitVectorBytes)

        ' Define memory stream which will be used to hold encrypted data.
        Dim MemoryStream As MemoryStream = New MemoryStream()

        ' Define cryptographic stream which is used for encryption.

        Dim CryptoStream As CryptoStream = New CryptoStream(MemoryStream, _
                                                            encryptor, _
                                                 CryptoStreamMode.Write)

        ' Start encrypting.
        CryptoStream.Write(PlainTextBytes, 0, PlainTextBytes.Length)

        ' Finish encrypting.
        CryptoStream.FlushFinalBlock()

        ' Convert our encrypted data from a memory stream into a byte array.
        Dim CipherTextBytes As Byte() = MemoryStream.ToArray()

        ' Close both streams.
        MemoryStream.Close()
        CryptoStream.Close()

        ' Convert encrypted data into a base64-encoded string.
        Dim CipherText As String = _
                   Convert.ToBase64String(CipherTextBytes)

        ' Return encrypted string.
        Return CipherText

    End Function

    Private Shared Function Decrypt(ByVal CipherText As String, ByVal PassPhrase As String, _
  ByVal SaltValue As String, ByVal HashAlgorithm As String, _
  ByVal PasswordIterations As Integer, ByVal InitVector As String, _
  ByVal KeySize As Integer _
) As String

        'convert strings defining encryption key characteristics into byte
        'arrays
        Dim InitVectorBytes As Byte()
        Dim SaltValueBytes As Byte()
        Dim CipherTextBytes As Byte()
        Dim KeyBytes As Byte()
        Dim password As PasswordDeriveBytes

        InitVectorBytes = Encoding.ASCII.GetBytes(InitVector)
        SaltValueBytes = Encoding.ASCII.GetBytes(SaltValue)

        ' Convert our ciphertext into a byte array.
        CipherTextBytes = Convert.FromBase64String(CipherText)

        'First, we must create a password, from which the key will be 
        'derived. This password will be generated from the specified 
        'passphrase and salt value. The password will be created using
        'the specified hash algorithm.

        password = New PasswordDeriveBytes(PassPhrase, _
                                 SaltValueBytes, _
                                 HashAlgorithm, _
PasswordIterations)

        'Use the password to generate pseudo-random bytes for the encryption
        'key. Specify the size of the key in bytes (instead of bits).
        KeyBytes = password.GetBytes(KeySize \ 8)

        ' Create uninitialized Rijndael encryption object.
        Dim symmetricKey As _
                                RijndaelManaged = _
      New RijndaelManaged

        'It is reasonable to set Cipher Mode to CBC (Cipher Block Chaining),
        ' which is also default setting for this property.
        symmetricKey.Mode = CipherMode.CBC

        ' Generate decryptor from the existing key bytes and initialization 
        ' vector. Key size will be defined based on the number of the key 
        ' bytes.

        Dim decryptor As _
                                ICryptoTransform = _
           symmetricKey.CreateDecryptor(KeyBytes, InitVectorBytes)

        'Define memory stream which holds the encrypted data.
        Dim MemoryStream As MemoryStream = _
   New MemoryStream(CipherTextBytes)

        ' Define cryptographic stream which is used for decryption.
        Dim CryptoStream As CryptoStream = _
                        New CryptoStream(MemoryStream, _
                                     decryptor, _
                         CryptoStreamMode.Read)

        ' Since at this point we don't know what the size of decrypted data
        ' will be, allocate the buffer long enough to hold ciphertext;
        ' plaintext is never longer than ciphertext.
        Dim PlainTextBytes As Byte() = New Byte(CipherTextBytes.Length - 1) {}

        ' Start decrypting.
        Dim DecryptedCount As Integer = CryptoStream.Read(PlainTextBytes, 0, _
                                                          PlainTextBytes.Length)

        ' Close both streams.
        MemoryStream.Close()
        CryptoStream.Close()

        ' Convert decrypted data into a string. 
        ' Let us assume that the original plaintext string was UTF8-encoded.
        Dim PlainText As String = Encoding.UTF8.GetString(PlainTextBytes, 0, DecryptedCount)

        ' Return decrypted string.
        Return PlainText

    End Function
End Class
