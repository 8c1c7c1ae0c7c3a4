' Acts as the client side of a SOAP web service for community items: it adds and updates items,
' asks the server for item version numbers, finishes a preview-picture upload, reads checksums and
' uploaded-item lists grouped by approval state as DataSets, and starts a chunked download.
' Blocking methods pass an ordered argument array to the inherited Invoke and cast the first
' result. The Async overloads pass the same array to InvokeAsync along with a callback delegate
' that is cached per operation. When a request finishes, that callback turns the
' InvokeCompletedEventArgs into a Completed event, so callers get results either as a return value
' or through an event handler.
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
        ''' Forwards every argument unchanged and supplies Nothing as the user state, so the
        ''' Completed event for this call reports a UserState of Nothing and handlers cannot tell it
        ''' apart from other calls made the same way.
        ''' </summary>
        Public Overloads Sub AddCommunityItemAsync(ByVal loginKey As String, ByVal culture As String, ByVal itemTypeId As Integer, ByVal name As String, ByVal description As String, ByVal keywords As String, ByVal linktext As String, ByVal link As String, ByVal importance As Integer, ByVal version As String, ByVal iconId As Integer, ByVal minVersion As Integer, ByVal maxVersion As Integer, ByVal latestLocalDate As Date, ByVal checksum As String, ByVal deployedFlags As Integer, ByVal showToUser As Boolean, ByVal forceUpdate As Boolean, ByVal deprecated As Boolean, ByVal specialGroup As ULong, ByVal runGuid As System.Guid, ByVal termsOfService As String)
            Me.AddCommunityItemAsync(loginKey, culture, itemTypeId, name, description, keywords, linktext, link, importance, version, iconId, minVersion, maxVersion, latestLocalDate, checksum, deployedFlags, showToUser, forceUpdate, deprecated, specialGroup, runGuid, termsOfService, Nothing)
        End Sub

        Public Overloads Sub AddCommunityItemAsync(ByVal loginKey As String, ByVal culture As String, ByVal itemTypeId As Integer, ByVal name As String, ByVal description As String, ByVal keywords As String, ByVal linktext As String, ByVal link As String, ByVal importance As Integer, ByVal version As String, ByVal iconId As Integer, ByVal minVersion As Integer, ByVal maxVersion As Integer, ByVal latestLocalDate As Date, ByVal checksum As String, ByVal deployedFlags As Integer, ByVal showToUser As Boolean, ByVal forceUpdate As Boolean, ByVal deprecated As Boolean, ByVal specialGroup As ULong, ByVal runGuid As System.Guid, ByVal termsOfService As String, ByVal userState As Object)
            ' Creates the callback delegate on first use and caches it in the field, so later
            ' AddCommunityItemAsync calls reuse that one instance instead of allocating a new one
            ' each time.
            If (Me.AddCommunityItemOperationCompleted Is Nothing) Then
                Me.AddCommunityItemOperationCompleted = AddressOf Me.OnAddCommunityItemOperationCompleted
            End If
            ' The values are bound to the web method's parameters by position, so this array must
            ' follow the parameter order exactly. The name string selects the SOAP metadata of the
            ' method with that name on this proxy, so it must be kept in step with any rename.
            Me.InvokeAsync("AddCommunityItem", New Object() {loginKey, culture, itemTypeId, name, description, keywords, linktext, link, importance, version, iconId, minVersion, maxVersion, latestLocalDate, checksum, deployedFlags, showToUser, forceUpdate, deprecated, specialGroup, runGuid, termsOfService}, Me.AddCommunityItemOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' InvokeAsync calls this when the request ends, on the synchronization context that was
        ''' current when the call began (for example a UI thread), and arg is always an
        ''' InvokeCompletedEventArgs.
        ''' </summary>
        Private Sub OnAddCommunityItemOperationCompleted(ByVal arg As Object)
            ' The event's hidden backing field is Nothing when no handler is attached, and
            ' checking it skips the cast and the allocation of event args in that case.
            If (Not (Me.AddCommunityItemCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The operation returns no value, so plain AsyncCompletedEventArgs is enough. A
                ' failed or cancelled request does not throw here; it shows up only in Error or
                ' Cancelled, and handlers have to check both.
                RaiseEvent AddCommunityItemCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Literal use with the Wrapped style sends the arguments as child elements of one element
        ''' named after the operation, in the request namespace. XmlSerializer writes them from the
        ''' parameter types rather than using SOAP encoding.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/AddCommunityItemWithGuid", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Sub AddCommunityItemWithGuid(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal itemTypeId As Integer, ByVal name As String, ByVal description As String, ByVal keywords As String, ByVal linktext As String, ByVal link As String, ByVal importance As Integer, ByVal version As String, ByVal iconId As Integer, ByVal minVersion As Integer, ByVal maxVersion As Integer, ByVal latestLocalDate As Date, ByVal checksum As String, ByVal deployedFlags As Integer, ByVal showToUser As Boolean, ByVal forceUpdate As Boolean, ByVal deprecated As Boolean, ByVal specialGroup As ULong, ByVal runGuid As System.Guid, ByVal termsOfService As String)
            ' The caller's guid string goes third, between culture and itemTypeId, which is the
            ' only change from the AddCommunityItemAsync array. Invoke blocks until the response
            ' arrives and raises server faults as exceptions on the calling thread.
            Me.Invoke("AddCommunityItemWithGuid", New Object() {loginKey, culture, guid, itemTypeId, name, description, keywords, linktext, link, importance, version, iconId, minVersion, maxVersion, latestLocalDate, checksum, deployedFlags, showToUser, forceUpdate, deprecated, specialGroup, runGuid, termsOfService})
        End Sub

        ''' <summary>
        ''' Hands Nothing on as the user state. XmlSerializer writes latestLocalDate as an xsd
        ''' dateTime, specialGroup as an unsigned 64-bit value and runGuid in its string form.
        ''' </summary>
        Public Overloads Sub AddCommunityItemWithGuidAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal itemTypeId As Integer, ByVal name As String, ByVal description As String, ByVal keywords As String, ByVal linktext As String, ByVal link As String, ByVal importance As Integer, ByVal version As String, ByVal iconId As Integer, ByVal minVersion As Integer, ByVal maxVersion As Integer, ByVal latestLocalDate As Date, ByVal checksum As String, ByVal deployedFlags As Integer, ByVal showToUser As Boolean, ByVal forceUpdate As Boolean, ByVal deprecated As Boolean, ByVal specialGroup As ULong, ByVal runGuid As System.Guid, ByVal termsOfService As String)
            Me.AddCommunityItemWithGuidAsync(loginKey, culture, guid, itemTypeId, name, description, keywords, linktext, link, importance, version, iconId, minVersion, maxVersion, latestLocalDate, checksum, deployedFlags, showToUser, forceUpdate, deprecated, specialGroup, runGuid, termsOfService, Nothing)
        End Sub

        Public Overloads Sub AddCommunityItemWithGuidAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal itemTypeId As Integer, ByVal name As String, ByVal description As String, ByVal keywords As String, ByVal linktext As String, ByVal link As String, ByVal importance As Integer, ByVal version As String, ByVal iconId As Integer, ByVal minVersion As Integer, ByVal maxVersion As Integer, ByVal latestLocalDate As Date, ByVal checksum As String, ByVal deployedFlags As Integer, ByVal showToUser As Boolean, ByVal forceUpdate As Boolean, ByVal deprecated As Boolean, ByVal specialGroup As ULong, ByVal runGuid As System.Guid, ByVal termsOfService As String, ByVal userState As Object)
            ' This field is separate from the one used for the plain add, so the completions of
            ' the two operations are routed to their own handlers and never raise each other's
            ' events.
            If (Me.AddCommunityItemWithGuidOperationCompleted Is Nothing) Then
                Me.AddCommunityItemWithGuidOperationCompleted = AddressOf Me.OnAddCommunityItemWithGuidOperationCompleted
            End If
            ' Carries the same values in the same order as the blocking AddCommunityItemWithGuid,
            ' so switching between the two forms needs no change to how the arguments are built.
            Me.InvokeAsync("AddCommunityItemWithGuid", New Object() {loginKey, culture, guid, itemTypeId, name, description, keywords, linktext, link, importance, version, iconId, minVersion, maxVersion, latestLocalDate, checksum, deployedFlags, showToUser, forceUpdate, deprecated, specialGroup, runGuid, termsOfService}, Me.AddCommunityItemWithGuidOperationCompleted, userState)
        End Sub

        Private Sub OnAddCommunityItemWithGuidOperationCompleted(ByVal arg As Object)
            ' Skips the work when nobody listens; RaiseEvent would do nothing either way, but this
            ' also avoids the cast and the allocation.
            If (Not (Me.AddCommunityItemWithGuidCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddCommunityItemWithGuidCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes every field that AddCommunityItemWithGuid takes, plus itemVersion as a Long placed
        ''' between runGuid and termsOfService.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/UpdateCommunityItem", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Sub UpdateCommunityItem(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal itemTypeId As Integer, ByVal name As String, ByVal description As String, ByVal keywords As String, ByVal linktext As String, ByVal link As String, ByVal importance As Integer, ByVal version As String, ByVal iconId As Integer, ByVal minVersion As Integer, ByVal maxVersion As Integer, ByVal latestLocalDate As Date, ByVal checksum As String, ByVal deployedFlags As Integer, ByVal showToUser As Boolean, ByVal forceUpdate As Boolean, ByVal deprecated As Boolean, ByVal specialGroup As ULong, ByVal runGuid As System.Guid, ByVal itemVersion As Long, ByVal termsOfService As String)
            ' itemVersion goes twenty-third, just before termsOfService; moving it would shift the
            ' positional binding of the final argument.
            Me.Invoke("UpdateCommunityItem", New Object() {loginKey, culture, guid, itemTypeId, name, description, keywords, linktext, link, importance, version, iconId, minVersion, maxVersion, latestLocalDate, checksum, deployedFlags, showToUser, forceUpdate, deprecated, specialGroup, runGuid, itemVersion, termsOfService})
        End Sub

        Public Overloads Sub UpdateCommunityItemAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal itemTypeId As Integer, ByVal name As String, ByVal description As String, ByVal keywords As String, ByVal linktext As String, ByVal link As String, ByVal importance As Integer, ByVal version As String, ByVal iconId As Integer, ByVal minVersion As Integer, ByVal maxVersion As Integer, ByVal latestLocalDate As Date, ByVal checksum As String, ByVal deployedFlags As Integer, ByVal showToUser As Boolean, ByVal forceUpdate As Boolean, ByVal deprecated As Boolean, ByVal specialGroup As ULong, ByVal runGuid As System.Guid, ByVal itemVersion As Long, ByVal termsOfService As String)
            ' Passes itemVersion through unchanged. It is the same Long type that
            ' GetNewItemVersion returns.
            Me.UpdateCommunityItemAsync(loginKey, culture, guid, itemTypeId, name, description, keywords, linktext, link, importance, version, iconId, minVersion, maxVersion, latestLocalDate, checksum, deployedFlags, showToUser, forceUpdate, deprecated, specialGroup, runGuid, itemVersion, termsOfService, Nothing)
        End Sub

        Public Overloads Sub UpdateCommunityItemAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal itemTypeId As Integer, ByVal name As String, ByVal description As String, ByVal keywords As String, ByVal linktext As String, ByVal link As String, ByVal importance As Integer, ByVal version As String, ByVal iconId As Integer, ByVal minVersion As Integer, ByVal maxVersion As Integer, ByVal latestLocalDate As Date, ByVal checksum As String, ByVal deployedFlags As Integer, ByVal showToUser As Boolean, ByVal forceUpdate As Boolean, ByVal deprecated As Boolean, ByVal specialGroup As ULong, ByVal runGuid As System.Guid, ByVal itemVersion As Long, ByVal termsOfService As String, ByVal userState As Object)
            If (Me.UpdateCommunityItemOperationCompleted Is Nothing) Then
                Me.UpdateCommunityItemOperationCompleted = AddressOf Me.OnUpdateCommunityItemOperationCompleted
            End If
            ' Uses its own cached delegate, so an outstanding update and an outstanding add report
            ' through different events even when they are in flight at the same time.
            Me.InvokeAsync("UpdateCommunityItem", New Object() {loginKey, culture, guid, itemTypeId, name, description, keywords, linktext, link, importance, version, iconId, minVersion, maxVersion, latestLocalDate, checksum, deployedFlags, showToUser, forceUpdate, deprecated, specialGroup, runGuid, itemVersion, termsOfService}, Me.UpdateCommunityItemOperationCompleted, userState)
        End Sub

        Private Sub OnUpdateCommunityItemOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateCommunityItemCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The update returns nothing, so only Error, Cancelled and UserState reach the
                ' handler.
                RaiseEvent UpdateCommunityItemCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends only the login key, the culture and the item GUID, and gets back a single Long.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetNewItemVersion", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function GetNewItemVersion(ByVal loginKey As String, ByVal culture As String, ByVal itemGUID As String) As Long
            ' The result array holds the response values in order. With a function return and no
            ' ByRef parameters, it holds just the return value at index 0.
            Dim results() As Object = Me.Invoke("GetNewItemVersion", New Object() {loginKey, culture, itemGUID})
            ' CType converts the deserialized value to Long. If the element were Nothing, the VB
            ' conversion would give 0 rather than throwing.
            Return CType(results(0), Long)
        End Function

        Public Overloads Sub GetNewItemVersionAsync(ByVal loginKey As String, ByVal culture As String, ByVal itemGUID As String)
            ' Forwards the call with Nothing as the user state.
            Me.GetNewItemVersionAsync(loginKey, culture, itemGUID, Nothing)
        End Sub

        Public Overloads Sub GetNewItemVersionAsync(ByVal loginKey As String, ByVal culture As String, ByVal itemGUID As String, ByVal userState As Object)
            If (Me.GetNewItemVersionOperationCompleted Is Nothing) Then
                Me.GetNewItemVersionOperationCompleted = AddressOf Me.OnGetNewItemVersionOperationCompleted
            End If
            ' The argument array matches the blocking form element for element, so both forms
            ' produce the same request body.
            Me.InvokeAsync("GetNewItemVersion", New Object() {loginKey, culture, itemGUID}, Me.GetNewItemVersionOperationCompleted, userState)
        End Sub

        Private Sub OnGetNewItemVersionOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetNewItemVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Unlike the void operations, this passes the whole Results array into its own
                ' args type, and the handler reads the version from the event instead of from a
                ' return value.
                RaiseEvent GetNewItemVersionCompleted(Me, New GetNewItemVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' table and guidColumn are sent as plain strings exactly as given; nothing in this method
        ''' changes or checks them before they go on the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetNewItemVersionByTable", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function GetNewItemVersionByTable(ByVal loginKey As String, ByVal culture As String, ByVal table As String, ByVal guidColumn As String, ByVal itemGUID As String) As Long
            ' The argument order is table, then guidColumn, then itemGUID, matching the parameter
            ' list.
            Dim results() As Object = Me.Invoke("GetNewItemVersionByTable", New Object() {loginKey, culture, table, guidColumn, itemGUID})
            ' Uses the same conversion as GetNewItemVersion, so a Nothing result would also come
            ' back as 0.
            Return CType(results(0), Long)
        End Function

        Public Overloads Sub GetNewItemVersionByTableAsync(ByVal loginKey As String, ByVal culture As String, ByVal table As String, ByVal guidColumn As String, ByVal itemGUID As String)
            Me.GetNewItemVersionByTableAsync(loginKey, culture, table, guidColumn, itemGUID, Nothing)
        End Sub

        Public Overloads Sub GetNewItemVersionByTableAsync(ByVal loginKey As String, ByVal culture As String, ByVal table As String, ByVal guidColumn As String, ByVal itemGUID As String, ByVal userState As Object)
            If (Me.GetNewItemVersionByTableOperationCompleted Is Nothing) Then
                Me.GetNewItemVersionByTableOperationCompleted = AddressOf Me.OnGetNewItemVersionByTableOperationCompleted
            End If
            ' The completion goes through a delegate separate from GetNewItemVersion's, so the two
            ' version queries raise different events.
            Me.InvokeAsync("GetNewItemVersionByTable", New Object() {loginKey, culture, table, guidColumn, itemGUID}, Me.GetNewItemVersionByTableOperationCompleted, userState)
        End Sub

        Private Sub OnGetNewItemVersionByTableOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetNewItemVersionByTableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is passed on so the returned Long can be read inside the handler.
                RaiseEvent GetNewItemVersionByTableCompleted(Me, New GetNewItemVersionByTableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' uploadId is ByRef: the caller's current value is sent in the request and then
        ''' overwritten by the value the response returns.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/SavePreviewPictureEnd", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Sub SavePreviewPictureEnd(ByVal loginKey As String, ByVal culture As String, ByVal uploadGuid As String, ByRef uploadId As Integer, ByVal checkSum As String)
            ' uploadId is sent fourth, carrying whatever value the caller's variable holds at the
            ' time of the call.
            Dim results() As Object = Me.Invoke("SavePreviewPictureEnd", New Object() {loginKey, culture, uploadGuid, uploadId, checkSum})
            ' The Sub has no return value, so results(0) is the first ByRef value, the new
            ' uploadId. For example, if a caller passes 0 and the response carries 17, the
            ' caller's variable holds 17 after the call.
            uploadId = CType(results(0), Integer)
        End Sub

        ''' <summary>
        ''' Here uploadId is ByVal, so the caller's variable is never updated, and the value the
        ''' server returns reaches the caller only through the Completed event args.
        ''' </summary>
        Public Overloads Sub SavePreviewPictureEndAsync(ByVal loginKey As String, ByVal culture As String, ByVal uploadGuid As String, ByVal uploadId As Integer, ByVal checkSum As String)
            Me.SavePreviewPictureEndAsync(loginKey, culture, uploadGuid, uploadId, checkSum, Nothing)
        End Sub

        Public Overloads Sub SavePreviewPictureEndAsync(ByVal loginKey As String, ByVal culture As String, ByVal uploadGuid As String, ByVal uploadId As Integer, ByVal checkSum As String, ByVal userState As Object)
            If (Me.SavePreviewPictureEndOperationCompleted Is Nothing) Then
                Me.SavePreviewPictureEndOperationCompleted = AddressOf Me.OnSavePreviewPictureEndOperationCompleted
            End If
            ' The array holds the uploadId value as it was when the call was made; later changes
            ' to the caller's variable do not affect the request.
            Me.InvokeAsync("SavePreviewPictureEnd", New Object() {loginKey, culture, uploadGuid, uploadId, checkSum}, Me.SavePreviewPictureEndOperationCompleted, userState)
        End Sub

        Private Sub OnSavePreviewPictureEndOperationCompleted(ByVal arg As Object)
            If (Not (Me.SavePreviewPictureEndCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The response values are wrapped in a dedicated args type, which is where the
                ' returned uploadId becomes available.
                RaiseEvent SavePreviewPictureEndCompleted(Me, New SavePreviewPictureEndCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Returns a DataSet that XmlSerializer rebuilds from the response, including the schema
        ''' the server sends with it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetUploadedItemChecksums", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function GetUploadedItemChecksums(ByVal loginKey As String, ByVal culture As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetUploadedItemChecksums", New Object() {loginKey, culture})
            ' If the returned element is Nothing, the CType cast leaves it as Nothing rather than
            ' producing an empty DataSet, so callers must check for it.
            Return CType(results(0), System.Data.DataSet)
        End Function

        Public Overloads Sub GetUploadedItemChecksumsAsync(ByVal loginKey As String, ByVal culture As String)
            ' Forwards the call with no user state.
            Me.GetUploadedItemChecksumsAsync(loginKey, culture, Nothing)
        End Sub

        Public Overloads Sub GetUploadedItemChecksumsAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            If (Me.GetUploadedItemChecksumsOperationCompleted Is Nothing) Then
                Me.GetUploadedItemChecksumsOperationCompleted = AddressOf Me.OnGetUploadedItemChecksumsOperationCompleted
            End If
            ' Sends only the login key and the culture; which rows come back is decided entirely
            ' on the server side.
            Me.InvokeAsync("GetUploadedItemChecksums", New Object() {loginKey, culture}, Me.GetUploadedItemChecksumsOperationCompleted, userState)
        End Sub

        Private Sub OnGetUploadedItemChecksumsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUploadedItemChecksumsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler receives the DataSet through Results wrapped in its own args type,
                ' not as a return value.
                RaiseEvent GetUploadedItemChecksumsCompleted(Me, New GetUploadedItemChecksumsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' This method and the rejected and approved variants below differ only in the operation
        ''' name. All three send loginKey and culture and return a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetUploadedItemsAwaitingApprovalWithoutData", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function GetUploadedItemsAwaitingApprovalWithoutData(ByVal loginKey As String, ByVal culture As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetUploadedItemsAwaitingApprovalWithoutData", New Object() {loginKey, culture})
            ' A Nothing result stays Nothing after the cast.
            Return CType(results(0), System.Data.DataSet)
        End Function

        Public Overloads Sub GetUploadedItemsAwaitingApprovalWithoutDataAsync(ByVal loginKey As String, ByVal culture As String)
            Me.GetUploadedItemsAwaitingApprovalWithoutDataAsync(loginKey, culture, Nothing)
        End Sub

        Public Overloads Sub GetUploadedItemsAwaitingApprovalWithoutDataAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            If (Me.GetUploadedItemsAwaitingApprovalWithoutDataOperationCompleted Is Nothing) Then
                Me.GetUploadedItemsAwaitingApprovalWithoutDataOperationCompleted = AddressOf Me.OnGetUploadedItemsAwaitingApprovalWithoutDataOperationCompleted
            End If
            ' Its completion goes to its own cached callback, so results for the three
            ' approval-state lists never reach one another's handlers.
            Me.InvokeAsync("GetUploadedItemsAwaitingApprovalWithoutData", New Object() {loginKey, culture}, Me.GetUploadedItemsAwaitingApprovalWithoutDataOperationCompleted, userState)
        End Sub

        Private Sub OnGetUploadedItemsAwaitingApprovalWithoutDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUploadedItemsAwaitingApprovalWithoutDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataSet reaches the handler inside Results.
                RaiseEvent GetUploadedItemsAwaitingApprovalWithoutDataCompleted(Me, New GetUploadedItemsAwaitingApprovalWithoutDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetUploadedItemsRejectedWithoutData", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function GetUploadedItemsRejectedWithoutData(ByVal loginKey As String, ByVal culture As String) As System.Data.DataSet
            ' The only difference from the awaiting-approval call is the operation name; the
            ' response is handled the same way.
            Dim results() As Object = Me.Invoke("GetUploadedItemsRejectedWithoutData", New Object() {loginKey, culture})
            Return CType(results(0), System.Data.DataSet)
        End Function

        Public Overloads Sub GetUploadedItemsRejectedWithoutDataAsync(ByVal loginKey As String, ByVal culture As String)
            Me.GetUploadedItemsRejectedWithoutDataAsync(loginKey, culture, Nothing)
        End Sub

        Public Overloads Sub GetUploadedItemsRejectedWithoutDataAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            If (Me.GetUploadedItemsRejectedWithoutDataOperationCompleted Is Nothing) Then
                Me.GetUploadedItemsRejectedWithoutDataOperationCompleted = AddressOf Me.OnGetUploadedItemsRejectedWithoutDataOperationCompleted
            End If
            ' Uses a completion delegate separate from the other list queries.
            Me.InvokeAsync("GetUploadedItemsRejectedWithoutData", New Object() {loginKey, culture}, Me.GetUploadedItemsRejectedWithoutDataOperationCompleted, userState)
        End Sub

        Private Sub OnGetUploadedItemsRejectedWithoutDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUploadedItemsRejectedWithoutDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps Results so the handler can read the rejected-items DataSet.
                RaiseEvent GetUploadedItemsRejectedWithoutDataCompleted(Me, New GetUploadedItemsRejectedWithoutDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetUploadedItemsApprovedWithoutData", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function GetUploadedItemsApprovedWithoutData(ByVal loginKey As String, ByVal culture As String) As System.Data.DataSet
            ' Sends the same two values as the other list queries, under the approved-items
            ' operation name.
            Dim results() As Object = Me.Invoke("GetUploadedItemsApprovedWithoutData", New Object() {loginKey, culture})
            Return CType(results(0), System.Data.DataSet)
        End Function

        Public Overloads Sub GetUploadedItemsApprovedWithoutDataAsync(ByVal loginKey As String, ByVal culture As String)
            Me.GetUploadedItemsApprovedWithoutDataAsync(loginKey, culture, Nothing)
        End Sub

        Public Overloads Sub GetUploadedItemsApprovedWithoutDataAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            If (Me.GetUploadedItemsApprovedWithoutDataOperationCompleted Is Nothing) Then
                Me.GetUploadedItemsApprovedWithoutDataOperationCompleted = AddressOf Me.OnGetUploadedItemsApprovedWithoutDataOperationCompleted
            End If
            ' Like the other list queries, a request is started only through InvokeAsync, and the
            ' DataSet arrives later through GetUploadedItemsApprovedWithoutDataCompleted.
            Me.InvokeAsync("GetUploadedItemsApprovedWithoutData", New Object() {loginKey, culture}, Me.GetUploadedItemsApprovedWithoutDataOperationCompleted, userState)
        End Sub

        Private Sub OnGetUploadedItemsApprovedWithoutDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUploadedItemsApprovedWithoutDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps Results so the handler can read the approved-items DataSet.
                RaiseEvent GetUploadedItemsApprovedWithoutDataCompleted(Me, New GetUploadedItemsApprovedWithoutDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Starts a download of the item identified by id under a transfer GUID string that the
        ''' caller supplies, and returns a ChunkedTransferInfo that XmlSerializer builds from the
        ''' response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/StartGetUploadedItemChunkedDownload", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function StartGetUploadedItemChunkedDownload(ByVal loginKey As String, ByVal culture As String, ByVal id As Integer, ByVal transferGuid As String) As ChunkedTransferInfo
            ' id goes third and transferGuid fourth, matching the parameter order.
            Dim results() As Object = Me.Invoke("StartGetUploadedItemChunkedDownload", New Object() {loginKey, culture, id, transferGuid})
            ' The cast yields Nothing if the response carries no element, so callers must check
            ' the result before using it.
            Return CType(results(0), ChunkedTransferInfo)
        End Function

        Public Overloads Sub StartGetUploadedItemChunkedDownloadAsync(ByVal loginKey As String, ByVal culture As String, ByVal id As Integer, ByVal transferGuid As String)
            ' Forwards the call with Nothing as the user state.
            Me.StartGetUploadedItemChunkedDownloadAsync(loginKey, culture, id, transferGuid, Nothing)
        End Sub

        Public Overloads Sub StartGetUploadedItemChunkedDownloadAsync(ByVal loginKey As String, ByVal culture As String, ByVal id As Integer, ByVal transferGuid As String, ByVal userState As Object)
            ' The completion delegate is created once, on the first async start, and then reused.
            If (Me.StartGetUploadedItemChunkedDownloadOperationCompleted Is Nothing) Then
                Me.StartGetUploadedItemChunkedDownloadOperationCompleted = AddressOf Me.OnStartGetUploadedItemChunkedDownloadOperationCompleted
            End If
            ' The result comes back later through the callback set above, not as a return value
            ' from this call.
            Me.InvokeAsync("StartGetUploadedItemChunkedDownload", New Object() {loginKey, culture, id, transferGuid}, Me.StartGetUploadedItemChunkedDownloadOperationCompleted, userState)
        End Sub
    End Class

End Namespace
