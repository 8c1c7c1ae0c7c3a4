' Wraps a SOAP web service in a client class. Each synchronous method posts its request through
' Invoke and unpacks the returned object array; each Async overload posts through InvokeAsync and
' reports back by raising a matching Completed event. Each Completed event carries an
' AsyncCompletedEventArgs subclass that keeps the raw results array and casts slot 0 (and, for the
' cached-credentials call, slot 1) only when read. The endpoint address comes from application
' settings. The shadowed Url and UseDefaultCredentials properties share one flag, so default
' credentials switched on for a localhost endpoint are switched off again when the address moves
' elsewhere, unless the caller chose them. MSCHAP2Result is the type the XML serializer fills from
' one operation's response.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.scorpionsoft.lab
    
    ''' <summary>
    ''' The binding name and namespace, together with each method's SoapDocumentMethod attribute,
    ''' decide the SOAP action and element namespaces written on the wire, so they must match the
    ''' service description exactly.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Object()))>  _
    <System.Web.Services.WebServiceBindingAttribute(Name:="TokenValidatorSoap", [Namespace]:="http://www.scorpionsoft.com/authanvil/")>  _
    Public Class TokenValidator
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Callback handed to InvokeAsync for AuthenticateWithCachedCredentials. It stays Nothing
        ''' until the first async call creates it, and every later call reuses it; the next three
        ''' fields follow the same pattern for their own operations.
        ''' </summary>
        Private AuthenticateWithCachedCredentialsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AuthenticateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private VersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AuthenticateMSCHAP2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller has assigned UseDefaultCredentials, or when the constructor found a
        ''' non-local endpoint. While it is False, the Url setter may turn default credentials off
        ''' on its own.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowed setter below, so its credential check
            ' already applies to the settings value.
            Me.Url = Global.MireVia.My.MySettings.Default.MireVia_com_scorpionsoft_lab_TokenValidator
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Going through the shadowed property sets useDefaultCredentialsSetExplicitly to
                ' True as a side effect. The next line must therefore come after it, to mark the
                ' choice as automatic rather than the caller's.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local endpoint counts as already decided, so later Url changes never touch
                ' the credentials the base class holds.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are dropped only when all three conditions hold: the current
                ' address is local, the setting was made automatically, and the new address is not
                ' local. For example, moving from a localhost address on port 8080 to a remote
                ' host clears the setting, while moving between two localhost addresses on high
                ' ports keeps it.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes MyBase directly so the explicit flag stays False; going through
                    ' Me.UseDefaultCredentials would mark the change as the caller's.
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
                ' Any assignment by the caller, even of the current value, pins the choice, so the
                ' Url setter leaves it alone from then on.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event AuthenticateWithCachedCredentialsCompleted As AuthenticateWithCachedCredentialsCompletedEventHandler
        
        '''<remarks/>
        Public Event AuthenticateCompleted As AuthenticateCompletedEventHandler
        
        '''<remarks/>
        Public Event VersionCompleted As VersionCompletedEventHandler
        
        '''<remarks/>
        Public Event AuthenticateMSCHAP2Completed As AuthenticateMSCHAP2CompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.scorpionsoft.com/authanvil/AuthenticateWithCachedCredentials", RequestNamespace:="http://www.scorpionsoft.com/authanvil/", ResponseNamespace:="http://www.scorpionsoft.com/authanvil/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AuthenticateWithCachedCredentials(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal userName As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal passcode As String, ByVal siteID As Integer, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal hashSalt As String, ByVal offLineLogListItems() As Object, ByRef otpList() As Object) As Boolean
            ' Invoke looks up the SOAP settings by the method name it is given, so the string must
            ' match this method's name, and the array order must match the parameter order. The
            ' reply array holds the return value at index 0 followed by the ByRef values, so the
            ' updated otpList comes back at index 1.
            Dim results() As Object = Me.Invoke("AuthenticateWithCachedCredentials", New Object() {userName, passcode, siteID, hashSalt, offLineLogListItems, otpList})
            ' Because otpList is ByRef, the caller's variable is replaced with the array the
            ' service sent back.
            otpList = CType(results(1),Object())
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AuthenticateWithCachedCredentialsAsync(ByVal userName As String, ByVal passcode As String, ByVal siteID As Integer, ByVal hashSalt As String, ByVal offLineLogListItems() As Object, ByVal otpList() As Object)
            ' Passes Nothing as userState, so the completed event gets no token to tell this call
            ' apart from other pending ones.
            Me.AuthenticateWithCachedCredentialsAsync(userName, passcode, siteID, hashSalt, offLineLogListItems, otpList, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AuthenticateWithCachedCredentialsAsync(ByVal userName As String, ByVal passcode As String, ByVal siteID As Integer, ByVal hashSalt As String, ByVal offLineLogListItems() As Object, ByVal otpList() As Object, ByVal userState As Object)
            ' The callback delegate is built on first use and cached in the field, so repeated
            ' calls share one delegate. Unlike the synchronous call, otpList is passed ByVal here;
            ' the service's updated list is read from the otpList property of the event args.
            If (Me.AuthenticateWithCachedCredentialsOperationCompleted Is Nothing) Then
                Me.AuthenticateWithCachedCredentialsOperationCompleted = AddressOf Me.OnAuthenticateWithCachedCredentialsOperationCompleted
            End If
            ' InvokeAsync returns at once; the reply, an error or a cancellation arrives later
            ' through the cached callback together with the given userState.
            Me.InvokeAsync("AuthenticateWithCachedCredentials", New Object() {userName, passcode, siteID, hashSalt, offLineLogListItems, otpList}, Me.AuthenticateWithCachedCredentialsOperationCompleted, userState)
        End Sub
        
        Private Sub OnAuthenticateWithCachedCredentialsOperationCompleted(ByVal arg As Object)
            ' AuthenticateWithCachedCredentialsCompletedEvent is the hidden field behind the
            ' event, so this check skips building event args when no handler is attached.
            If (Not (Me.AuthenticateWithCachedCredentialsCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands this callback an InvokeCompletedEventArgs. Its Results are
                ' passed on unread, so an error or cancellation surfaces only when a handler reads
                ' Result.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AuthenticateWithCachedCredentialsCompleted(Me, New AuthenticateWithCachedCredentialsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.scorpionsoft.com/authanvil/Authenticate", RequestNamespace:="http://www.scorpionsoft.com/authanvil/", ResponseNamespace:="http://www.scorpionsoft.com/authanvil/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Authenticate(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal Username As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal Passcode As String, ByVal Tokentype As Integer, ByVal SiteID As Integer) As Boolean
            ' With no ByRef parameters, the reply array carries only the Boolean result at index
            ' 0.
            Dim results() As Object = Me.Invoke("Authenticate", New Object() {Username, Passcode, Tokentype, SiteID})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AuthenticateAsync(ByVal Username As String, ByVal Passcode As String, ByVal Tokentype As Integer, ByVal SiteID As Integer)
            ' Forwards with a Nothing userState, like the other short async overloads.
            Me.AuthenticateAsync(Username, Passcode, Tokentype, SiteID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AuthenticateAsync(ByVal Username As String, ByVal Passcode As String, ByVal Tokentype As Integer, ByVal SiteID As Integer, ByVal userState As Object)
            ' Same create-once delegate caching as the cached-credentials call.
            If (Me.AuthenticateOperationCompleted Is Nothing) Then
                Me.AuthenticateOperationCompleted = AddressOf Me.OnAuthenticateOperationCompleted
            End If
            Me.InvokeAsync("Authenticate", New Object() {Username, Passcode, Tokentype, SiteID}, Me.AuthenticateOperationCompleted, userState)
        End Sub
        
        Private Sub OnAuthenticateOperationCompleted(ByVal arg As Object)
            ' Skipped when no handler is attached to AuthenticateCompleted.
            If (Not (Me.AuthenticateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AuthenticateCompleted(Me, New AuthenticateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.scorpionsoft.com/authanvil/Version", RequestNamespace:="http://www.scorpionsoft.com/authanvil/", ResponseNamespace:="http://www.scorpionsoft.com/authanvil/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Version() As String
            ' New Object(-1) {} declares an array whose upper bound is -1, which means zero
            ' elements, because Version takes no parameters; the String reply is at index 0.
            Dim results() As Object = Me.Invoke("Version", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub VersionAsync()
            Me.VersionAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub VersionAsync(ByVal userState As Object)
            ' Same create-once delegate caching; the request again sends the empty parameter
            ' array.
            If (Me.VersionOperationCompleted Is Nothing) Then
                Me.VersionOperationCompleted = AddressOf Me.OnVersionOperationCompleted
            End If
            Me.InvokeAsync("Version", New Object(-1) {}, Me.VersionOperationCompleted, userState)
        End Sub
        
        Private Sub OnVersionOperationCompleted(ByVal arg As Object)
            If (Not (Me.VersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' VersionCompletedEventArgs casts index 0 to String only when its Result is read.
                RaiseEvent VersionCompleted(Me, New VersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.scorpionsoft.com/authanvil/AuthenticateMSCHAP2", RequestNamespace:="http://www.scorpionsoft.com/authanvil/", ResponseNamespace:="http://www.scorpionsoft.com/authanvil/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AuthenticateMSCHAP2(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal Username As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal PeerChallenge As String, ByVal ChapChallenge As String, ByVal ChapResponse As String, ByVal Tokentype As Integer, ByVal SiteID As Integer) As MSCHAP2Result
            ' Username and PeerChallenge are marked nullable above, so a Nothing value in either
            ' is sent as an explicit nil element. ChapChallenge and ChapResponse carry no such
            ' attribute, so the serializer leaves out an element whose value is Nothing.
            Dim results() As Object = Me.Invoke("AuthenticateMSCHAP2", New Object() {Username, PeerChallenge, ChapChallenge, ChapResponse, Tokentype, SiteID})
            ' The XML serializer builds an MSCHAP2Result from the response element, so index 0
            ' already holds that object.
            Return CType(results(0),MSCHAP2Result)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AuthenticateMSCHAP2Async(ByVal Username As String, ByVal PeerChallenge As String, ByVal ChapChallenge As String, ByVal ChapResponse As String, ByVal Tokentype As Integer, ByVal SiteID As Integer)
            Me.AuthenticateMSCHAP2Async(Username, PeerChallenge, ChapChallenge, ChapResponse, Tokentype, SiteID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AuthenticateMSCHAP2Async(ByVal Username As String, ByVal PeerChallenge As String, ByVal ChapChallenge As String, ByVal ChapResponse As String, ByVal Tokentype As Integer, ByVal SiteID As Integer, ByVal userState As Object)
            ' Same create-once delegate caching as the other operations.
            If (Me.AuthenticateMSCHAP2OperationCompleted Is Nothing) Then
                Me.AuthenticateMSCHAP2OperationCompleted = AddressOf Me.OnAuthenticateMSCHAP2OperationCompleted
            End If
            Me.InvokeAsync("AuthenticateMSCHAP2", New Object() {Username, PeerChallenge, ChapChallenge, ChapResponse, Tokentype, SiteID}, Me.AuthenticateMSCHAP2OperationCompleted, userState)
        End Sub
        
        Private Sub OnAuthenticateMSCHAP2OperationCompleted(ByVal arg As Object)
            If (Not (Me.AuthenticateMSCHAP2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The MSCHAP2Result stays inside the results array until a handler reads Result.
                RaiseEvent AuthenticateMSCHAP2Completed(Me, New AuthenticateMSCHAP2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Passes straight to the base class, which cancels the pending call registered with
            ' this userState object.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether an address points at a service on this machine. Nothing, or the
        ''' String.Empty instance, gives False without parsing; any other string is parsed as a Uri,
        ''' which throws for a relative or malformed address.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Both tests must pass: the host is localhost in any letter case, and the port is 1024
            ' or higher. A localhost address on port 8080 gives True; one with no port uses 80 for
            ' http and gives False, as does a remote host on any port.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34234"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.scorpionsoft.com/authanvil/")>  _
    Public Class MSCHAP2Result
        
        ''' <summary>
        ''' Backing fields the XML serializer fills through the public properties; Result mirrors
        ''' the response's Boolean element.
        ''' </summary>
        Private resultField As Boolean
        
        ''' <summary>
        ''' The three byte arrays travel as base64 text in the XML and are decoded into arrays on
        ''' deserialization.
        ''' </summary>
        Private authenticatorField() As Byte
        
        Private mPPESendKeyField() As Byte
        
        Private mPPEReceiveKeyField() As Byte
        
        '''<remarks/>
        Public Property Result() As Boolean
            Get
                Return Me.resultField
            End Get
            Set
                Me.resultField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property Authenticator() As Byte()
            Get
                ' Returns the stored array reference itself, so changes a caller makes to the
                ' array show in this object.
                Return Me.authenticatorField
            End Get
            Set
                Me.authenticatorField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property MPPESendKey() As Byte()
            Get
                Return Me.mPPESendKeyField
            End Get
            Set
                Me.mPPESendKeyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property MPPEReceiveKey() As Byte()
            Get
                Return Me.mPPEReceiveKeyField
            End Get
            Set
                Me.mPPEReceiveKeyField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class AuthenticateWithCachedCredentialsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw reply array taken from InvokeCompletedEventArgs.Results and held uncast until a
        ''' property reads it. Index 0 is the Boolean return value and index 1 the updated otpList.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly, namely the completion callback, builds it; the
        ''' base class keeps the exception, cancelled flag and userState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' RaiseExceptionIfNecessary throws if the call failed (wrapping the error in a
                ' TargetInvocationException) or was cancelled (InvalidOperationException), so the
                ' cast is reached only after a successful reply.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property otpList() As Object()
            Get
                Me.RaiseExceptionIfNecessary
                ' Delivers the service's updated list; in the async form this takes the place of
                ' the ByRef parameter of the synchronous call.
                Return CType(Me.results(1),Object())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class AuthenticateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array with the Boolean result at index 0 only.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws for a failed or cancelled call before the cast is attempted.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class VersionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array with the version String at index 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Throws for a failed or cancelled call before the cast is attempted.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class AuthenticateMSCHAP2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array whose index 0 holds the deserialized MSCHAP2Result.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As MSCHAP2Result
            Get
                Me.RaiseExceptionIfNecessary
                ' Throws for a failed or cancelled call; otherwise it returns the same
                ' MSCHAP2Result object the serializer built, not a copy.
                Return CType(Me.results(0),MSCHAP2Result)
            End Get
        End Property
    End Class
    
End Namespace
