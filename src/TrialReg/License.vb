Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TrialReg
    
    ''' <summary>
    ''' SOAP client for the "LicenseSoap" binding in the "LicenseReg" namespace, exposing LicReg and
    ''' TrialRequest both as blocking calls and as event-based async calls that report through
    ''' LicRegCompleted and TrialRequestCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="LicenseSoap", [Namespace]:="LicenseReg")>  _
    Public Class License
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Callback delegate created on the first LicRegAsync call and reused for later ones, so
        ''' each async call routes its completion through OnLicRegOperationCompleted.
        ''' </summary>
        Private LicRegOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TrialRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Stays false only when the constructor switched default credentials on because the URL
        ''' was local; the Url setter relies on this to undo that choice without overriding a
        ''' caller's own setting.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Goes through the shadowed Url setter; the base URL is checked there first, and the
            ' check returns false for Nothing or an empty value, so credentials are not touched on
            ' this first assignment.
            Me.Url = Global.LicenseControl.Properties.Settings.Default.LicenseControl_TrialReg_License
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
                ' Credentials are switched off only when all three hold: the old URL was local,
                ' default credentials came from the constructor rather than the caller, and the
                ' new URL is not local.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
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
                ' Any explicit assignment, even False, marks the setting as the caller's, so later
                ' Url changes leave it alone.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event LicRegCompleted As LicRegCompletedEventHandler
        
        '''<remarks/>
        Public Event TrialRequestCompleted As TrialRequestCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("LicenseReg/LicReg", RequestNamespace:="LicenseReg", ResponseNamespace:="LicenseReg", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LicReg(ByVal T1 As String, ByVal T2 As String, ByVal T3 As String, ByVal T4 As String, ByVal T5 As String, ByVal T6 As String) As String
            ' The six strings are sent in order as wrapped literal SOAP parameters; element 0 of
            ' the returned array is the operation's string result.
            Dim results() As Object = Me.Invoke("LicReg", New Object() {T1, T2, T3, T4, T5, T6})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LicRegAsync(ByVal T1 As String, ByVal T2 As String, ByVal T3 As String, ByVal T4 As String, ByVal T5 As String, ByVal T6 As String)
            Me.LicRegAsync(T1, T2, T3, T4, T5, T6, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LicRegAsync(ByVal T1 As String, ByVal T2 As String, ByVal T3 As String, ByVal T4 As String, ByVal T5 As String, ByVal T6 As String, ByVal userState As Object)
            If (Me.LicRegOperationCompleted Is Nothing) Then
                Me.LicRegOperationCompleted = AddressOf Me.OnLicRegOperationCompleted
            End If
            ' Returns immediately; the callback runs when the call finishes, and userState tags
            ' the call so CancelAsync can target it.
            Me.InvokeAsync("LicReg", New Object() {T1, T2, T3, T4, T5, T6}, Me.LicRegOperationCompleted, userState)
        End Sub
        
        Private Sub OnLicRegOperationCompleted(ByVal arg As Object)
            ' LicRegCompletedEvent is the backing field VB creates for the event; with no handlers
            ' attached, the completion is dropped without reading its results.
            If (Not (Me.LicRegCompletedEvent) Is Nothing) Then
                ' The delegate is only registered with InvokeAsync, so the argument is expected to
                ' be InvokeCompletedEventArgs carrying results, error, cancellation flag and user
                ' state.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LicRegCompleted(Me, New LicRegCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("LicenseReg/TrialRequest", RequestNamespace:="LicenseReg", ResponseNamespace:="LicenseReg", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TrialRequest(ByVal T1 As String, ByVal T2 As String, ByVal T3 As String, ByVal T4 As String, ByVal T5 As String) As String
            ' Same pattern as LicReg, but with five string parameters.
            Dim results() As Object = Me.Invoke("TrialRequest", New Object() {T1, T2, T3, T4, T5})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub TrialRequestAsync(ByVal T1 As String, ByVal T2 As String, ByVal T3 As String, ByVal T4 As String, ByVal T5 As String)
            Me.TrialRequestAsync(T1, T2, T3, T4, T5, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub TrialRequestAsync(ByVal T1 As String, ByVal T2 As String, ByVal T3 As String, ByVal T4 As String, ByVal T5 As String, ByVal userState As Object)
            If (Me.TrialRequestOperationCompleted Is Nothing) Then
                Me.TrialRequestOperationCompleted = AddressOf Me.OnTrialRequestOperationCompleted
            End If
            ' Completion runs through OnTrialRequestOperationCompleted, which raises
            ' TrialRequestCompleted only if a handler is attached.
            Me.InvokeAsync("TrialRequest", New Object() {T1, T2, T3, T4, T5}, Me.TrialRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnTrialRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.TrialRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TrialRequestCompleted(Me, New TrialRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending async call started with the same userState object.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns true only for a URL whose host is localhost and whose port is 1024 or above; the
        ''' constructor and the Url setter use this to decide on default credentials.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed URL makes the Uri constructor throw UriFormatException, so
            ' callers must supply an absolute URL.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
