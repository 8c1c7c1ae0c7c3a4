' Client-side SOAP proxy operations for approving, rejecting and retiring community items,
' recording item checksums, setting group requirements and dependencies, and fetching item lists
' as DataSets. Each operation has three parts: a synchronous method, two asynchronous overloads,
' and a completion callback. The synchronous method packs its arguments into an object array in
' signature order, passes that array and the operation name to Invoke, and casts the first
' returned element to the declared type. The asynchronous overloads store a callback delegate in a
' per-operation field on first use and pass it to InvokeAsync. When the call finishes, that
' callback wraps the outcome in an operation-specific argument object and raises the matching
' Completed event.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Web.Services.Description
Imports System.Xml.Serialization


Namespace MelriNia

Partial Public Class CommunityConnector
Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

    ''' <summary>
    ''' Runs when an asynchronous StartGetUploadedItemChunkedDownload call finishes. InvokeAsync
    ''' delivers the outcome typed as Object, so it is cast back to InvokeCompletedEventArgs to
    ''' reach Results, Error, Cancelled and UserState.
    ''' </summary>
    Private Sub OnStartGetUploadedItemChunkedDownloadOperationCompleted(ByVal arg As Object)
        ' StartGetUploadedItemChunkedDownloadCompletedEvent is the hidden delegate field that VB
        ' keeps behind the event. It is Nothing while no handler is attached. In that case the
        ' outcome, including any error, is dropped without notice.
        If (Not (Me.StartGetUploadedItemChunkedDownloadCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Results is passed as a whole array, and the event argument type decides which
            ' element it exposes. UserState is the same object the caller handed to the async
            ' overload, so a handler can match this completion to the call that started it.
            RaiseEvent StartGetUploadedItemChunkedDownloadCompleted(Me, New StartGetUploadedItemChunkedDownloadCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' The action string is sent as the SOAPAction header. Literal use with Wrapped style
    ''' serializes the arguments as child elements of a wrapper element named after the operation,
    ''' in the request namespace. Because of this, parameter names and their order are part of the
    ''' wire contract.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/ApproveUploadedCommunityItem", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function ApproveUploadedCommunityItem(ByVal loginKey As String, ByVal culture As String, ByVal itemId As Integer) As Boolean
        ' Invoke finds this method's SOAP metadata through the name string, so the string must
        ' match the .NET method name exactly. The array must list the arguments in signature
        ' order. A SOAP fault from the server is thrown here as an exception, and this method does
        ' not catch it.
        Dim results() As Object = Me.Invoke("ApproveUploadedCommunityItem", New Object() {loginKey, culture, itemId})
        ' The reply carries the single return value at index 0. If that element is Nothing, CType
        ' to Boolean yields False, so an empty result looks the same as a False answer.
        Return CType(results(0),Boolean)
    End Function

    ''' <summary>
    ''' Convenience overload that supplies Nothing as userState. InvokeAsync tracks outstanding
    ''' calls by their state object, so starting a second call this way while the first is still
    ''' pending raises an error. Overlapping calls need the other overload with a distinct state
    ''' object for each call.
    ''' </summary>
    Public Overloads Sub ApproveUploadedCommunityItemAsync(ByVal loginKey As String, ByVal culture As String, ByVal itemId As Integer)
        Me.ApproveUploadedCommunityItemAsync(loginKey, culture, itemId, Nothing)
    End Sub

    Public Overloads Sub ApproveUploadedCommunityItemAsync(ByVal loginKey As String, ByVal culture As String, ByVal itemId As Integer, ByVal userState As Object)
        ' The callback delegate is created once, on first use, and reused by every later call on
        ' this instance. All completions of this operation therefore go to the same handler.
        If (Me.ApproveUploadedCommunityItemOperationCompleted Is Nothing) Then
            Me.ApproveUploadedCommunityItemOperationCompleted = AddressOf Me.OnApproveUploadedCommunityItemOperationCompleted
        End If
        ' InvokeAsync returns at once and the SOAP exchange runs in the background. The stored
        ' delegate is later invoked through the synchronization context captured at this call, so
        ' a call started on a UI thread raises its Completed event on that thread.
        Me.InvokeAsync("ApproveUploadedCommunityItem", New Object() {loginKey, culture, itemId}, Me.ApproveUploadedCommunityItemOperationCompleted, userState)
    End Sub

    ''' <summary>
    ''' Completion handler for ApproveUploadedCommunityItem. The result element, if any, is read by
    ''' the ApproveUploadedCommunityItemCompletedEventArgs instance built below, not here.
    ''' </summary>
    Private Sub OnApproveUploadedCommunityItemOperationCompleted(ByVal arg As Object)
        If (Not (Me.ApproveUploadedCommunityItemCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent ApproveUploadedCommunityItemCompleted(Me, New ApproveUploadedCommunityItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' Rejection uses the same integer itemId as approval and adds a reason string, which is
    ''' serialized as its own element after itemId.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/RejectUploadedCommunityItem", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function RejectUploadedCommunityItem(ByVal loginKey As String, ByVal culture As String, ByVal itemId As Integer, ByVal reason As String) As Boolean
        ' For example, RejectUploadedCommunityItem(key, "en-US", 42, "duplicate") sends the array
        ' {key, "en-US", 42, "duplicate"}, and the Boolean in results(0) is returned.
        Dim results() As Object = Me.Invoke("RejectUploadedCommunityItem", New Object() {loginKey, culture, itemId, reason})
        Return CType(results(0),Boolean)
    End Function

    ''' <summary>
    ''' Starts the rejection without a state object, with the same one-pending-call limit as the
    ''' other overloads that pass Nothing.
    ''' </summary>
    Public Overloads Sub RejectUploadedCommunityItemAsync(ByVal loginKey As String, ByVal culture As String, ByVal itemId As Integer, ByVal reason As String)
        Me.RejectUploadedCommunityItemAsync(loginKey, culture, itemId, reason, Nothing)
    End Sub

    Public Overloads Sub RejectUploadedCommunityItemAsync(ByVal loginKey As String, ByVal culture As String, ByVal itemId As Integer, ByVal reason As String, ByVal userState As Object)
        ' Sets up the rejection callback field lazily. Clearing the field would only cause it to
        ' be rebuilt on the next call.
        If (Me.RejectUploadedCommunityItemOperationCompleted Is Nothing) Then
            Me.RejectUploadedCommunityItemOperationCompleted = AddressOf Me.OnRejectUploadedCommunityItemOperationCompleted
        End If
        Me.InvokeAsync("RejectUploadedCommunityItem", New Object() {loginKey, culture, itemId, reason}, Me.RejectUploadedCommunityItemOperationCompleted, userState)
    End Sub

    ''' <summary>
    ''' Raises RejectUploadedCommunityItemCompleted only when a handler is attached. Errors reach
    ''' the handler through the Error value, not as an exception.
    ''' </summary>
    Private Sub OnRejectUploadedCommunityItemOperationCompleted(ByVal arg As Object)
        If (Not (Me.RejectUploadedCommunityItemCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent RejectUploadedCommunityItemCompleted(Me, New RejectUploadedCommunityItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' Unlike approval and rejection, this operation identifies the item by a GUID string rather
    ''' than an integer id. The string is sent as given, with no format check on the client.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/SetCommunityItemChecksumCurrent", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function SetCommunityItemChecksumCurrent(ByVal loginKey As String, ByVal culture As String, ByVal itemGuid As String, ByVal checkSum As String) As Boolean
        ' itemGuid and checkSum are both plain strings, so swapping them still compiles. Their
        ' slot order here decides which element each one becomes.
        Dim results() As Object = Me.Invoke("SetCommunityItemChecksumCurrent", New Object() {loginKey, culture, itemGuid, checkSum})
        Return CType(results(0),Boolean)
    End Function

    ''' <summary>
    ''' Forwards to the state-taking overload with Nothing as userState.
    ''' </summary>
    Public Overloads Sub SetCommunityItemChecksumCurrentAsync(ByVal loginKey As String, ByVal culture As String, ByVal itemGuid As String, ByVal checkSum As String)
        Me.SetCommunityItemChecksumCurrentAsync(loginKey, culture, itemGuid, checkSum, Nothing)
    End Sub

    Public Overloads Sub SetCommunityItemChecksumCurrentAsync(ByVal loginKey As String, ByVal culture As String, ByVal itemGuid As String, ByVal checkSum As String, ByVal userState As Object)
        ' The checksum operation has its own callback field, so its completions never mix with
        ' those of other operations.
        If (Me.SetCommunityItemChecksumCurrentOperationCompleted Is Nothing) Then
            Me.SetCommunityItemChecksumCurrentOperationCompleted = AddressOf Me.OnSetCommunityItemChecksumCurrentOperationCompleted
        End If
        Me.InvokeAsync("SetCommunityItemChecksumCurrent", New Object() {loginKey, culture, itemGuid, checkSum}, Me.SetCommunityItemChecksumCurrentOperationCompleted, userState)
    End Sub

    ''' <summary>
    ''' Completion for SetCommunityItemChecksumCurrent. When no handler is attached, the Boolean
    ''' result of an async call is lost.
    ''' </summary>
    Private Sub OnSetCommunityItemChecksumCurrentOperationCompleted(ByVal arg As Object)
        If (Not (Me.SetCommunityItemChecksumCurrentCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent SetCommunityItemChecksumCurrentCompleted(Me, New SetCommunityItemChecksumCurrentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' Retirement takes only the login key, culture and item GUID. No reason or date is sent.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/RetireCommunityItem", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function RetireCommunityItem(ByVal loginKey As String, ByVal culture As String, ByVal itemGuid As String) As Boolean
        ' The three arguments are sent in signature order, and a fault during the exchange is
        ' thrown to the caller.
        Dim results() As Object = Me.Invoke("RetireCommunityItem", New Object() {loginKey, culture, itemGuid})
        ' As with the other Boolean operations, a missing return element becomes False through
        ' CType.
        Return CType(results(0),Boolean)
    End Function

    ''' <summary>
    ''' Delegates with Nothing as state, so it cannot run twice at once on one instance.
    ''' </summary>
    Public Overloads Sub RetireCommunityItemAsync(ByVal loginKey As String, ByVal culture As String, ByVal itemGuid As String)
        Me.RetireCommunityItemAsync(loginKey, culture, itemGuid, Nothing)
    End Sub

    Public Overloads Sub RetireCommunityItemAsync(ByVal loginKey As String, ByVal culture As String, ByVal itemGuid As String, ByVal userState As Object)
        ' Lazily binds OnRetireCommunityItemOperationCompleted as this operation's callback before
        ' the first asynchronous call.
        If (Me.RetireCommunityItemOperationCompleted Is Nothing) Then
            Me.RetireCommunityItemOperationCompleted = AddressOf Me.OnRetireCommunityItemOperationCompleted
        End If
        Me.InvokeAsync("RetireCommunityItem", New Object() {loginKey, culture, itemGuid}, Me.RetireCommunityItemOperationCompleted, userState)
    End Sub

    ''' <summary>
    ''' Raises RetireCommunityItemCompleted, carrying the caller's state object back unchanged.
    ''' </summary>
    Private Sub OnRetireCommunityItemOperationCompleted(ByVal arg As Object)
        If (Not (Me.RetireCommunityItemCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent RetireCommunityItemCompleted(Me, New RetireCommunityItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' The guids array travels as a single argument. Wrapped literal style serializes it as one
    ''' element that holds a string element for each entry.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/SetSpecialGroupRequiredItems", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function SetSpecialGroupRequiredItems(ByVal loginKey As String, ByVal culture As String, ByVal group As Integer, ByVal guids() As String) As Boolean
        ' The array reference itself fills the fourth slot, not its individual elements. The
        ' service therefore receives one list parameter alongside group.
        Dim results() As Object = Me.Invoke("SetSpecialGroupRequiredItems", New Object() {loginKey, culture, group, guids})
        Return CType(results(0),Boolean)
    End Function

    ''' <summary>
    ''' Convenience form without state. The guids array is not copied, so changing it before the
    ''' background call serializes it may alter what is sent.
    ''' </summary>
    Public Overloads Sub SetSpecialGroupRequiredItemsAsync(ByVal loginKey As String, ByVal culture As String, ByVal group As Integer, ByVal guids() As String)
        Me.SetSpecialGroupRequiredItemsAsync(loginKey, culture, group, guids, Nothing)
    End Sub

    Public Overloads Sub SetSpecialGroupRequiredItemsAsync(ByVal loginKey As String, ByVal culture As String, ByVal group As Integer, ByVal guids() As String, ByVal userState As Object)
        If (Me.SetSpecialGroupRequiredItemsOperationCompleted Is Nothing) Then
            Me.SetSpecialGroupRequiredItemsOperationCompleted = AddressOf Me.OnSetSpecialGroupRequiredItemsOperationCompleted
        End If
        ' Same arguments as the synchronous form, plus the stored callback and the caller's state.
        Me.InvokeAsync("SetSpecialGroupRequiredItems", New Object() {loginKey, culture, group, guids}, Me.SetSpecialGroupRequiredItemsOperationCompleted, userState)
    End Sub

    ''' <summary>
    ''' Completion for SetSpecialGroupRequiredItems, following the pattern of the other callbacks.
    ''' </summary>
    Private Sub OnSetSpecialGroupRequiredItemsOperationCompleted(ByVal arg As Object)
        If (Not (Me.SetSpecialGroupRequiredItemsCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent SetSpecialGroupRequiredItemsCompleted(Me, New SetSpecialGroupRequiredItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' Records a checksum together with a version string and release date. releaseDate is written
    ''' as an xsd:dateTime value whose time-zone suffix depends on the Date's Kind: Utc writes Z,
    ''' Local writes an offset, Unspecified writes neither.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/SetCommunityItemChecksumOld", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function SetCommunityItemChecksumOld(ByVal loginKey As String, ByVal culture As String, ByVal itemGuid As String, ByVal checkSum As String, ByVal version As String, ByVal releaseDate As Date) As Boolean
        ' Six arguments in signature order. Because version is a string, a value such as "1.2" is
        ' sent as text, not split into numbers.
        Dim results() As Object = Me.Invoke("SetCommunityItemChecksumOld", New Object() {loginKey, culture, itemGuid, checkSum, version, releaseDate})
        Return CType(results(0),Boolean)
    End Function

    Public Overloads Sub SetCommunityItemChecksumOldAsync(ByVal loginKey As String, ByVal culture As String, ByVal itemGuid As String, ByVal checkSum As String, ByVal version As String, ByVal releaseDate As Date)
        ' Forwards all six values and adds Nothing for userState.
        Me.SetCommunityItemChecksumOldAsync(loginKey, culture, itemGuid, checkSum, version, releaseDate, Nothing)
    End Sub

    Public Overloads Sub SetCommunityItemChecksumOldAsync(ByVal loginKey As String, ByVal culture As String, ByVal itemGuid As String, ByVal checkSum As String, ByVal version As String, ByVal releaseDate As Date, ByVal userState As Object)
        ' Lazy setup of the callback field for SetCommunityItemChecksumOld.
        If (Me.SetCommunityItemChecksumOldOperationCompleted Is Nothing) Then
            Me.SetCommunityItemChecksumOldOperationCompleted = AddressOf Me.OnSetCommunityItemChecksumOldOperationCompleted
        End If
        Me.InvokeAsync("SetCommunityItemChecksumOld", New Object() {loginKey, culture, itemGuid, checkSum, version, releaseDate}, Me.SetCommunityItemChecksumOldOperationCompleted, userState)
    End Sub

    ''' <summary>
    ''' Completion for SetCommunityItemChecksumOld, with the same delegate-field check as the other
    ''' callbacks.
    ''' </summary>
    Private Sub OnSetCommunityItemChecksumOldOperationCompleted(ByVal arg As Object)
        If (Not (Me.SetCommunityItemChecksumOldCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent SetCommunityItemChecksumOldCompleted(Me, New SetCommunityItemChecksumOldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' A Sub operation: the service replies with no return value.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/AddDependencies", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Sub AddDependencies(ByVal loginKey As String, ByVal culture As String, ByVal requiresGuids() As String)
        ' The array returned by Invoke is discarded. Success is shown only by the absence of an
        ' exception.
        Me.Invoke("AddDependencies", New Object() {loginKey, culture, requiresGuids})
    End Sub

    Public Overloads Sub AddDependenciesAsync(ByVal loginKey As String, ByVal culture As String, ByVal requiresGuids() As String)
        Me.AddDependenciesAsync(loginKey, culture, requiresGuids, Nothing)
    End Sub

    Public Overloads Sub AddDependenciesAsync(ByVal loginKey As String, ByVal culture As String, ByVal requiresGuids() As String, ByVal userState As Object)
        ' Lazy setup of the callback field for the void AddDependencies operation.
        If (Me.AddDependenciesOperationCompleted Is Nothing) Then
            Me.AddDependenciesOperationCompleted = AddressOf Me.OnAddDependenciesOperationCompleted
        End If
        Me.InvokeAsync("AddDependencies", New Object() {loginKey, culture, requiresGuids}, Me.AddDependenciesOperationCompleted, userState)
    End Sub

    Private Sub OnAddDependenciesOperationCompleted(ByVal arg As Object)
        If (Not (Me.AddDependenciesCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' With no result to expose, the plain AsyncCompletedEventArgs is raised, carrying only
            ' Error, Cancelled and UserState.
            RaiseEvent AddDependenciesCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' dependencySet is a DataSet, which XmlSerializer writes out with its schema and data. Both
    ''' the table structure and the rows travel in the request.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/AddDependencies2", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Sub AddDependencies2(ByVal loginKey As String, ByVal culture As String, ByVal itemVersion As Long, ByVal dependencySet As System.Data.DataSet)
        ' itemVersion is a Long, serialized as an xsd:long element between culture and
        ' dependencySet.
        Me.Invoke("AddDependencies2", New Object() {loginKey, culture, itemVersion, dependencySet})
    End Sub

    Public Overloads Sub AddDependencies2Async(ByVal loginKey As String, ByVal culture As String, ByVal itemVersion As Long, ByVal dependencySet As System.Data.DataSet)
        ' Forwards with Nothing as state. The DataSet is serialized when the background request is
        ' built, not at this call.
        Me.AddDependencies2Async(loginKey, culture, itemVersion, dependencySet, Nothing)
    End Sub

    Public Overloads Sub AddDependencies2Async(ByVal loginKey As String, ByVal culture As String, ByVal itemVersion As Long, ByVal dependencySet As System.Data.DataSet, ByVal userState As Object)
        If (Me.AddDependencies2OperationCompleted Is Nothing) Then
            Me.AddDependencies2OperationCompleted = AddressOf Me.OnAddDependencies2OperationCompleted
        End If
        Me.InvokeAsync("AddDependencies2", New Object() {loginKey, culture, itemVersion, dependencySet}, Me.AddDependencies2OperationCompleted, userState)
    End Sub

    ''' <summary>
    ''' Also a void operation, so again only the generic completion arguments are raised.
    ''' </summary>
    Private Sub OnAddDependencies2OperationCompleted(ByVal arg As Object)
        If (Not (Me.AddDependencies2CompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent AddDependencies2Completed(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' This method names its second parameter Culture with a capital C. XML element names are
    ''' case-sensitive, so this request sends a Culture element where the other operations send
    ''' culture.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemByGuid", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetCommunityItemByGuid(ByVal loginKey As String, ByVal Culture As String, ByVal itemGuid As String) As System.Data.DataSet
        ' The array slots still follow signature order, whatever the parameter's capitalization.
        Dim results() As Object = Me.Invoke("GetCommunityItemByGuid", New Object() {loginKey, Culture, itemGuid})
        ' Returns Nothing when the reply's result element is empty. Otherwise it returns the
        ' DataSet rebuilt from the schema and rows in the reply.
        Return CType(results(0),System.Data.DataSet)
    End Function

    Public Overloads Sub GetCommunityItemByGuidAsync(ByVal loginKey As String, ByVal Culture As String, ByVal itemGuid As String)
        Me.GetCommunityItemByGuidAsync(loginKey, Culture, itemGuid, Nothing)
    End Sub

    ''' <summary>
    ''' Keeps the Culture spelling, so the asynchronous request matches the synchronous one on the
    ''' wire.
    ''' </summary>
    Public Overloads Sub GetCommunityItemByGuidAsync(ByVal loginKey As String, ByVal Culture As String, ByVal itemGuid As String, ByVal userState As Object)
        If (Me.GetCommunityItemByGuidOperationCompleted Is Nothing) Then
            Me.GetCommunityItemByGuidOperationCompleted = AddressOf Me.OnGetCommunityItemByGuidOperationCompleted
        End If
        Me.InvokeAsync("GetCommunityItemByGuid", New Object() {loginKey, Culture, itemGuid}, Me.GetCommunityItemByGuidOperationCompleted, userState)
    End Sub

    ''' <summary>
    ''' Raises GetCommunityItemByGuidCompleted. The returned DataSet is reachable only through the
    ''' event argument type built here.
    ''' </summary>
    Private Sub OnGetCommunityItemByGuidOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetCommunityItemByGuidCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetCommunityItemByGuidCompleted(Me, New GetCommunityItemByGuidCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' Variant of GetCommunityItemsByType that also sends a two-part version. For example, version
    ''' 3.1 is passed as versionMajor 3 and versionMinor 1.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemsByType2", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetCommunityItemsByType2(ByVal loginKey As String, ByVal culture As String, ByVal itemType As Integer, ByVal versionMajor As Integer, ByVal versionMinor As Integer) As System.Data.DataSet
        ' itemType, versionMajor and versionMinor are all Integers, so a swap between them is not
        ' caught at compile time. Only their slot order separates them.
        Dim results() As Object = Me.Invoke("GetCommunityItemsByType2", New Object() {loginKey, culture, itemType, versionMajor, versionMinor})
        Return CType(results(0),System.Data.DataSet)
    End Function

    ''' <summary>
    ''' Forwards the five values and adds Nothing as state.
    ''' </summary>
    Public Overloads Sub GetCommunityItemsByType2Async(ByVal loginKey As String, ByVal culture As String, ByVal itemType As Integer, ByVal versionMajor As Integer, ByVal versionMinor As Integer)
        Me.GetCommunityItemsByType2Async(loginKey, culture, itemType, versionMajor, versionMinor, Nothing)
    End Sub

    Public Overloads Sub GetCommunityItemsByType2Async(ByVal loginKey As String, ByVal culture As String, ByVal itemType As Integer, ByVal versionMajor As Integer, ByVal versionMinor As Integer, ByVal userState As Object)
        ' This versioned query keeps its own callback field, separate from the unversioned
        ' GetCommunityItemsByType.
        If (Me.GetCommunityItemsByType2OperationCompleted Is Nothing) Then
            Me.GetCommunityItemsByType2OperationCompleted = AddressOf Me.OnGetCommunityItemsByType2OperationCompleted
        End If
        Me.InvokeAsync("GetCommunityItemsByType2", New Object() {loginKey, culture, itemType, versionMajor, versionMinor}, Me.GetCommunityItemsByType2OperationCompleted, userState)
    End Sub

    ''' <summary>
    ''' Completion for GetCommunityItemsByType2, returning its DataSet through
    ''' GetCommunityItemsByType2CompletedEventArgs.
    ''' </summary>
    Private Sub OnGetCommunityItemsByType2OperationCompleted(ByVal arg As Object)
        If (Not (Me.GetCommunityItemsByType2CompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetCommunityItemsByType2Completed(Me, New GetCommunityItemsByType2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' Unversioned form of the type query: only loginKey, culture and itemType are sent.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemsByType", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetCommunityItemsByType(ByVal loginKey As String, ByVal culture As String, ByVal itemType As Integer) As System.Data.DataSet
        Dim results() As Object = Me.Invoke("GetCommunityItemsByType", New Object() {loginKey, culture, itemType})
        ' The cast yields Nothing if the service returns no DataSet. Callers must check for that
        ' before reading tables.
        Return CType(results(0),System.Data.DataSet)
    End Function

    Public Overloads Sub GetCommunityItemsByTypeAsync(ByVal loginKey As String, ByVal culture As String, ByVal itemType As Integer)
        Me.GetCommunityItemsByTypeAsync(loginKey, culture, itemType, Nothing)
    End Sub

    Public Overloads Sub GetCommunityItemsByTypeAsync(ByVal loginKey As String, ByVal culture As String, ByVal itemType As Integer, ByVal userState As Object)
        ' Lazy setup of the callback field for GetCommunityItemsByType.
        If (Me.GetCommunityItemsByTypeOperationCompleted Is Nothing) Then
            Me.GetCommunityItemsByTypeOperationCompleted = AddressOf Me.OnGetCommunityItemsByTypeOperationCompleted
        End If
        Me.InvokeAsync("GetCommunityItemsByType", New Object() {loginKey, culture, itemType}, Me.GetCommunityItemsByTypeOperationCompleted, userState)
    End Sub

    ''' <summary>
    ''' Completion for GetCommunityItemsByType. Cancellation and errors arrive through the event
    ''' arguments, never as an exception from this method.
    ''' </summary>
    Private Sub OnGetCommunityItemsByTypeOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetCommunityItemsByTypeCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetCommunityItemsByTypeCompleted(Me, New GetCommunityItemsByTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' Fetches items of all types and filters only by a two-part version. For example, 2.0 is sent
    ''' as versionMajor 2 and versionMinor 0.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemsAll2", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetCommunityItemsAll2(ByVal loginKey As String, ByVal culture As String, ByVal versionMajor As Integer, ByVal versionMinor As Integer) As System.Data.DataSet
        ' Four arguments in signature order, with the version pair last.
        Dim results() As Object = Me.Invoke("GetCommunityItemsAll2", New Object() {loginKey, culture, versionMajor, versionMinor})
        Return CType(results(0),System.Data.DataSet)
    End Function

    Public Overloads Sub GetCommunityItemsAll2Async(ByVal loginKey As String, ByVal culture As String, ByVal versionMajor As Integer, ByVal versionMinor As Integer)
        Me.GetCommunityItemsAll2Async(loginKey, culture, versionMajor, versionMinor, Nothing)
    End Sub

    Public Overloads Sub GetCommunityItemsAll2Async(ByVal loginKey As String, ByVal culture As String, ByVal versionMajor As Integer, ByVal versionMinor As Integer, ByVal userState As Object)
        ' Lazy setup of the callback field for GetCommunityItemsAll2.
        If (Me.GetCommunityItemsAll2OperationCompleted Is Nothing) Then
            Me.GetCommunityItemsAll2OperationCompleted = AddressOf Me.OnGetCommunityItemsAll2OperationCompleted
        End If
        Me.InvokeAsync("GetCommunityItemsAll2", New Object() {loginKey, culture, versionMajor, versionMinor}, Me.GetCommunityItemsAll2OperationCompleted, userState)
    End Sub

    ''' <summary>
    ''' Completion for GetCommunityItemsAll2, following the pattern used throughout this class.
    ''' </summary>
    Private Sub OnGetCommunityItemsAll2OperationCompleted(ByVal arg As Object)
        If (Not (Me.GetCommunityItemsAll2CompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetCommunityItemsAll2Completed(Me, New GetCommunityItemsAll2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' Takes two version pairs, four Integers in all, after the login key and culture, and returns
    ''' the result as a DataSet.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemsAll3", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetCommunityItemsAll3(ByVal loginKey As String, ByVal culture As String, ByVal marketplaceVersionMajor As Integer, ByVal marketplaceVersionMinor As Integer, ByVal evvalinVersionMajor As Integer, ByVal evvalinVersionMinor As Integer) As System.Data.DataSet
        ' The two version pairs are positional: marketplace major and minor first, then
        ' evvalinVersionMajor and evvalinVersionMinor. Swapping the pairs still compiles but
        ' puts each version in the other's slot.
        Dim results() As Object = Me.Invoke("GetCommunityItemsAll3", New Object() {loginKey, culture, marketplaceVersionMajor, marketplaceVersionMinor, evvalinVersionMajor, evvalinVersionMinor})
        ' The result is cast to DataSet exactly as in the single-version queries, with Nothing
        ' passed through unchanged.
        Return CType(results(0),System.Data.DataSet)
    End Function

    ''' <summary>
    ''' Convenience overload with no state object, under the same single-pending-call limit as the
    ''' other overloads that pass Nothing.
    ''' </summary>
    Public Overloads Sub GetCommunityItemsAll3Async(ByVal loginKey As String, ByVal culture As String, ByVal marketplaceVersionMajor As Integer, ByVal marketplaceVersionMinor As Integer, ByVal evvalinVersionMajor As Integer, ByVal evvalinVersionMinor As Integer)
        ' Forwards to the overload that takes userState, keeping the marketplace pair ahead of the
        ' evvalin pair and adding Nothing as the seventh argument.
        Me.GetCommunityItemsAll3Async(loginKey, culture, marketplaceVersionMajor, marketplaceVersionMinor, evvalinVersionMajor, evvalinVersionMinor, Nothing)
    End Sub

End Class

End Namespace
