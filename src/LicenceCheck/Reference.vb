Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LicenceCheck
    
    ''' <summary>
    ''' Generated SOAP client for the LicenseSoap binding. Each operation has a blocking call and an
    ''' event-based async pair that share the same SOAP action.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="LicenseSoap", [Namespace]:="LicenseReg")>  _
    Public Class License
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegates are created on the first async call and reused after that.
        ''' </summary>
        Private LicRegOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Built lazily in the same way as the LicReg delegate, so every LicCheckAsync call on this
        ''' instance after the first reuses one callback.
        ''' </summary>
        Private LicCheckOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Same role for TrialRequestAsync: it points at OnTrialRequestOperationCompleted and is
        ''' created only by the first asynchronous TrialRequest call.
        ''' </summary>
        Private TrialRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while the constructor itself turned on default credentials for a local-host
        ''' URL. Any caller assignment sets it true.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Assigning Me.Url here runs the shadowed Url setter below, so its credential check reads
        ''' whatever the base Url held before this assignment. After the constructor, the endpoint
        ''' always comes from the application settings value, not from a constructor argument.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' The endpoint URL is read from the application's generated settings, so changing the
            ' service address means changing that setting or assigning Url afterwards.
            Me.Url = Global.LicenseControl.Properties.Settings.Default.LicenseControl_LicenceCheck_License
            ' A local-host endpoint on port 1024 or above gets the current Windows credentials.
            ' Any other URL keeps the base default and counts as explicit, so the Url setter never
            ' changes credentials.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment goes through the shadowed UseDefaultCredentials setter, which
                ' sets the explicit flag to true as a side effect.
                Me.UseDefaultCredentials = true
                ' This must come after the assignment above, which has just set the flag to true;
                ' without this reset, a later move to a remote URL would keep the Windows
                ' credentials.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Treating a non-local URL as explicit means the Url setter's clearing branch can
                ' never fire for this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' The Shadows keyword hides the base property rather than overriding it, so code holding
        ''' this object as a SoapHttpClientProtocol sets the base Url directly and skips the
        ''' credential check.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writing through MyBase rather than Me leaves the explicit flag False, so the
                    ' constructor-set state still counts as not chosen by the caller.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows here too, so only assignments made through a License-typed reference mark the
        ''' choice as explicit.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Any assignment, even False, stops the Url setter from touching credentials
                ' again.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised only from the asynchronous path; the blocking LicReg call never fires it.
        ''' </summary>
        Public Event LicRegCompleted As LicRegCompletedEventHandler
        
        Public Event LicCheckCompleted As LicCheckCompletedEventHandler
        
        Public Event TrialRequestCompleted As TrialRequestCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("LicenseReg/LicReg", RequestNamespace:="LicenseReg", ResponseNamespace:="LicenseReg", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LicReg(ByVal T1 As String, ByVal T2 As String, ByVal T3 As String, ByVal T4 As String, ByVal T5 As String, ByVal T6 As String) As String
            ' The name passed to Invoke must equal this method's name, because the SOAP action and
            ' namespaces are read from its attribute. Arguments go in T1..T6 order, and results(0)
            ' is the wrapped return value.
            Dim results() As Object = Me.Invoke("LicReg", New Object() {T1, T2, T3, T4, T5, T6})
            ' The wrapped response carries a single return value. A fault from the service
            ' surfaces as an exception from Invoke before this cast runs.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub LicRegAsync(ByVal T1 As String, ByVal T2 As String, ByVal T3 As String, ByVal T4 As String, ByVal T5 As String, ByVal T6 As String)
            ' Passing Nothing as userState means the completed event reports UserState as Nothing.
            Me.LicRegAsync(T1, T2, T3, T4, T5, T6, Nothing)
        End Sub
        
        Public Overloads Sub LicRegAsync(ByVal T1 As String, ByVal T2 As String, ByVal T3 As String, ByVal T4 As String, ByVal T5 As String, ByVal T6 As String, ByVal userState As Object)
            ' The callback is created once per instance and shared by all later LicRegAsync calls.
            If (Me.LicRegOperationCompleted Is Nothing) Then
                Me.LicRegOperationCompleted = AddressOf Me.OnLicRegOperationCompleted
            End If
            ' userState tells concurrent calls apart and is the key that CancelAsync uses.
            Me.InvokeAsync("LicReg", New Object() {T1, T2, T3, T4, T5, T6}, Me.LicRegOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The base protocol calls this with an InvokeCompletedEventArgs once the asynchronous
        ''' request has finished, failed or been cancelled.
        ''' </summary>
        Private Sub OnLicRegOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the completion is dropped, including any error.
            If (Not (Me.LicRegCompletedEvent) Is Nothing) Then
                ' Results are passed on without checking Error. The Result property of the event
                ' args is what raises it.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' LicRegCompletedEvent, tested just above, is the implicit backing field that
                ' Visual Basic declares for the LicRegCompleted event.
                RaiseEvent LicRegCompleted(Me, New LicRegCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("LicenseReg/LicCheck", RequestNamespace:="LicenseReg", ResponseNamespace:="LicenseReg", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LicCheck(ByVal T1 As String) As String
            ' LicCheck sends a single argument, so results(0) is again the only element read.
            Dim results() As Object = Me.Invoke("LicCheck", New Object() {T1})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' The single-argument overload passes Nothing as the state, so callers who need to cancel
        ''' or correlate should use the overload below.
        ''' </summary>
        Public Overloads Sub LicCheckAsync(ByVal T1 As String)
            Me.LicCheckAsync(T1, Nothing)
        End Sub
        
        Public Overloads Sub LicCheckAsync(ByVal T1 As String, ByVal userState As Object)
            If (Me.LicCheckOperationCompleted Is Nothing) Then
                Me.LicCheckOperationCompleted = AddressOf Me.OnLicCheckOperationCompleted
            End If
            ' The operation name must match the LicCheck method so that its SOAP attribute is the
            ' one used.
            Me.InvokeAsync("LicCheck", New Object() {T1}, Me.LicCheckOperationCompleted, userState)
        End Sub
        
        Private Sub OnLicCheckOperationCompleted(ByVal arg As Object)
            ' Like the LicReg path, a completion with no handler attached is discarded silently.
            If (Not (Me.LicCheckCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LicCheckCompleted(Me, New LicCheckCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("LicenseReg/TrialRequest", RequestNamespace:="LicenseReg", ResponseNamespace:="LicenseReg", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TrialRequest(ByVal T1 As String, ByVal T2 As String, ByVal T3 As String, ByVal T4 As String, ByVal T5 As String) As String
            ' TrialRequest passes five arguments in T1..T5 order and returns the wrapped string
            ' result.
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
            ' The TrialRequest completion callback is wired the same way as the other two
            ' operations.
            Me.InvokeAsync("TrialRequest", New Object() {T1, T2, T3, T4, T5}, Me.TrialRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnTrialRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.TrialRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The error and the cancelled flag are forwarded unchanged; only reading Result
                ' turns them into exceptions.
                RaiseEvent TrialRequestCompleted(Me, New TrialRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This asks the base class to cancel the pending asynchronous call whose userState
        ''' matches; that call's completed event then reports Cancelled, and reading Result throws.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' True only for a localhost URL on port 1024 or higher. Both the constructor and the Url
        ''' setter use it to decide whether default credentials belong to the endpoint.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal checkUrl As String) As Boolean
            If ((checkUrl Is Nothing)  _
                        OrElse (checkUrl = String.Empty)) Then
                ' Nothing or an empty string counts as not local, so the setter's test reads False
                ' when the old or new URL is unset.
                Return false
            End If
            ' A relative or malformed URL string makes System.Uri throw here, so the Url setter
            ' and the constructor propagate that exception.
            Dim wsUri As System.Uri = New System.Uri(checkUrl)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Holds the outcome of one asynchronous LicReg call: the results array plus the error,
    ''' cancelled flag and state kept by the base class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class LicRegCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Stored exactly as received from InvokeCompletedEventArgs; only element 0 is ever read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly, namely OnLicRegOperationCompleted, creates these
        ''' arguments.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Throws the call's error, or InvalidOperationException if the call was cancelled, before
        ''' results(0) is read. Check Error and Cancelled first to avoid the throw.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                ' Throws if the base class holds an error or the call was cancelled, so the
                ' results array is never indexed after a failed call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for TrialRequestAsync, built by OnTrialRequestOperationCompleted with
    ''' the same four values.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class TrialRequestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' As in the LicReg arguments, a stored error or a cancellation is thrown here
                ' instead of reaching results(0).
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for LicCheckAsync; Result gives the single string the service returned.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class LicCheckCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' The element is cast to String, so a Nothing return from the service arrives here
                ' as Nothing.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub LicRegCompletedEventHandler(ByVal sender As Object, ByVal e As LicRegCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub LicCheckCompletedEventHandler(ByVal sender As Object, ByVal e As LicCheckCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub TrialRequestCompletedEventHandler(ByVal sender As Object, ByVal e As TrialRequestCompletedEventArgs)
End Namespace
