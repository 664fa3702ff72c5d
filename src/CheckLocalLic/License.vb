' Wraps a SOAP web service, whose address comes from application settings, as a client class with
' three remote operations. Each operation takes only strings and returns one string, and can be
' called either blocking, through Invoke, or non-blocking, through InvokeAsync. An async call runs
' from the public Async overload into the base class, which later calls a cached
' SendOrPostCallback; that callback raises the matching typed event only when a handler is
' attached. The Url and UseDefaultCredentials properties share one flag, so credentials switched
' on automatically for a localhost address are switched off again when the address moves
' elsewhere, unless the caller chose them.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace CheckLocalLic

    ''' <summary>
    ''' The binding namespace matches the RequestNamespace, ResponseNamespace and SOAP action prefix
    ''' on every operation below, so all three must change together.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="LicenseSoap", [Namespace]:="LicenseReg")>  _
    Public Class License
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Completion callbacks, one per operation, are each created on the first async call of
        ''' that operation and reused for later calls.
        ''' </summary>
        Private LicRegOperationCompleted As System.Threading.SendOrPostCallback

        Private LicCheckOperationCompleted As System.Threading.SendOrPostCallback

        Private TrialRequestOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' True once the caller has chosen credentials, or when the starting address is not local;
        ''' false only while credentials were switched on automatically for a local address.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        Public Sub New()
            MyBase.New
            ' Assigning through Me rather than MyBase runs the shadowed Url setter below.
            Me.Url = Global.LicenseControl.Properties.Settings.Default.LicenseControl_CheckLocalLic_License
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' The old address is read before it is replaced. Credentials are dropped only when
                ' moving from a local address to a non-local one, and only if they were switched
                ' on automatically.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This sets the base property directly, so the flag stays false and a later
                    ' move back to a local address does not switch credentials on again.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property

        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any explicit assignment, even of the current value, stops the Url setter from
                ' changing credentials afterwards.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property

        Public Event LicRegCompleted As LicRegCompletedEventHandler

        Public Event LicCheckCompleted As LicCheckCompletedEventHandler

        Public Event TrialRequestCompleted As TrialRequestCompletedEventHandler

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("LicenseReg/LicReg", RequestNamespace:="LicenseReg", ResponseNamespace:="LicenseReg", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LicReg(ByVal T1 As String, ByVal T2 As String, ByVal T3 As String, ByVal T4 As String, ByVal T5 As String, ByVal T6 As String) As String
            ' Invoke returns the response parts in order. Element 0 is the single return value,
            ' and CType turns a Nothing element into a Nothing string.
            Dim results() As Object = Me.Invoke("LicReg", New Object() {T1, T2, T3, T4, T5, T6})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub LicRegAsync(ByVal T1 As String, ByVal T2 As String, ByVal T3 As String, ByVal T4 As String, ByVal T5 As String, ByVal T6 As String)
            Me.LicRegAsync(T1, T2, T3, T4, T5, T6, Nothing)
        End Sub

        Public Overloads Sub LicRegAsync(ByVal T1 As String, ByVal T2 As String, ByVal T3 As String, ByVal T4 As String, ByVal T5 As String, ByVal T6 As String, ByVal userState As Object)
            If (Me.LicRegOperationCompleted Is Nothing) Then
                Me.LicRegOperationCompleted = AddressOf Me.OnLicRegOperationCompleted
            End If
            ' The argument order in the array must match the parameter order of the remote
            ' operation. userState is passed through unchanged to the completed event and to
            ' CancelAsync.
            Me.InvokeAsync("LicReg", New Object() {T1, T2, T3, T4, T5, T6}, Me.LicRegOperationCompleted, userState)
        End Sub

        Private Sub OnLicRegOperationCompleted(ByVal arg As Object)
            ' LicRegCompletedEvent is the hidden delegate field that Visual Basic creates for the
            ' event. When it is Nothing, the result is dropped without being read.
            If (Not (Me.LicRegCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LicRegCompleted(Me, New LicRegCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("LicenseReg/LicCheck", RequestNamespace:="LicenseReg", ResponseNamespace:="LicenseReg", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LicCheck(ByVal T1 As String, ByVal T2 As String, ByVal T3 As String, ByVal T4 As String) As String
            Dim results() As Object = Me.Invoke("LicCheck", New Object() {T1, T2, T3, T4})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub LicCheckAsync(ByVal T1 As String, ByVal T2 As String, ByVal T3 As String, ByVal T4 As String)
            Me.LicCheckAsync(T1, T2, T3, T4, Nothing)
        End Sub

        Public Overloads Sub LicCheckAsync(ByVal T1 As String, ByVal T2 As String, ByVal T3 As String, ByVal T4 As String, ByVal userState As Object)
            If (Me.LicCheckOperationCompleted Is Nothing) Then
                Me.LicCheckOperationCompleted = AddressOf Me.OnLicCheckOperationCompleted
            End If
            Me.InvokeAsync("LicCheck", New Object() {T1, T2, T3, T4}, Me.LicCheckOperationCompleted, userState)
        End Sub

        Private Sub OnLicCheckOperationCompleted(ByVal arg As Object)
            ' This uses the same guard as the LicReg completion. Errors and cancellation arrive in
            ' the event arguments and are not thrown here.
            If (Not (Me.LicCheckCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LicCheckCompleted(Me, New LicCheckCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("LicenseReg/TrialRequest", RequestNamespace:="LicenseReg", ResponseNamespace:="LicenseReg", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TrialRequest(ByVal T1 As String, ByVal T2 As String, ByVal T3 As String, ByVal T4 As String, ByVal T5 As String) As String
            Dim results() As Object = Me.Invoke("TrialRequest", New Object() {T1, T2, T3, T4, T5})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub TrialRequestAsync(ByVal T1 As String, ByVal T2 As String, ByVal T3 As String, ByVal T4 As String, ByVal T5 As String)
            Me.TrialRequestAsync(T1, T2, T3, T4, T5, Nothing)
        End Sub

        Public Overloads Sub TrialRequestAsync(ByVal T1 As String, ByVal T2 As String, ByVal T3 As String, ByVal T4 As String, ByVal T5 As String, ByVal userState As Object)
            If (Me.TrialRequestOperationCompleted Is Nothing) Then
                Me.TrialRequestOperationCompleted = AddressOf Me.OnTrialRequestOperationCompleted
            End If
            Me.InvokeAsync("TrialRequest", New Object() {T1, T2, T3, T4, T5}, Me.TrialRequestOperationCompleted, userState)
        End Sub

        Private Sub OnTrialRequestOperationCompleted(ByVal arg As Object)
            ' This uses the same guard as the LicReg completion. Errors and cancellation arrive in
            ' the event arguments and are not thrown here.
            If (Not (Me.TrialRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TrialRequestCompleted(Me, New TrialRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' This shadows the base method with the same behaviour. It cancels the pending call
        ''' started with the matching userState.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub

        ''' <summary>
        ''' Nothing and empty strings count as not local, so an empty settings value leaves
        ''' credentials off.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal serviceUrl As String) As Boolean
            If ((serviceUrl Is Nothing)  _
                        OrElse (serviceUrl = String.Empty)) Then
                Return false
            End If
            ' The Uri constructor throws UriFormatException for a non-empty string that is not an
            ' absolute URI. That exception passes out of the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(serviceUrl)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class

End Namespace
