' Stand-in for the vendor's licence server (License.asmx), which cannot be had here. It answers
' the SOAP 1.1 operations of the "LicenseReg" namespace that the library's clients send, and like
' any licence-server stand-in it always refuses: LicReg answers "ILK" (invalid key), LicCheck
' "False" and TrialRequest "TP0" (evaluation period over). It accepts no key and makes none.
' Any other action gets a SOAP fault with HTTP 500.
Imports System.Net
Imports System.Security
Imports System.Text
Imports System.Threading

Public Module LicenseServer

    Private ReadOnly Refusals As New Dictionary(Of String, String) From {
        {"LicenseReg/LicReg", "ILK"}, {"LicenseReg/LicCheck", "False"}, {"LicenseReg/TrialRequest", "TP0"}}

    ' Usage: LicenseServer.exe [port], 8731 when none is given.
    Sub Main(ByVal args() As String)
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8731)
        Start(port)
        Console.WriteLine("Licence server stand-in on http://localhost:" & port & "/License.asmx")
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ' Listens on localhost at the given port and answers on a background thread.
    Public Sub Start(ByVal port As Integer)
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://localhost:" & port & "/")
        listener.Start()
        Dim worker As New Thread(Sub()
                                     While True
                                         Answer(listener.GetContext())
                                     End While
                                 End Sub)
        worker.IsBackground = True
        worker.Start()
    End Sub

    Private Sub Answer(ByVal context As HttpListenerContext)
        Dim action As String = If(context.Request.Headers("SOAPAction"), "").Trim(""""c)
        Dim body As String
        If Refusals.ContainsKey(action) Then
            Dim op As String = action.Substring(action.IndexOf("/"c) + 1)
            body = "<" & op & "Response xmlns=""LicenseReg""><" & op & "Result>" & Refusals(action) &
                   "</" & op & "Result></" & op & "Response>"
        Else
            context.Response.StatusCode = 500
            body = "<soap:Fault><faultcode>soap:Client</faultcode><faultstring>Unknown SOAP action " &
                   SecurityElement.Escape(action) & "</faultstring></soap:Fault>"
        End If
        Dim reply As Byte() = Encoding.UTF8.GetBytes(
            "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/"">" &
            "<soap:Body>" & body & "</soap:Body></soap:Envelope>")
        context.Response.ContentType = "text/xml; charset=utf-8"
        context.Response.ContentLength64 = reply.Length
        context.Response.OutputStream.Write(reply, 0, reply.Length)
        context.Response.Close()
    End Sub

End Module
