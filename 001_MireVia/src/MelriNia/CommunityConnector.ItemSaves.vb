' Client-side proxy methods that send save and clear requests to a SOAP web service, either as a
' blocking call or as an asynchronous call that reports back through an event. Blocking methods
' pass their arguments as an ordered Object array to the inherited Invoke, and the array's order
' must match the parameter list of the method that carries the SOAP attribute. Asynchronous
' overloads without a user state forward Nothing to the overload that takes one. That overload
' caches a completion callback on first use and starts InvokeAsync. When a request finishes, the
' matching private handler turns the library's completion arguments into the public event, but
' only if a handler is attached; SaveItemFileEnd is the only operation whose response value is
' read back.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MelriNia
    
    Partial Public Class CommunityConnector
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Event SaveCommunityToolCompleted As SaveCommunityToolCompletedEventHandler
        
        '''<remarks/>
        Public Event SaveItemDefinitionEndCompleted As SaveItemDefinitionEndCompletedEventHandler
        
        '''<remarks/>
        Public Event SaveItemDependencyEndCompleted As SaveItemDependencyEndCompletedEventHandler
        
        '''<remarks/>
        Public Event SaveItemFileEndCompleted As SaveItemFileEndCompletedEventHandler
        
        '''<remarks/>
        Public Event SaveCommunityItemFileLibraryCompleted As SaveCommunityItemFileLibraryCompletedEventHandler
        
        '''<remarks/>
        Public Event SaveItemPluginEndCompleted As SaveItemPluginEndCompletedEventHandler
        
        '''<remarks/>
        Public Event SaveCommunityProbeDeviceCompleted As SaveCommunityProbeDeviceCompletedEventHandler
        
        '''<remarks/>
        Public Event ClearCommunityProbeDetectionTemplatesAndRulesCompleted As ClearCommunityProbeDetectionTemplatesAndRulesCompletedEventHandler
        
        '''<remarks/>
        Public Event SaveCommunityProbeDetectionTemplateCompleted As SaveCommunityProbeDetectionTemplateCompletedEventHandler
        
        '''<remarks/>
        Public Event SaveCommunityProbeDetectionRuleCompleted As SaveCommunityProbeDetectionRuleCompletedEventHandler
        
        '''<remarks/>
        Public Overloads Sub SaveCommunityToolAsync(ByVal loginKey As String, ByVal culture As String, ByVal appId As Integer, ByVal name As String, ByVal filename As String, ByVal arguments As String, ByVal postinstall As String, ByVal addreg As String, ByVal uninstall As String, ByVal description As String, ByVal last_user As String, ByVal last_date As Date)
            ' Passes Nothing as the user state, so a SaveCommunityToolCompleted handler sees
            ' UserState as Nothing and cannot tell two overlapping SaveCommunityTool calls apart;
            ' use the other overload to tag each call.
            Me.SaveCommunityToolAsync(loginKey, culture, appId, name, filename, arguments, postinstall, addreg, uninstall, description, last_user, last_date, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveCommunityToolAsync(ByVal loginKey As String, ByVal culture As String, ByVal appId As Integer, ByVal name As String, ByVal filename As String, ByVal arguments As String, ByVal postinstall As String, ByVal addreg As String, ByVal uninstall As String, ByVal description As String, ByVal last_user As String, ByVal last_date As Date, ByVal userState As Object)
            ' The completion callback is built once per client instance and reused by every later
            ' SaveCommunityTool call; because it is bound to Me, completions come back to this
            ' instance's handler.
            If (Me.SaveCommunityToolOperationCompleted Is Nothing) Then
                Me.SaveCommunityToolOperationCompleted = AddressOf Me.OnSaveCommunityToolOperationCompleted
            End If
            ' The twelve values go out in this exact order, loginKey at index 0 through last_date
            ' at index 11. InvokeAsync looks up the operation by the name given here and maps
            ' array positions to its parameters, so reordering the array sends values under the
            ' wrong element names. The call returns at once, and the outcome arrives only through
            ' the callback.
            Me.InvokeAsync("SaveCommunityTool", New Object() {loginKey, culture, appId, name, filename, arguments, postinstall, addreg, uninstall, description, last_user, last_date}, Me.SaveCommunityToolOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveCommunityToolOperationCompleted(ByVal arg As Object)
            ' SaveCommunityToolCompletedEvent is the backing delegate that Visual Basic creates
            ' for the event. If nobody has subscribed, the completion is dropped without notice,
            ' including any server fault held in Error.
            If (Not (Me.SaveCommunityToolCompletedEvent) Is Nothing) Then
                ' The argument arrives typed as Object; InvokeAsync hands its callback an
                ' InvokeCompletedEventArgs, so this cast holds for requests started by the
                ' overload above.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Only Error, Cancelled and UserState are forwarded, and the Results array is
                ' discarded. Handlers therefore learn of success only from Error being Nothing and
                ' Cancelled being False.
                RaiseEvent SaveCommunityToolCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/SaveItemDefinitionEnd", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SaveItemDefinitionEnd(ByVal loginKey As String, ByVal culture As String, ByVal uploadGuid As String, ByVal uploadId As Integer, ByVal dataCheckSum As String, ByVal createid As Integer, ByVal insertid As Integer, ByVal tableName As String, ByVal createLength As Integer)
            ' Blocks the calling thread until the response arrives or the client's Timeout
            ' elapses; a SOAP fault from the service surfaces here as a SoapException. The
            ' returned array is ignored. The nine values keep the parameter order, with tableName
            ' at index 7 and createLength at index 8.
            Me.Invoke("SaveItemDefinitionEnd", New Object() {loginKey, culture, uploadGuid, uploadId, dataCheckSum, createid, insertid, tableName, createLength})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveItemDefinitionEndAsync(ByVal loginKey As String, ByVal culture As String, ByVal uploadGuid As String, ByVal uploadId As Integer, ByVal dataCheckSum As String, ByVal createid As Integer, ByVal insertid As Integer, ByVal tableName As String, ByVal createLength As Integer)
            ' Forwards with a Nothing user state to the overload below, which does the actual
            ' work.
            Me.SaveItemDefinitionEndAsync(loginKey, culture, uploadGuid, uploadId, dataCheckSum, createid, insertid, tableName, createLength, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveItemDefinitionEndAsync(ByVal loginKey As String, ByVal culture As String, ByVal uploadGuid As String, ByVal uploadId As Integer, ByVal dataCheckSum As String, ByVal createid As Integer, ByVal insertid As Integer, ByVal tableName As String, ByVal createLength As Integer, ByVal userState As Object)
            ' Stores the delegate in the field on first use, so repeated asynchronous saves do not
            ' allocate a new callback each time.
            If (Me.SaveItemDefinitionEndOperationCompleted Is Nothing) Then
                Me.SaveItemDefinitionEndOperationCompleted = AddressOf Me.OnSaveItemDefinitionEndOperationCompleted
            End If
            ' Sends the same nine values as the blocking SaveItemDefinitionEnd, in the same order.
            ' Both paths resolve to the one SOAP operation named by the string, so editing either
            ' array alone makes the two paths send different requests.
            Me.InvokeAsync("SaveItemDefinitionEnd", New Object() {loginKey, culture, uploadGuid, uploadId, dataCheckSum, createid, insertid, tableName, createLength}, Me.SaveItemDefinitionEndOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveItemDefinitionEndOperationCompleted(ByVal arg As Object)
            ' Reports nothing when no handler is attached to SaveItemDefinitionEndCompleted. A
            ' caller that needs to know the call finished must subscribe before starting it.
            If (Not (Me.SaveItemDefinitionEndCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A failed call still raises this event rather than throwing, so handlers should
                ' check Error before treating the save as done.
                RaiseEvent SaveItemDefinitionEndCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/SaveItemDependencyEnd", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SaveItemDependencyEnd(ByVal loginKey As String, ByVal culture As String, ByVal uploadGuid As String, ByVal uploadId As Integer, ByVal dataCheckSum As String, ByVal dependencyId As Integer, ByVal depType As Integer, ByVal os As String, ByVal bit3264 As Integer, ByVal minOs As Decimal, ByVal maxOs As Decimal, ByVal filename As String, ByVal location As String, ByVal md5Hash As String, ByVal version As String, ByVal process As String, ByVal service As String, ByVal altUrl As String)
            ' Eighteen values make up the request, and position drives serialization. For example,
            ' minOs at index 9 and maxOs at index 10 are both Decimal, so swapping them still
            ' compiles and runs but sends each under the other's element name. bit3264 is sent as
            ' an Integer, whatever meaning the caller gives it.
            Me.Invoke("SaveItemDependencyEnd", New Object() {loginKey, culture, uploadGuid, uploadId, dataCheckSum, dependencyId, depType, os, bit3264, minOs, maxOs, filename, location, md5Hash, version, process, service, altUrl})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveItemDependencyEndAsync(ByVal loginKey As String, ByVal culture As String, ByVal uploadGuid As String, ByVal uploadId As Integer, ByVal dataCheckSum As String, ByVal dependencyId As Integer, ByVal depType As Integer, ByVal os As String, ByVal bit3264 As Integer, ByVal minOs As Decimal, ByVal maxOs As Decimal, ByVal filename As String, ByVal location As String, ByVal md5Hash As String, ByVal version As String, ByVal process As String, ByVal service As String, ByVal altUrl As String)
            ' Appends Nothing as the nineteenth argument to reach the overload that accepts a user
            ' state.
            Me.SaveItemDependencyEndAsync(loginKey, culture, uploadGuid, uploadId, dataCheckSum, dependencyId, depType, os, bit3264, minOs, maxOs, filename, location, md5Hash, version, process, service, altUrl, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveItemDependencyEndAsync(ByVal loginKey As String, ByVal culture As String, ByVal uploadGuid As String, ByVal uploadId As Integer, ByVal dataCheckSum As String, ByVal dependencyId As Integer, ByVal depType As Integer, ByVal os As String, ByVal bit3264 As Integer, ByVal minOs As Decimal, ByVal maxOs As Decimal, ByVal filename As String, ByVal location As String, ByVal md5Hash As String, ByVal version As String, ByVal process As String, ByVal service As String, ByVal altUrl As String, ByVal userState As Object)
            ' Same lazy caching as the other asynchronous saves; the field keeps one callback for
            ' every SaveItemDependencyEnd request made on this instance.
            If (Me.SaveItemDependencyEndOperationCompleted Is Nothing) Then
                Me.SaveItemDependencyEndOperationCompleted = AddressOf Me.OnSaveItemDependencyEndOperationCompleted
            End If
            ' Repeats the blocking call's order exactly. The value array is built fresh for each
            ' call, so value-type arguments are boxed copies and later changes to the caller's
            ' variables do not alter a request already started.
            Me.InvokeAsync("SaveItemDependencyEnd", New Object() {loginKey, culture, uploadGuid, uploadId, dataCheckSum, dependencyId, depType, os, bit3264, minOs, maxOs, filename, location, md5Hash, version, process, service, altUrl}, Me.SaveItemDependencyEndOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveItemDependencyEndOperationCompleted(ByVal arg As Object)
            ' Checks for subscribers before casting, so a request completes quietly when no one
            ' listens to SaveItemDependencyEndCompleted.
            If (Not (Me.SaveItemDependencyEndCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event carries no result data; success means Error is Nothing and Cancelled
                ' is False.
                RaiseEvent SaveItemDependencyEndCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/SaveItemFileEnd", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SaveItemFileEnd(ByVal loginKey As String, ByVal culture As String, ByVal uploadGuid As String, ByRef uploadId As Integer, ByVal path As String, ByVal lastModified As Date, ByVal checkSum As String)
            ' Unlike the other blocking saves, this one reads the response. Invoke returns an
            ' Object array holding the operation's output values in order, and index 0 carries the
            ' uploadId the service sends back. The incoming uploadId is still sent at index 3 of
            ' the request, so the parameter works as both input and output.
            Dim results() As Object = Me.Invoke("SaveItemFileEnd", New Object() {loginKey, culture, uploadGuid, uploadId, path, lastModified, checkSum})
            ' Overwrites the caller's variable through ByRef. With Option Strict Off the cast is a
            ' runtime conversion: a returned 42 replaces an input of 0 with 42, and a Nothing
            ' element converts to 0 rather than failing.
            uploadId = CType(results(0),Integer)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveItemFileEndAsync(ByVal loginKey As String, ByVal culture As String, ByVal uploadGuid As String, ByVal uploadId As Integer, ByVal path As String, ByVal lastModified As Date, ByVal checkSum As String)
            ' Takes uploadId ByVal because an asynchronous call returns before the response exists
            ' and cannot write back into the caller's variable. The returned value reaches
            ' handlers through the completion event instead.
            Me.SaveItemFileEndAsync(loginKey, culture, uploadGuid, uploadId, path, lastModified, checkSum, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveItemFileEndAsync(ByVal loginKey As String, ByVal culture As String, ByVal uploadGuid As String, ByVal uploadId As Integer, ByVal path As String, ByVal lastModified As Date, ByVal checkSum As String, ByVal userState As Object)
            ' Caches the callback once; every SaveItemFileEnd request on this instance completes
            ' through OnSaveItemFileEndOperationCompleted.
            If (Me.SaveItemFileEndOperationCompleted Is Nothing) Then
                Me.SaveItemFileEndOperationCompleted = AddressOf Me.OnSaveItemFileEndOperationCompleted
            End If
            ' Sends the same seven values as the blocking call, with uploadId at index 3 carrying
            ' the input value.
            Me.InvokeAsync("SaveItemFileEnd", New Object() {loginKey, culture, uploadGuid, uploadId, path, lastModified, checkSum}, Me.SaveItemFileEndOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveItemFileEndOperationCompleted(ByVal arg As Object)
            ' Without a subscriber, the returned uploadId is lost along with any error.
            If (Not (Me.SaveItemFileEndCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' This is the only handler here that forwards invokeArgs.Results. It hands the raw
                ' response array to SaveItemFileEndCompletedEventArgs, so subscribers can get the
                ' uploadId that the blocking overload writes back through ByRef.
                RaiseEvent SaveItemFileEndCompleted(Me, New SaveItemFileEndCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/SaveCommunityItemFileLibrary", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SaveCommunityItemFileLibrary(ByVal loginKey As String, ByVal culture As String, ByVal uploadGuid As String, ByVal uploadId As Integer, ByVal dataCheckSum As String, ByVal description As String, ByVal name As String, ByVal type As String, ByVal fileGUID As String)
            ' Nine values: uploadGuid and uploadId at indexes 2 and 3, as in the other upload
            ' saves, then dataCheckSum, followed by description, name, type and fileGUID at
            ' indexes 5 to 8. The reply is not read.
            Me.Invoke("SaveCommunityItemFileLibrary", New Object() {loginKey, culture, uploadGuid, uploadId, dataCheckSum, description, name, type, fileGUID})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveCommunityItemFileLibraryAsync(ByVal loginKey As String, ByVal culture As String, ByVal uploadGuid As String, ByVal uploadId As Integer, ByVal dataCheckSum As String, ByVal description As String, ByVal name As String, ByVal type As String, ByVal fileGUID As String)
            ' Supplies Nothing as the user state; pass a distinct object through the other
            ' overload to match completions to calls.
            Me.SaveCommunityItemFileLibraryAsync(loginKey, culture, uploadGuid, uploadId, dataCheckSum, description, name, type, fileGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveCommunityItemFileLibraryAsync(ByVal loginKey As String, ByVal culture As String, ByVal uploadGuid As String, ByVal uploadId As Integer, ByVal dataCheckSum As String, ByVal description As String, ByVal name As String, ByVal type As String, ByVal fileGUID As String, ByVal userState As Object)
            ' The callback is created on the first asynchronous call and shared by all later ones
            ' on this instance.
            If (Me.SaveCommunityItemFileLibraryOperationCompleted Is Nothing) Then
                Me.SaveCommunityItemFileLibraryOperationCompleted = AddressOf Me.OnSaveCommunityItemFileLibraryOperationCompleted
            End If
            ' Uses the same parameter order as the blocking SaveCommunityItemFileLibrary; both
            ' must change together if the operation's parameters change.
            Me.InvokeAsync("SaveCommunityItemFileLibrary", New Object() {loginKey, culture, uploadGuid, uploadId, dataCheckSum, description, name, type, fileGUID}, Me.SaveCommunityItemFileLibraryOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveCommunityItemFileLibraryOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when nothing is subscribed to
            ' SaveCommunityItemFileLibraryCompleted.
            If (Not (Me.SaveCommunityItemFileLibraryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards only the outcome flags and user state; no response values exist for
                ' this operation.
                RaiseEvent SaveCommunityItemFileLibraryCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/SaveItemPluginEnd", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SaveItemPluginEnd(ByVal loginKey As String, ByVal culture As String, ByVal uploadGuid As String, ByVal uploadId As Integer, ByVal dataCheckSum As String, ByVal name As String, ByVal version As String, ByVal author As String, ByVal description As String, ByVal icon As String, ByVal filename As String, ByVal releasedate As Date, ByVal remoteAgent As Integer, ByVal category As String, ByVal dependentOn As String, ByVal hidden As Byte, ByVal official As Byte, ByVal community As Byte)
            ' hidden, official and community are Byte values at indexes 15 to 17, and the
            ' serializer writes each by its declared type. Callers must supply numbers from 0 to
            ' 255, because converting a larger number to Byte throws OverflowException before the
            ' request is built. releasedate at index 11 goes out as a date-time value.
            Me.Invoke("SaveItemPluginEnd", New Object() {loginKey, culture, uploadGuid, uploadId, dataCheckSum, name, version, author, description, icon, filename, releasedate, remoteAgent, category, dependentOn, hidden, official, community})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveItemPluginEndAsync(ByVal loginKey As String, ByVal culture As String, ByVal uploadGuid As String, ByVal uploadId As Integer, ByVal dataCheckSum As String, ByVal name As String, ByVal version As String, ByVal author As String, ByVal description As String, ByVal icon As String, ByVal filename As String, ByVal releasedate As Date, ByVal remoteAgent As Integer, ByVal category As String, ByVal dependentOn As String, ByVal hidden As Byte, ByVal official As Byte, ByVal community As Byte)
            ' Adds Nothing as the user state to reach the overload below.
            Me.SaveItemPluginEndAsync(loginKey, culture, uploadGuid, uploadId, dataCheckSum, name, version, author, description, icon, filename, releasedate, remoteAgent, category, dependentOn, hidden, official, community, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveItemPluginEndAsync(ByVal loginKey As String, ByVal culture As String, ByVal uploadGuid As String, ByVal uploadId As Integer, ByVal dataCheckSum As String, ByVal name As String, ByVal version As String, ByVal author As String, ByVal description As String, ByVal icon As String, ByVal filename As String, ByVal releasedate As Date, ByVal remoteAgent As Integer, ByVal category As String, ByVal dependentOn As String, ByVal hidden As Byte, ByVal official As Byte, ByVal community As Byte, ByVal userState As Object)
            ' Lazily binds the shared callback for SaveItemPluginEnd requests on this instance.
            If (Me.SaveItemPluginEndOperationCompleted Is Nothing) Then
                Me.SaveItemPluginEndOperationCompleted = AddressOf Me.OnSaveItemPluginEndOperationCompleted
            End If
            ' Mirrors the eighteen-value order of the blocking SaveItemPluginEnd, with icon at
            ' index 9 and filename at index 10, both strings, so a swap would go unnoticed at
            ' compile time.
            Me.InvokeAsync("SaveItemPluginEnd", New Object() {loginKey, culture, uploadGuid, uploadId, dataCheckSum, name, version, author, description, icon, filename, releasedate, remoteAgent, category, dependentOn, hidden, official, community}, Me.SaveItemPluginEndOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveItemPluginEndOperationCompleted(ByVal arg As Object)
            ' An unsubscribed event means the caller never hears about failures of the
            ' asynchronous save.
            If (Not (Me.SaveItemPluginEndCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised on the synchronization context captured when InvokeAsync started, so a UI
                ' caller receives it on its own thread.
                RaiseEvent SaveItemPluginEndCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/SaveCommunityProbeDevice", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SaveCommunityProbeDevice(ByVal loginKey As String, ByVal culture As String, ByVal parentGuid As String, ByVal deviceName As String, ByVal knowledgeCodes As String, ByVal lastChange As Date)
            ' Identifies the device by parentGuid rather than the uploadGuid and uploadId pair
            ' used by the item saves. The six values go out in parameter order, with the Date
            ' lastChange last.
            Me.Invoke("SaveCommunityProbeDevice", New Object() {loginKey, culture, parentGuid, deviceName, knowledgeCodes, lastChange})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveCommunityProbeDeviceAsync(ByVal loginKey As String, ByVal culture As String, ByVal parentGuid As String, ByVal deviceName As String, ByVal knowledgeCodes As String, ByVal lastChange As Date)
            ' Delegates with Nothing as the user state.
            Me.SaveCommunityProbeDeviceAsync(loginKey, culture, parentGuid, deviceName, knowledgeCodes, lastChange, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveCommunityProbeDeviceAsync(ByVal loginKey As String, ByVal culture As String, ByVal parentGuid As String, ByVal deviceName As String, ByVal knowledgeCodes As String, ByVal lastChange As Date, ByVal userState As Object)
            ' Builds the callback only once per instance and reuses it afterwards.
            If (Me.SaveCommunityProbeDeviceOperationCompleted Is Nothing) Then
                Me.SaveCommunityProbeDeviceOperationCompleted = AddressOf Me.OnSaveCommunityProbeDeviceOperationCompleted
            End If
            ' Sends the same six values as the blocking SaveCommunityProbeDevice, in the same
            ' order.
            Me.InvokeAsync("SaveCommunityProbeDevice", New Object() {loginKey, culture, parentGuid, deviceName, knowledgeCodes, lastChange}, Me.SaveCommunityProbeDeviceOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveCommunityProbeDeviceOperationCompleted(ByVal arg As Object)
            ' Returns without doing anything if no handler is attached.
            If (Not (Me.SaveCommunityProbeDeviceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler gets only Error, Cancelled and UserState, since this operation
                ' returns no data.
                RaiseEvent SaveCommunityProbeDeviceCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/ClearCommunityProbeDetectionTemplatesAndRules",  _
         RequestNamespace:="http//localhost/CommunityConnector/",  _
         ResponseNamespace:="http//localhost/CommunityConnector/",  _
         Use:=System.Web.Services.Description.SoapBindingUse.Literal,  _
         ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub ClearCommunityProbeDetectionTemplatesAndRules(ByVal loginKey As String, ByVal culture As String)
            ' Sends only the login key and culture; what the operation clears is decided entirely
            ' by the service. Because nothing is returned, finishing without a SoapException is
            ' the only sign the call succeeded.
            Me.Invoke("ClearCommunityProbeDetectionTemplatesAndRules", New Object() {loginKey, culture})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ClearCommunityProbeDetectionTemplatesAndRulesAsync(ByVal loginKey As String, ByVal culture As String)
            ' Starts the clear with no user state, so overlapping clears cannot be told apart in
            ' the completion event.
            Me.ClearCommunityProbeDetectionTemplatesAndRulesAsync(loginKey, culture, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ClearCommunityProbeDetectionTemplatesAndRulesAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            ' Caches the callback on first use, as the save operations do.
            If (Me.ClearCommunityProbeDetectionTemplatesAndRulesOperationCompleted Is Nothing) Then
                Me.ClearCommunityProbeDetectionTemplatesAndRulesOperationCompleted = AddressOf Me.OnClearCommunityProbeDetectionTemplatesAndRulesOperationCompleted
            End If
            ' The two-value array matches the blocking overload; the operation name string alone
            ' selects the service operation.
            Me.InvokeAsync("ClearCommunityProbeDetectionTemplatesAndRules", New Object() {loginKey, culture}, Me.ClearCommunityProbeDetectionTemplatesAndRulesOperationCompleted, userState)
        End Sub
        
        Private Sub OnClearCommunityProbeDetectionTemplatesAndRulesOperationCompleted(ByVal arg As Object)
            ' Drops the result when ClearCommunityProbeDetectionTemplatesAndRulesCompleted has no
            ' subscribers.
            If (Not (Me.ClearCommunityProbeDetectionTemplatesAndRulesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A cancelled or failed clear still raises the event, with Cancelled or Error set.
                RaiseEvent ClearCommunityProbeDetectionTemplatesAndRulesCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/SaveCommunityProbeDetectionTemplate",  _
         RequestNamespace:="http//localhost/CommunityConnector/",  _
         ResponseNamespace:="http//localhost/CommunityConnector/",  _
         Use:=System.Web.Services.Description.SoapBindingUse.Literal,  _
         ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SaveCommunityProbeDetectionTemplate(ByVal loginKey As String, ByVal culture As String, ByVal protocolType As Integer, ByVal resultsInGuid As String, ByVal appliesToGuid As String, ByVal templatename As String, ByVal templateguid As String, ByVal newdevicecode As Integer, ByVal newmanufacturer As String, ByVal newmodel As String, ByVal targets As Integer)
            ' Eleven values: protocolType, newdevicecode and targets travel as Integers at indexes
            ' 2, 7 and 10. The three GUID-named parameters are plain strings, so no format check
            ' happens on this side.
            Me.Invoke("SaveCommunityProbeDetectionTemplate", New Object() {loginKey, culture, protocolType, resultsInGuid, appliesToGuid, templatename, templateguid, newdevicecode, newmanufacturer, newmodel, targets})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveCommunityProbeDetectionTemplateAsync(ByVal loginKey As String, ByVal culture As String, ByVal protocolType As Integer, ByVal resultsInGuid As String, ByVal appliesToGuid As String, ByVal templatename As String, ByVal templateguid As String, ByVal newdevicecode As Integer, ByVal newmanufacturer As String, ByVal newmodel As String, ByVal targets As Integer)
            ' Passes Nothing as the user state to the full overload.
            Me.SaveCommunityProbeDetectionTemplateAsync(loginKey, culture, protocolType, resultsInGuid, appliesToGuid, templatename, templateguid, newdevicecode, newmanufacturer, newmodel, targets, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveCommunityProbeDetectionTemplateAsync(ByVal loginKey As String, ByVal culture As String, ByVal protocolType As Integer, ByVal resultsInGuid As String, ByVal appliesToGuid As String, ByVal templatename As String, ByVal templateguid As String, ByVal newdevicecode As Integer, ByVal newmanufacturer As String, ByVal newmodel As String, ByVal targets As Integer, ByVal userState As Object)
            ' Lazily creates the shared completion callback for template saves.
            If (Me.SaveCommunityProbeDetectionTemplateOperationCompleted Is Nothing) Then
                Me.SaveCommunityProbeDetectionTemplateOperationCompleted = AddressOf Me.OnSaveCommunityProbeDetectionTemplateOperationCompleted
            End If
            ' Keeps the blocking call's eleven-value order, with templatename at index 5 and
            ' templateguid at index 6.
            Me.InvokeAsync("SaveCommunityProbeDetectionTemplate", New Object() {loginKey, culture, protocolType, resultsInGuid, appliesToGuid, templatename, templateguid, newdevicecode, newmanufacturer, newmodel, targets}, Me.SaveCommunityProbeDetectionTemplateOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveCommunityProbeDetectionTemplateOperationCompleted(ByVal arg As Object)
            ' Raises nothing unless a handler is attached to
            ' SaveCommunityProbeDetectionTemplateCompleted.
            If (Not (Me.SaveCommunityProbeDetectionTemplateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive no result data; only the outcome flags and user state are
                ' passed on.
                RaiseEvent SaveCommunityProbeDetectionTemplateCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/SaveCommunityProbeDetectionRule",  _
         RequestNamespace:="http//localhost/CommunityConnector/",  _
         ResponseNamespace:="http//localhost/CommunityConnector/",  _
         Use:=System.Web.Services.Description.SoapBindingUse.Literal,  _
         ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SaveCommunityProbeDetectionRule(ByVal loginKey As String, ByVal culture As String, ByVal rulenumber As Integer, ByVal rulename As String, ByVal rulecode As Integer, ByVal arg1 As String, ByVal arg2 As String, ByVal arg3 As String, ByVal arg4 As String, ByVal isactive As Integer)
            ' Ten values: arg1 to arg4 sit at indexes 5 to 8, between rulecode and isactive.
            ' isactive is an Integer, so its encoding is left to the caller.
            Me.Invoke("SaveCommunityProbeDetectionRule", New Object() {loginKey, culture, rulenumber, rulename, rulecode, arg1, arg2, arg3, arg4, isactive})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveCommunityProbeDetectionRuleAsync(ByVal loginKey As String, ByVal culture As String, ByVal rulenumber As Integer, ByVal rulename As String, ByVal rulecode As Integer, ByVal arg1 As String, ByVal arg2 As String, ByVal arg3 As String, ByVal arg4 As String, ByVal isactive As Integer)
            ' Forwards with a Nothing user state.
            Me.SaveCommunityProbeDetectionRuleAsync(loginKey, culture, rulenumber, rulename, rulecode, arg1, arg2, arg3, arg4, isactive, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveCommunityProbeDetectionRuleAsync(ByVal loginKey As String, ByVal culture As String, ByVal rulenumber As Integer, ByVal rulename As String, ByVal rulecode As Integer, ByVal arg1 As String, ByVal arg2 As String, ByVal arg3 As String, ByVal arg4 As String, ByVal isactive As Integer, ByVal userState As Object)
            ' Sets up the reusable callback on the first asynchronous rule save.
            If (Me.SaveCommunityProbeDetectionRuleOperationCompleted Is Nothing) Then
                Me.SaveCommunityProbeDetectionRuleOperationCompleted = AddressOf Me.OnSaveCommunityProbeDetectionRuleOperationCompleted
            End If
            ' Uses the same ten-value order as the blocking SaveCommunityProbeDetectionRule; since
            ' arg1 to arg4 are all strings, reordering them would not be caught by the compiler.
            Me.InvokeAsync("SaveCommunityProbeDetectionRule", New Object() {loginKey, culture, rulenumber, rulename, rulecode, arg1, arg2, arg3, arg4, isactive}, Me.SaveCommunityProbeDetectionRuleOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveCommunityProbeDetectionRuleOperationCompleted(ByVal arg As Object)
            ' Skips the event when no handler listens.
            If (Not (Me.SaveCommunityProbeDetectionRuleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome only; a failed rule save is reported through Error rather
                ' than thrown.
                RaiseEvent SaveCommunityProbeDetectionRuleCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/ClearCommunityProbeCollectionTemplatesAndRules",  _
         RequestNamespace:="http//localhost/CommunityConnector/",  _
         ResponseNamespace:="http//localhost/CommunityConnector/",  _
         Use:=System.Web.Services.Description.SoapBindingUse.Literal,  _
         ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub ClearCommunityProbeCollectionTemplatesAndRules(ByVal loginKey As String, ByVal culture As String)
            ' Takes the same two arguments as the detection clear above but names a different SOAP
            ' operation, so only this string decides which operation the service runs.
            Me.Invoke("ClearCommunityProbeCollectionTemplatesAndRules", New Object() {loginKey, culture})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ClearCommunityProbeCollectionTemplatesAndRulesAsync(ByVal loginKey As String, ByVal culture As String)
            ' Passes Nothing as the user state, so completion handlers receive no per-call tag.
            Me.ClearCommunityProbeCollectionTemplatesAndRulesAsync(loginKey, culture, Nothing)
        End Sub
        
    End Class
    
End Namespace
