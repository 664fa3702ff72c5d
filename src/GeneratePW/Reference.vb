' Calls a password-generating SOAP service through three remote operations, GetPW, GenPWDictionary
' and GenWord, each sending a count and option flags and getting one string back. Each operation
' has a blocking form that calls Invoke and casts the first reply element. It also has a pair of
' Async overloads that start InvokeAsync with a lazily created callback; when the call ends, that
' callback wraps the base class's InvokeCompletedEventArgs in a typed args class and raises the
' matching Completed event. The constructor and the shadowed Url and UseDefaultCredentials
' properties share the useDefaultCredentialsSetExplicitly flag. Through it, default credentials
' that were turned on automatically for a local endpoint are turned off again when the URL moves
' elsewhere, unless the caller chose them.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace GeneratePW
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="PasswordGenerator")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callbacks, one per operation, created on the first Async call and reused
        ''' afterwards instead of allocating a new delegate per call.
        ''' </summary>
        Private GetPWOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GenPWDictionaryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GenWordOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the credential setting is treated as chosen, either by a caller or by the
        ''' constructor for a non-local URL; while it is False, the Url setter may reset
        ''' UseDefaultCredentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The starting endpoint comes from StringDecoder.DecodedText08, and its value decides
            ' which credential branch runs below.
            Me.Url = StringDecoder.DecodedText08
            ' For a local endpoint, default credentials are turned on but marked as not explicit,
            ' so a later change of Url can undo them.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For any other endpoint, the base default credential setting is kept and marked
                ' explicit, so the Url setter never changes it.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three tests must hold: the old URL is local, the credential choice was
                ' automatic, and the new URL is not local. For example, after construction with a
                ' local URL on port 8080 (automatic True), setting a remote Url drops
                ' UseDefaultCredentials back to False. If the caller had assigned
                ' UseDefaultCredentials itself, that value stays.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                ' Assigned only after the test, because the test reads the old address from
                ' MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Any assignment, even of the current value, marks the choice explicit and stops
                ' the Url setter from changing it later.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event GetPWCompleted As GetPWCompletedEventHandler
        
        '''<remarks/>
        Public Event GenPWDictionaryCompleted As GenPWDictionaryCompletedEventHandler
        
        '''<remarks/>
        Public Event GenWordCompleted As GenWordCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PasswordGenerator/GetPW", RequestNamespace:="PasswordGenerator", ResponseNamespace:="PasswordGenerator", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPW(ByVal number As Integer, ByVal lowercaseletters As Boolean, ByVal capitalletters As Boolean, ByVal numeric As Boolean) As String
            ' The operation name comes from StringDecoder.DecodedText09. The array is sent in
            ' order, so it must match the parameter order of the service: the length first, then
            ' the three character-class flags. Failures surface here as exceptions from Invoke.
            Dim results() As Object = Me.Invoke(StringDecoder.DecodedText09, New Object() {number, lowercaseletters, capitalletters, numeric})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetPWAsync(ByVal number As Integer, ByVal lowercaseletters As Boolean, ByVal capitalletters As Boolean, ByVal numeric As Boolean)
            ' Overload without caller state; the reply still arrives through GetPWCompleted.
            Me.GetPWAsync(number, lowercaseletters, capitalletters, numeric, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPWAsync(ByVal number As Integer, ByVal lowercaseletters As Boolean, ByVal capitalletters As Boolean, ByVal numeric As Boolean, ByVal userState As Object)
            ' The callback is built once and cached in the field.
            If (Me.GetPWOperationCompleted Is Nothing) Then
                Me.GetPWOperationCompleted = AddressOf Me.OnGetPWOperationCompleted
            End If
            ' Returns at once; the base class later calls OnGetPWOperationCompleted through the
            ' synchronization context that is current when this call runs.
            Me.InvokeAsync(StringDecoder.DecodedText10, New Object() {number, lowercaseletters, capitalletters, numeric}, Me.GetPWOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the InvokeCompletedEventArgs built by the base class. With no handler attached,
        ''' the reply, including any error, is dropped without notice.
        ''' </summary>
        Private Sub OnGetPWOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPWCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState are passed on unchanged, so the handler gets back
                ' the same state object the caller supplied.
                RaiseEvent GetPWCompleted(Me, New GetPWCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PasswordGenerator/GenPWDictionary", RequestNamespace:="PasswordGenerator", ResponseNamespace:="PasswordGenerator", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GenPWDictionary(ByVal number As Integer, ByVal lowercaseletters As Boolean, ByVal capitalletters As Boolean, ByVal numeric As Boolean, ByVal AlphaNumeric As Boolean, ByVal NumWordList As Integer, ByVal WordList_UK As Boolean, ByVal WordList_Names As Boolean, ByVal WordList_PetNames As Boolean, ByVal WordList_Drinks As Boolean, ByVal Wordlist_Actors As Boolean, ByVal Wordlist_Kitchen As Boolean, ByVal WordlistFirstLetterIsCapital As Boolean, ByVal WordlistBefore As Boolean) As String
            ' Fourteen values are sent in declaration order: two Integer counts, number and
            ' NumWordList, and twelve flags. Swapping two Boolean entries would still compile but
            ' would send the wrong options.
            Dim results() As Object = Me.Invoke(StringDecoder.DecodedText11, New Object() {number, lowercaseletters, capitalletters, numeric, AlphaNumeric, NumWordList, WordList_UK, WordList_Names, WordList_PetNames, WordList_Drinks, Wordlist_Actors, Wordlist_Kitchen, WordlistFirstLetterIsCapital, WordlistBefore})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GenPWDictionaryAsync(ByVal number As Integer, ByVal lowercaseletters As Boolean, ByVal capitalletters As Boolean, ByVal numeric As Boolean, ByVal AlphaNumeric As Boolean, ByVal NumWordList As Integer, ByVal WordList_UK As Boolean, ByVal WordList_Names As Boolean, ByVal WordList_PetNames As Boolean, ByVal WordList_Drinks As Boolean, ByVal Wordlist_Actors As Boolean, ByVal Wordlist_Kitchen As Boolean, ByVal WordlistFirstLetterIsCapital As Boolean, ByVal WordlistBefore As Boolean)
            ' Overload without caller state; it forwards all fourteen options with Nothing as the
            ' state.
            Me.GenPWDictionaryAsync(number, lowercaseletters, capitalletters, numeric, AlphaNumeric, NumWordList, WordList_UK, WordList_Names, WordList_PetNames, WordList_Drinks, Wordlist_Actors, Wordlist_Kitchen, WordlistFirstLetterIsCapital, WordlistBefore, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GenPWDictionaryAsync(ByVal number As Integer, ByVal lowercaseletters As Boolean, ByVal capitalletters As Boolean, ByVal numeric As Boolean, ByVal AlphaNumeric As Boolean, ByVal NumWordList As Integer, ByVal WordList_UK As Boolean, ByVal WordList_Names As Boolean, ByVal WordList_PetNames As Boolean, ByVal WordList_Drinks As Boolean, ByVal Wordlist_Actors As Boolean, ByVal Wordlist_Kitchen As Boolean, ByVal WordlistFirstLetterIsCapital As Boolean, ByVal WordlistBefore As Boolean, ByVal userState As Object)
            ' Lazily creates the cached completion callback for this operation.
            If (Me.GenPWDictionaryOperationCompleted Is Nothing) Then
                Me.GenPWDictionaryOperationCompleted = AddressOf Me.OnGenPWDictionaryOperationCompleted
            End If
            ' Uses the same argument order as the blocking GenPWDictionary, with the operation
            ' name from DecodedText12.
            Me.InvokeAsync(StringDecoder.DecodedText12, New Object() {number, lowercaseletters, capitalletters, numeric, AlphaNumeric, NumWordList, WordList_UK, WordList_Names, WordList_PetNames, WordList_Drinks, Wordlist_Actors, Wordlist_Kitchen, WordlistFirstLetterIsCapital, WordlistBefore}, Me.GenPWDictionaryOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GenPWDictionaryCompleted only when a handler is attached; otherwise the outcome
        ''' is discarded.
        ''' </summary>
        Private Sub OnGenPWDictionaryOperationCompleted(ByVal arg As Object)
            If (Not (Me.GenPWDictionaryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GenPWDictionaryCompleted(Me, New GenPWDictionaryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PasswordGenerator/GenWord", RequestNamespace:="PasswordGenerator", ResponseNamespace:="PasswordGenerator", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GenWord(ByVal number As Integer, ByVal WordList_UK As Boolean, ByVal WordList_Names As Boolean, ByVal WordList_PetNames As Boolean, ByVal WordList_Drinks As Boolean, ByVal Wordlist_Actors As Boolean, ByVal Wordlist_Kitchen As Boolean, ByVal WordlistFirstLetterIsCapital As Boolean) As String
            ' Eight values are sent: the count, then six word-list flags and the capitalisation
            ' flag. There are no character-class options here, unlike GetPW.
            Dim results() As Object = Me.Invoke(StringDecoder.DecodedText13, New Object() {number, WordList_UK, WordList_Names, WordList_PetNames, WordList_Drinks, Wordlist_Actors, Wordlist_Kitchen, WordlistFirstLetterIsCapital})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GenWordAsync(ByVal number As Integer, ByVal WordList_UK As Boolean, ByVal WordList_Names As Boolean, ByVal WordList_PetNames As Boolean, ByVal WordList_Drinks As Boolean, ByVal Wordlist_Actors As Boolean, ByVal Wordlist_Kitchen As Boolean, ByVal WordlistFirstLetterIsCapital As Boolean)
            ' Overload without caller state; the reply arrives through GenWordCompleted.
            Me.GenWordAsync(number, WordList_UK, WordList_Names, WordList_PetNames, WordList_Drinks, Wordlist_Actors, Wordlist_Kitchen, WordlistFirstLetterIsCapital, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GenWordAsync(ByVal number As Integer, ByVal WordList_UK As Boolean, ByVal WordList_Names As Boolean, ByVal WordList_PetNames As Boolean, ByVal WordList_Drinks As Boolean, ByVal Wordlist_Actors As Boolean, ByVal Wordlist_Kitchen As Boolean, ByVal WordlistFirstLetterIsCapital As Boolean, ByVal userState As Object)
            ' Lazily creates the cached completion callback for this operation.
            If (Me.GenWordOperationCompleted Is Nothing) Then
                Me.GenWordOperationCompleted = AddressOf Me.OnGenWordOperationCompleted
            End If
            ' Starts the call without blocking, with the same eight-value order as GenWord and the
            ' operation name from DecodedText14.
            Me.InvokeAsync(StringDecoder.DecodedText14, New Object() {number, WordList_UK, WordList_Names, WordList_PetNames, WordList_Drinks, Wordlist_Actors, Wordlist_Kitchen, WordlistFirstLetterIsCapital}, Me.GenWordOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the base completion data to GenWordCompletedEventArgs for handlers; nothing is
        ''' raised if none are attached.
        ''' </summary>
        Private Sub OnGenWordOperationCompleted(ByVal arg As Object)
            If (Not (Me.GenWordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GenWordCompleted(Me, New GenWordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending Async call that was started with this same userState object.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Nothing or an empty string gives False. Otherwise the URL counts as local only when its
        ''' port is 1024 or higher and its host equals DecodedText15, ignoring case. For example,
        ''' that host on port 80 gives False, and on port 8080 gives True.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If (((url Is Nothing)  _
                        OrElse (url Is String.Empty)) = true) Then
                Return false
            End If
            ' A non-empty string that is not an absolute URI makes this constructor throw
            ' UriFormatException, which then propagates out of the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, StringDecoder.DecodedText15, System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            Else
                Return false
            End If
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetPWCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw reply of GetPW; only the first element, the generated string, is read.
        ''' </summary>
        Private results As Object()
        
        ''' <summary>
        ''' Only this assembly creates these args, from the completion data passed on by
        ''' OnGetPWOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws if the call failed or was cancelled, so check Error or Cancelled first
                ' when an exception is unwanted.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GenPWDictionaryCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw reply of GenPWDictionary; only the first element is read.
        ''' </summary>
        Private results As Object()
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Rethrows the stored failure or reports cancellation before the first element is
                ' cast.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GenWordCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw reply of GenWord; only the first element is read.
        ''' </summary>
        Private results As Object()
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Rethrows the stored failure or reports cancellation before the first element is
                ' cast.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetPWCompletedEventHandler(ByVal sender As Object, ByVal e As GetPWCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GenPWDictionaryCompletedEventHandler(ByVal sender As Object, ByVal e As GenPWDictionaryCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GenWordCompletedEventHandler(ByVal sender As Object, ByVal e As GenWordCompletedEventArgs)
    
End Namespace
