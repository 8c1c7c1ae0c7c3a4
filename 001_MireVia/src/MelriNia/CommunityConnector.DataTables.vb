' Calls a SOAP web service through the inherited SoapHttpClientProtocol, fetching community data
' that comes back as DataSets. Each operation has a blocking function that sends its arguments
' with Invoke and casts the first result to a DataSet, plus Async overloads that queue the same
' request with InvokeAsync. For the async path, each operation keeps a callback delegate in a
' class field, created on first use, and a private completion method. That method unwraps
' InvokeCompletedEventArgs into an operation-specific event-args object and raises the operation's
' Completed event. The shorter Async overload forwards to the longer one with Nothing as the user
' state. The name string passed to Invoke must match the attributed method's own name, because the
' base class looks up that method's serialization metadata by name.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MelriNia
    
    Partial Public Class CommunityConnector
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Starts the request without blocking; the call returns at once and the outcome arrives
        ''' later through the GetCommunityItemsAll3Completed event. The userState object is handed
        ''' back unchanged in the event args' UserState, so a handler can tell overlapping calls
        ''' apart. It is also the token that the base class's CancelAsync accepts to cancel this
        ''' particular call.
        ''' </summary>
        Public Overloads Sub GetCommunityItemsAll3Async(ByVal loginKey As String, ByVal culture As String, ByVal marketplaceVersionMajor As Integer, ByVal marketplaceVersionMinor As Integer, ByVal evvalinVersionMajor As Integer, ByVal evvalinVersionMinor As Integer, ByVal userState As Object)
            ' The callback delegate is built only on the first async call and kept in the field,
            ' so later calls reuse the same instance instead of allocating a new one each time. A
            ' field that is already set is left as it is.
            If (Me.GetCommunityItemsAll3OperationCompleted Is Nothing) Then
                Me.GetCommunityItemsAll3OperationCompleted = AddressOf Me.OnGetCommunityItemsAll3OperationCompleted
            End If
            ' The object array is sent in this exact order as the operation's parameters, so its
            ' order must match the server's parameter list; the four version Integers are boxed
            ' into it. Under the event-based async pattern, the base class posts the completion
            ' back to the synchronization context that was current at this call, for example a UI
            ' thread.
            Me.InvokeAsync("GetCommunityItemsAll3", New Object() {loginKey, culture, marketplaceVersionMajor, marketplaceVersionMinor, evvalinVersionMajor, evvalinVersionMinor}, Me.GetCommunityItemsAll3OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the base class's completion notice for every GetCommunityItemsAll3 call started
        ''' above. It is the bridge between the untyped callback argument and the strongly typed
        ''' event that callers subscribe to.
        ''' </summary>
        Private Sub OnGetCommunityItemsAll3OperationCompleted(ByVal arg As Object)
            ' In VB the hidden backing field of an event is named after the event plus "Event", so
            ' this tests whether any handler is subscribed. With no subscriber the result is
            ' dropped without notice, and so is any error or cancellation.
            If (Not (Me.GetCommunityItemsAll3CompletedEvent) Is Nothing) Then
                ' The base class always passes an InvokeCompletedEventArgs here, so this cast
                ' matches the delegate's contract.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array is passed on uncast, together with Error, Cancelled and
                ' UserState. A handler therefore has to check Error and Cancelled before it reads
                ' the returned data, because on a fault or a cancel there is no DataSet to read.
                RaiseEvent GetCommunityItemsAll3Completed(Me, New GetCommunityItemsAll3CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The attribute sets the SOAPAction header and the XML namespaces of request and response.
        ''' Literal use with Wrapped style makes the SOAP body a single element named after the
        ''' operation, holding one child element per parameter in declaration order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemsAllLatestVersions", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCommunityItemsAllLatestVersions(ByVal loginKey As String, ByVal culture As String) As System.Data.DataSet
            ' Invoke blocks the calling thread until the response arrives or the request times
            ' out. A SOAP fault from the server surfaces as a SoapException and a transport
            ' failure as a WebException; neither is caught here, so both reach the caller.
            Dim results() As Object = Me.Invoke("GetCommunityItemsAllLatestVersions", New Object() {loginKey, culture})
            ' Element zero of the results holds the operation's return value. If the response
            ' carries no DataSet the cast yields Nothing, so callers should check for Nothing
            ' before touching Tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' A convenience overload that passes Nothing as userState. Such calls cannot be cancelled
        ''' one by one through CancelAsync with a token.
        ''' </summary>
        Public Overloads Sub GetCommunityItemsAllLatestVersionsAsync(ByVal loginKey As String, ByVal culture As String)
            Me.GetCommunityItemsAllLatestVersionsAsync(loginKey, culture, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same shape as the other async starters: create the callback once, then queue the request
        ''' with only the login key and culture as arguments.
        ''' </summary>
        Public Overloads Sub GetCommunityItemsAllLatestVersionsAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            ' The null check keeps a single delegate per operation for the lifetime of this proxy
            ' instance.
            If (Me.GetCommunityItemsAllLatestVersionsOperationCompleted Is Nothing) Then
                Me.GetCommunityItemsAllLatestVersionsOperationCompleted = AddressOf Me.OnGetCommunityItemsAllLatestVersionsOperationCompleted
            End If
            ' The operation name, the argument array and the callback must all refer to
            ' GetCommunityItemsAllLatestVersions. Mixing them up would raise another operation's
            ' event with the wrong kind of result.
            Me.InvokeAsync("GetCommunityItemsAllLatestVersions", New Object() {loginKey, culture}, Me.GetCommunityItemsAllLatestVersionsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCommunityItemsAllLatestVersionsOperationCompleted(ByVal arg As Object)
            ' Nothing is raised if no handler is attached, so subscribe before starting the call
            ' to be sure of seeing the result.
            If (Not (Me.GetCommunityItemsAllLatestVersionsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Results array is wrapped in this operation's own event-args type, which
                ' keeps handlers of different operations apart even though all of them return
                ' DataSets.
                RaiseEvent GetCommunityItemsAllLatestVersionsCompleted(Me, New GetCommunityItemsAllLatestVersionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation takes the same two parameters as GetCommunityItemsAllLatestVersions but
        ''' has its own SOAPAction, so the server treats the two as separate operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemsAll", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCommunityItemsAll(ByVal loginKey As String, ByVal culture As String) As System.Data.DataSet
            ' Blocks like the other synchronous calls; only the login key and culture strings are
            ' sent.
            Dim results() As Object = Me.Invoke("GetCommunityItemsAll", New Object() {loginKey, culture})
            ' A missing result gives Nothing rather than an empty DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing user state, so completions of overlapping calls started this way
        ''' can only be told apart by their results.
        ''' </summary>
        Public Overloads Sub GetCommunityItemsAllAsync(ByVal loginKey As String, ByVal culture As String)
            Me.GetCommunityItemsAllAsync(loginKey, culture, Nothing)
        End Sub
        
        Public Overloads Sub GetCommunityItemsAllAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            If (Me.GetCommunityItemsAllOperationCompleted Is Nothing) Then
                Me.GetCommunityItemsAllOperationCompleted = AddressOf Me.OnGetCommunityItemsAllOperationCompleted
            End If
            ' The shared callback field set just above is passed as the completion delegate, which
            ' routes the result to OnGetCommunityItemsAllOperationCompleted.
            Me.InvokeAsync("GetCommunityItemsAll", New Object() {loginKey, culture}, Me.GetCommunityItemsAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCommunityItemsAllOperationCompleted(ByVal arg As Object)
            ' This uses the same subscriber test as the other completion handlers; without a
            ' subscriber the completion is ignored.
            If (Not (Me.GetCommunityItemsAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCommunityItemsAllCompleted(Me, New GetCommunityItemsAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetDataTableCommunityOldItems", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataTableCommunityOldItems(ByVal loginKey As String, ByVal culture As String) As System.Data.DataSet
            ' Sends the login key and culture, in that order, and waits for the DataSet reply.
            Dim results() As Object = Me.Invoke("GetDataTableCommunityOldItems", New Object() {loginKey, culture})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetDataTableCommunityOldItemsAsync(ByVal loginKey As String, ByVal culture As String)
            ' Delegates to the four-argument overload below with no user state.
            Me.GetDataTableCommunityOldItemsAsync(loginKey, culture, Nothing)
        End Sub
        
        Public Overloads Sub GetDataTableCommunityOldItemsAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            ' The delegate is set on the first call only; it is not cleared afterwards, so it
            ' stays assigned for the rest of the proxy's life.
            If (Me.GetDataTableCommunityOldItemsOperationCompleted Is Nothing) Then
                Me.GetDataTableCommunityOldItemsOperationCompleted = AddressOf Me.OnGetDataTableCommunityOldItemsOperationCompleted
            End If
            Me.InvokeAsync("GetDataTableCommunityOldItems", New Object() {loginKey, culture}, Me.GetDataTableCommunityOldItemsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataTableCommunityOldItemsOperationCompleted(ByVal arg As Object)
            ' The result reaches callers only through the GetDataTableCommunityOldItemsCompleted
            ' event.
            If (Not (Me.GetDataTableCommunityOldItemsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataTableCommunityOldItemsCompleted(Me, New GetDataTableCommunityOldItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetDataTableCommunityIds", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataTableCommunityIds(ByVal loginKey As String, ByVal culture As String) As System.Data.DataSet
            ' Same request shape as the other two-parameter operations; only the operation name
            ' differs.
            Dim results() As Object = Me.Invoke("GetDataTableCommunityIds", New Object() {loginKey, culture})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetDataTableCommunityIdsAsync(ByVal loginKey As String, ByVal culture As String)
            ' Convenience overload that forwards with a Nothing user state.
            Me.GetDataTableCommunityIdsAsync(loginKey, culture, Nothing)
        End Sub
        
        Public Overloads Sub GetDataTableCommunityIdsAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            If (Me.GetDataTableCommunityIdsOperationCompleted Is Nothing) Then
                Me.GetDataTableCommunityIdsOperationCompleted = AddressOf Me.OnGetDataTableCommunityIdsOperationCompleted
            End If
            ' Queues the request on the base class, which calls back through the stored delegate
            ' when it finishes.
            Me.InvokeAsync("GetDataTableCommunityIds", New Object() {loginKey, culture}, Me.GetDataTableCommunityIdsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataTableCommunityIdsOperationCompleted(ByVal arg As Object)
            ' A call whose completion arrives with no handler attached is dropped without notice.
            If (Not (Me.GetDataTableCommunityIdsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataTableCommunityIdsCompleted(Me, New GetDataTableCommunityIdsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetDataTableCommunityPreviewPics", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataTableCommunityPreviewPics(ByVal loginKey As String, ByVal culture As String) As System.Data.DataSet
            ' Blocking fetch for the preview-picture operation; it takes no key for a single item
            ' and sends only login key and culture.
            Dim results() As Object = Me.Invoke("GetDataTableCommunityPreviewPics", New Object() {loginKey, culture})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetDataTableCommunityPreviewPicsAsync(ByVal loginKey As String, ByVal culture As String)
            ' Forwards with a Nothing user state.
            Me.GetDataTableCommunityPreviewPicsAsync(loginKey, culture, Nothing)
        End Sub
        
        Public Overloads Sub GetDataTableCommunityPreviewPicsAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            If (Me.GetDataTableCommunityPreviewPicsOperationCompleted Is Nothing) Then
                Me.GetDataTableCommunityPreviewPicsOperationCompleted = AddressOf Me.OnGetDataTableCommunityPreviewPicsOperationCompleted
            End If
            ' Queues the request; the completion is marshalled back under the event-based async
            ' pattern.
            Me.InvokeAsync("GetDataTableCommunityPreviewPics", New Object() {loginKey, culture}, Me.GetDataTableCommunityPreviewPicsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataTableCommunityPreviewPicsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataTableCommunityPreviewPicsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataTableCommunityPreviewPicsCompleted(Me, New GetDataTableCommunityPreviewPicsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike its plural neighbour, this operation adds a third string parameter named guid. It
        ''' is sent as a plain string, so nothing here checks its format.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetDataTableCommunityPreviewPic", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataTableCommunityPreviewPic(ByVal loginKey As String, ByVal culture As String, ByVal guid As String) As System.Data.DataSet
            ' The guid is placed third in the array, matching the parameter order in the wrapped
            ' request element.
            Dim results() As Object = Me.Invoke("GetDataTableCommunityPreviewPic", New Object() {loginKey, culture, guid})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetDataTableCommunityPreviewPicAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String)
            ' Passes the guid through unchanged and adds Nothing as the user state.
            Me.GetDataTableCommunityPreviewPicAsync(loginKey, culture, guid, Nothing)
        End Sub
        
        Public Overloads Sub GetDataTableCommunityPreviewPicAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal userState As Object)
            If (Me.GetDataTableCommunityPreviewPicOperationCompleted Is Nothing) Then
                Me.GetDataTableCommunityPreviewPicOperationCompleted = AddressOf Me.OnGetDataTableCommunityPreviewPicOperationCompleted
            End If
            ' Because the guid is the only value that differs between calls, passing a distinct
            ' userState per guid is how a handler can match each result to its request.
            Me.InvokeAsync("GetDataTableCommunityPreviewPic", New Object() {loginKey, culture, guid}, Me.GetDataTableCommunityPreviewPicOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataTableCommunityPreviewPicOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataTableCommunityPreviewPicCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raised args carry UserState back, which is what lets the caller pair this
                ' result with the guid it asked for.
                RaiseEvent GetDataTableCommunityPreviewPicCompleted(Me, New GetDataTableCommunityPreviewPicCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetDataTableCommunityFileDownloads", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataTableCommunityFileDownloads(ByVal loginKey As String, ByVal culture As String) As System.Data.DataSet
            ' Blocking fetch with the usual two string arguments.
            Dim results() As Object = Me.Invoke("GetDataTableCommunityFileDownloads", New Object() {loginKey, culture})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetDataTableCommunityFileDownloadsAsync(ByVal loginKey As String, ByVal culture As String)
            ' Forwards with a Nothing user state.
            Me.GetDataTableCommunityFileDownloadsAsync(loginKey, culture, Nothing)
        End Sub
        
        Public Overloads Sub GetDataTableCommunityFileDownloadsAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            If (Me.GetDataTableCommunityFileDownloadsOperationCompleted Is Nothing) Then
                Me.GetDataTableCommunityFileDownloadsOperationCompleted = AddressOf Me.OnGetDataTableCommunityFileDownloadsOperationCompleted
            End If
            ' Queues the request using the lazily created callback field.
            Me.InvokeAsync("GetDataTableCommunityFileDownloads", New Object() {loginKey, culture}, Me.GetDataTableCommunityFileDownloadsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataTableCommunityFileDownloadsOperationCompleted(ByVal arg As Object)
            ' Same subscriber test as the others; results are ignored when nothing is listening.
            If (Not (Me.GetDataTableCommunityFileDownloadsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataTableCommunityFileDownloadsCompleted(Me, New GetDataTableCommunityFileDownloadsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Adds a version pair as two Integers after login key and culture. They are sent as
        ''' separate numbers, so the service gets, for example, 2 and 10 for version 2.10 rather
        ''' than a single decimal that could not tell 2.1 from 2.10.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetDataTableCommunityItemTypes2", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataTableCommunityItemTypes2(ByVal loginKey As String, ByVal culture As String, ByVal versionMajor As Integer, ByVal versionMinor As Integer) As System.Data.DataSet
            ' The four values travel in the order loginKey, culture, versionMajor, versionMinor,
            ' matching the method signature.
            Dim results() As Object = Me.Invoke("GetDataTableCommunityItemTypes2", New Object() {loginKey, culture, versionMajor, versionMinor})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetDataTableCommunityItemTypes2Async(ByVal loginKey As String, ByVal culture As String, ByVal versionMajor As Integer, ByVal versionMinor As Integer)
            ' Keeps the version pair and appends Nothing as userState.
            Me.GetDataTableCommunityItemTypes2Async(loginKey, culture, versionMajor, versionMinor, Nothing)
        End Sub
        
        Public Overloads Sub GetDataTableCommunityItemTypes2Async(ByVal loginKey As String, ByVal culture As String, ByVal versionMajor As Integer, ByVal versionMinor As Integer, ByVal userState As Object)
            If (Me.GetDataTableCommunityItemTypes2OperationCompleted Is Nothing) Then
                Me.GetDataTableCommunityItemTypes2OperationCompleted = AddressOf Me.OnGetDataTableCommunityItemTypes2OperationCompleted
            End If
            ' The boxed version numbers go into the same array as the strings; the request
            ' serializer writes them according to their declared Integer types.
            Me.InvokeAsync("GetDataTableCommunityItemTypes2", New Object() {loginKey, culture, versionMajor, versionMinor}, Me.GetDataTableCommunityItemTypes2OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataTableCommunityItemTypes2OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataTableCommunityItemTypes2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args wrap the raw Results array, as in every handler of this class.
                RaiseEvent GetDataTableCommunityItemTypes2Completed(Me, New GetDataTableCommunityItemTypes2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetDataTableCommunityItemTypes", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataTableCommunityItemTypes(ByVal loginKey As String, ByVal culture As String) As System.Data.DataSet
            ' Same request as GetDataTableCommunityItemTypes2 but without the version pair, under
            ' its own SOAPAction.
            Dim results() As Object = Me.Invoke("GetDataTableCommunityItemTypes", New Object() {loginKey, culture})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetDataTableCommunityItemTypesAsync(ByVal loginKey As String, ByVal culture As String)
            ' Forwards with a Nothing user state.
            Me.GetDataTableCommunityItemTypesAsync(loginKey, culture, Nothing)
        End Sub
        
        Public Overloads Sub GetDataTableCommunityItemTypesAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            If (Me.GetDataTableCommunityItemTypesOperationCompleted Is Nothing) Then
                Me.GetDataTableCommunityItemTypesOperationCompleted = AddressOf Me.OnGetDataTableCommunityItemTypesOperationCompleted
            End If
            ' Queues the request; the callback field set above routes the completion to
            ' OnGetDataTableCommunityItemTypesOperationCompleted.
            Me.InvokeAsync("GetDataTableCommunityItemTypes", New Object() {loginKey, culture}, Me.GetDataTableCommunityItemTypesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataTableCommunityItemTypesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataTableCommunityItemTypesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataTableCommunityItemTypesCompleted(Me, New GetDataTableCommunityItemTypesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetDataTableCommunityDependencies", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataTableCommunityDependencies(ByVal loginKey As String, ByVal culture As String) As System.Data.DataSet
            ' Blocking fetch with login key and culture.
            Dim results() As Object = Me.Invoke("GetDataTableCommunityDependencies", New Object() {loginKey, culture})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetDataTableCommunityDependenciesAsync(ByVal loginKey As String, ByVal culture As String)
            ' Forwards with a Nothing user state.
            Me.GetDataTableCommunityDependenciesAsync(loginKey, culture, Nothing)
        End Sub
        
        Public Overloads Sub GetDataTableCommunityDependenciesAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            If (Me.GetDataTableCommunityDependenciesOperationCompleted Is Nothing) Then
                Me.GetDataTableCommunityDependenciesOperationCompleted = AddressOf Me.OnGetDataTableCommunityDependenciesOperationCompleted
            End If
            ' Queues the request and returns at once.
            Me.InvokeAsync("GetDataTableCommunityDependencies", New Object() {loginKey, culture}, Me.GetDataTableCommunityDependenciesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataTableCommunityDependenciesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataTableCommunityDependenciesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataTableCommunityDependenciesCompleted(Me, New GetDataTableCommunityDependenciesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetDataTableCommunitySpecialGroups", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataTableCommunitySpecialGroups(ByVal loginKey As String, ByVal culture As String) As System.Data.DataSet
            ' Blocking fetch with login key and culture, under its own SOAPAction.
            Dim results() As Object = Me.Invoke("GetDataTableCommunitySpecialGroups", New Object() {loginKey, culture})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetDataTableCommunitySpecialGroupsAsync(ByVal loginKey As String, ByVal culture As String)
            Me.GetDataTableCommunitySpecialGroupsAsync(loginKey, culture, Nothing)
        End Sub
        
        Public Overloads Sub GetDataTableCommunitySpecialGroupsAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            If (Me.GetDataTableCommunitySpecialGroupsOperationCompleted Is Nothing) Then
                Me.GetDataTableCommunitySpecialGroupsOperationCompleted = AddressOf Me.OnGetDataTableCommunitySpecialGroupsOperationCompleted
            End If
            ' Queues the request; the completion is reported through
            ' GetDataTableCommunitySpecialGroupsCompleted.
            Me.InvokeAsync("GetDataTableCommunitySpecialGroups", New Object() {loginKey, culture}, Me.GetDataTableCommunitySpecialGroupsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataTableCommunitySpecialGroupsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataTableCommunitySpecialGroupsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataTableCommunitySpecialGroupsCompleted(Me, New GetDataTableCommunitySpecialGroupsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetDataTableCommunitySpecialGroupRequiredItems", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataTableCommunitySpecialGroupRequiredItems(ByVal loginKey As String, ByVal culture As String) As System.Data.DataSet
            ' Blocking fetch with the two string arguments.
            Dim results() As Object = Me.Invoke("GetDataTableCommunitySpecialGroupRequiredItems", New Object() {loginKey, culture})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetDataTableCommunitySpecialGroupRequiredItemsAsync(ByVal loginKey As String, ByVal culture As String)
            Me.GetDataTableCommunitySpecialGroupRequiredItemsAsync(loginKey, culture, Nothing)
        End Sub
        
        Public Overloads Sub GetDataTableCommunitySpecialGroupRequiredItemsAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            If (Me.GetDataTableCommunitySpecialGroupRequiredItemsOperationCompleted Is Nothing) Then
                ' The delegate is assigned only when the field is still Nothing.
                Me.GetDataTableCommunitySpecialGroupRequiredItemsOperationCompleted = AddressOf Me.OnGetDataTableCommunitySpecialGroupRequiredItemsOperationCompleted
            End If
            Me.InvokeAsync("GetDataTableCommunitySpecialGroupRequiredItems", New Object() {loginKey, culture}, Me.GetDataTableCommunitySpecialGroupRequiredItemsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataTableCommunitySpecialGroupRequiredItemsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataTableCommunitySpecialGroupRequiredItemsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState are passed through unchanged from the base
                ' class's args.
                RaiseEvent GetDataTableCommunitySpecialGroupRequiredItemsCompleted(Me, New GetDataTableCommunitySpecialGroupRequiredItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetDataTableCommunityFiles", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataTableCommunityFiles(ByVal loginKey As String, ByVal culture As String) As System.Data.DataSet
            ' Blocking fetch with login key and culture; as elsewhere, element zero is cast to a
            ' DataSet.
            Dim results() As Object = Me.Invoke("GetDataTableCommunityFiles", New Object() {loginKey, culture})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetDataTableCommunityFilesAsync(ByVal loginKey As String, ByVal culture As String)
            ' Forwards to the overload that takes a userState, passing Nothing, so the completion
            ' carries no caller token.
            Me.GetDataTableCommunityFilesAsync(loginKey, culture, Nothing)
        End Sub
        
    End Class
    
End Namespace
