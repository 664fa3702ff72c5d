' Checks this program's license at startup. RegStart builds a license file path from the
' application ID under the local application data folder. If that file exists, it reads the stored
' key. It then starts a 100 ms timer whose handler waits until ActivationForm.CPUThread holds a
' processor ID, and a worker thread fills that ID when it is not set yet. The handler then sends
' the ID, the machine name and the key to the CheckLocalLic.License service. If no file exists,
' the activation form is shown and its key is saved only when the form returns OK.
Imports System.Timers
Imports System.Threading
Imports System.Environment
Imports System.IO

Public Class Reg

    Private Shared licKey As String
    Public Shared strAppID As String
    ''' <summary>
    ''' Ticks every 100 ms until eventSoft sees a processor ID. The handler is attached only in
    ''' RegStart.
    ''' </summary>
    Private Shared myTimer As New Timers.Timer(100)
    '对外接口
    Public Shared Sub RegStart(ByVal AppID As String, ByVal AppBuild As Integer)
        strAppID = AppID.ToString

        ' *********** 文件定位 **********
        Dim strAppPath As String = GetFolderPath(SpecialFolder.LocalApplicationData) & "\LicCheck"
        Dim strAppFile As String = ActivationForm.Encrypt(AppID.ToString) & ".licx"
        ' eventSoft rebuilds this same name from strAppID, so both derivations must stay identical
        ' or the delete will miss the file.
        Dim strAppAonfigFile As String = ActivationForm.ToSafeBase64(strAppFile)

        If Not Directory.Exists(strAppPath) = True Then
            Directory.CreateDirectory(strAppPath)
        End If

        If File.Exists(strAppPath & "\" & strAppAonfigFile.ToString) Then
            licKey = File.ReadAllText(strAppPath & "\" & strAppAonfigFile)
            ' A value shorter than two characters counts as not yet read. This mirrors the
            ' greater-than-one test in eventSoft.
            If ActivationForm.CPUThread.Length < 2 Then
                Dim workerThread As New Thread(AddressOf start)
                workerThread.Start()
            End If
            '开始验证
            AddHandler myTimer.Elapsed, AddressOf eventSoft
            myTimer.Start()
        Else
            Dim frmReg As New ActivationForm(AppID, AppBuild)
            frmReg.StartPosition = FormStartPosition.CenterScreen
            frmReg.WindowState = FormWindowState.Maximized
            ' Any other dialog result saves nothing, so the next RegStart shows the form again.
            If frmReg.ShowDialog = DialogResult.OK Then
                File.WriteAllText(strAppPath & "\" & strAppAonfigFile, frmReg.strLicKey.ToString, System.Text.Encoding.UTF8)
            End If
        End If
    End Sub

    Private Shared Sub eventSoft(ByVal sender As Object, ByVal e As EventArgs)
        If ActivationForm.CPUThread.ToString.Length > 1 Then
            ' Stopping before the remote call means the check runs at most once per RegStart.
            myTimer.Stop()
            Dim webServer As New CheckLocalLic.License
            Dim soapResult As String
            soapResult = webServer.LicCheck(strAppID.ToString, ActivationForm.CPUThread.ToString, Environment.MachineName.ToString, licKey.ToString)
            ' Only the exact string "False" rejects the license. Any other reply leaves the timer
            ' stopped and the program running.
            If soapResult = "False" Then
                Dim strAppPath As String = GetFolderPath(SpecialFolder.LocalApplicationData) & "\LicCheck"
                Dim strAppFile As String = ActivationForm.Encrypt(strAppID.ToString) & ".licx"
                Dim strAppAonfigFile As String = ActivationForm.ToSafeBase64(strAppFile)
                ' Removing the key file makes the next start fall into the activation form branch.
                File.Delete(strAppPath & "\" & strAppAonfigFile.ToString)
                MessageBox.Show("软件运行错误！退出.........")
                Environment.Exit(-1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and writes the shared field that the timer handler polls.
    ''' </summary>
    Private Shared Sub start()
        ActivationForm.CPUThread = ActivationForm.GetProcessorId()
    End Sub
End Class
