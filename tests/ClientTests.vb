Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Xunit

' The clients' jobs against the licence-server stand-in, which always refuses. vstest's host under
' Mono reads no .config of this assembly, so each client is pointed at the stand-in after it is made.
Public Class ClientTests

    ''' <summary>
    ''' Evaluated once when the class's shared fields are first set up, so a single LicenseServer
    ''' listener on a fresh port serves every test that reads Address.
    ''' </summary>
    Private Shared ReadOnly Address As String = StartStandIn()

    ''' <summary>
    ''' Binding port 0 makes the system choose an unused loopback port; the listener is stopped
    ''' straight away so the caller can bind that port or leave it empty.
    ''' </summary>
    Private Shared Function FreePort() As Integer
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
    End Function

    ''' <summary>
    ''' The server replies according to the SOAPAction header and does not read the path, so the
    ''' /License.asmx suffix only has to be a well-formed address.
    ''' </summary>
    Private Shared Function StartStandIn() As String
        Dim port As Integer = FreePort()
        Global.LicenseServer.LicenseServer.Start(port)
        Return "http://localhost:" & port & "/License.asmx"
    End Function

    <Fact>
    Public Sub UnlockKeyRegistrationIsRefused()
        Dim client As New LicenseControl.LicenceCheck.License
        client.Url = Address
        ' The server maps the LicenseReg/LicReg action to "ILK", whatever key or code is sent.
        Assert.Equal("ILK", client.LicReg("CODE", "ExampleApp", "1", New String("A"c, 36), "CPU;", "HOST"))
    End Sub

    <Fact>
    Public Sub EvaluationRequestIsRefused()
        Dim client As New LicenseControl.TrialReg.License
        client.Url = Address
        ' The LicenseReg/TrialRequest action gets "TP0".
        Assert.Equal("TP0", client.TrialRequest("ExampleApp", "1", "CPU;", "HOST", "0"))
    End Sub

    <Fact>
    Public Sub StoredKeyCheckIsRefused()
        Dim client As New LicenseControl.CheckLocalLic.License
        client.Url = Address
        ' The LicenseReg/LicCheck action gets "False".
        Assert.Equal("False", client.LicCheck("ExampleApp", "CPU;", "HOST", "KEY"))
    End Sub

    <Fact>
    Public Sub AsyncCallBringsTheReplyInItsCompletedEvent()
        Dim client As New LicenseControl.LicenceCheck.License
        client.Url = Address
        Dim reply As String = Nothing
        Dim done As New ManualResetEvent(False)
        ' The handler runs on another thread, so the reply is passed back through a captured
        ' variable and the event, with the test waiting at most 30 seconds.
        AddHandler client.LicCheckCompleted, Sub(sender, e)
                                                 reply = e.Result
                                                 done.Set()
                                             End Sub
        client.LicCheckAsync("KEY")
        Assert.True(done.WaitOne(30000))
        Assert.Equal("False", reply)
    End Sub

    <Fact>
    Public Sub AsyncCallToAnUnreachableServerRethrowsItsErrorFromResult()
        Dim client As New LicenseControl.TrialReg.License
        ' Nothing listens on a port that FreePort has just released, so the request fails with a
        ' WebException.
        client.Url = "http://localhost:" & FreePort() & "/License.asmx"
        Dim failure As Exception = Nothing
        Dim readError As Exception = Nothing
        Dim done As New ManualResetEvent(False)
        AddHandler client.TrialRequestCompleted, Sub(sender, e)
                                                     failure = e.Error
                                                     ' Reading Result after a failed call throws again,
                                                     ' with the original error as its InnerException.
                                                     readError = Record.Exception(Function() e.Result)
                                                     done.Set()
                                                 End Sub
        client.TrialRequestAsync("ExampleApp", "1", "CPU;", "HOST", "0")
        Assert.True(done.WaitOne(30000))
        Assert.IsType(Of WebException)(failure)
        Assert.Same(failure, readError.InnerException)
    End Sub

    <Fact>
    Public Sub UrlThatIsNotAnAbsoluteUriIsRejected()
        Dim client As New LicenseControl.CheckLocalLic.License
        ' Setting Url to a relative path throws UriFormatException.
        Assert.Throws(Of UriFormatException)(Sub() client.Url = "License.asmx")
    End Sub

End Class
