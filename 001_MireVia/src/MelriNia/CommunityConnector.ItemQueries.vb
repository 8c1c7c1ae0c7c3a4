' Sends item and dataset queries to a remote SOAP service and returns its replies, with each
' operation offered as a blocking call and as an event-based call. A blocking call packs its
' arguments, in declared order, into an object array. It passes that array and the operation name
' to the inherited Invoke, then casts the first element of the returned array to the declared
' type. An async call first stores a callback delegate in that operation's own field, creating it
' only once. It then hands the same argument array, plus a caller-chosen userState, to
' InvokeAsync. When the reply arrives, the callback unpacks the completion arguments and raises
' the operation's Completed event, but only if a handler is attached; Option Strict Off lets
' implicit conversions through, though every result here is still cast explicitly.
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
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetDatasetWithColumnsOrderByGroupBy", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDatasetWithColumnsOrderByGroupBy(ByVal loginKey As String, ByVal culture As String, ByVal tableName As String, ByVal columnNameArray() As String, ByVal orderBy As String, ByVal desc As Boolean, ByVal groupBy As String) As System.Data.DataSet
            ' Invoke finds the client method with this name and reads its SOAP attribute and
            ' parameter list, matching the array by position, so the values must appear in exactly
            ' the declared parameter order; a SOAP fault or transport failure surfaces here as an
            ' exception, not as a result.
            Dim results() As Object = Me.Invoke("GetDatasetWithColumnsOrderByGroupBy", New Object() {loginKey, culture, tableName, columnNameArray, orderBy, desc, groupBy})
            ' Element zero of the results holds the return value, here the deserialized DataSet;
            ' CType leaves Nothing as Nothing, so an empty reply reaches the caller as Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDatasetWithColumnsOrderByGroupByAsync(ByVal loginKey As String, ByVal culture As String, ByVal tableName As String, ByVal columnNameArray() As String, ByVal orderBy As String, ByVal desc As Boolean, ByVal groupBy As String)
            ' Forwards with userState Nothing; the inherited async machinery needs a distinct
            ' state object for each call outstanding at the same time, so start concurrent calls
            ' through the overload that takes userState.
            Me.GetDatasetWithColumnsOrderByGroupByAsync(loginKey, culture, tableName, columnNameArray, orderBy, desc, groupBy, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDatasetWithColumnsOrderByGroupByAsync(ByVal loginKey As String, ByVal culture As String, ByVal tableName As String, ByVal columnNameArray() As String, ByVal orderBy As String, ByVal desc As Boolean, ByVal groupBy As String, ByVal userState As Object)
            ' The callback delegate is created on the first async call and reused by every later
            ' one, so AddressOf does not build a fresh delegate per call.
            If (Me.GetDatasetWithColumnsOrderByGroupByOperationCompleted Is Nothing) Then
                ' The stored delegate points at the private handler below, which turns the raw
                ' completion into this operation's typed event.
                Me.GetDatasetWithColumnsOrderByGroupByOperationCompleted = AddressOf Me.OnGetDatasetWithColumnsOrderByGroupByOperationCompleted
            End If
            ' InvokeAsync returns at once; the callback later runs on the synchronization context
            ' captured at this call, so in a UI application the Completed event arrives on the
            ' thread that started the request.
            Me.InvokeAsync("GetDatasetWithColumnsOrderByGroupBy", New Object() {loginKey, culture, tableName, columnNameArray, orderBy, desc, groupBy}, Me.GetDatasetWithColumnsOrderByGroupByOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the completion data as a plain Object because it is invoked through a
        ''' SendOrPostCallback, which is why the argument is cast before use.
        ''' </summary>
        Private Sub OnGetDatasetWithColumnsOrderByGroupByOperationCompleted(ByVal arg As Object)
            ' The compiler-generated event backing field is Nothing while no handler is attached,
            ' and in that case the outcome, including any error, is dropped without notice.
            If (Not (Me.GetDatasetWithColumnsOrderByGroupByCompletedEvent) Is Nothing) Then
                ' The cast assumes the async machinery always posts InvokeCompletedEventArgs here,
                ' since this handler is only ever registered through InvokeAsync.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw Results array is passed on unchanged, so the typed args class reads the
                ' DataSet from element zero; Error carries the exception the blocking form would
                ' have thrown, and Cancelled is set after CancelAsync.
                RaiseEvent GetDatasetWithColumnsOrderByGroupByCompleted(Me, New GetDatasetWithColumnsOrderByGroupByCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemScriptSQL", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCommunityItemScriptSQL(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal getUpdateStatement As Boolean) As String
            ' The item guid travels as text rather than as a Guid, so its format is not checked on
            ' this side; getUpdateStatement is sent as a boolean in the last slot.
            Dim results() As Object = Me.Invoke("GetCommunityItemScriptSQL", New Object() {loginKey, culture, guid, getUpdateStatement})
            ' A String result needs no conversion beyond the cast; a missing reply stays Nothing
            ' rather than becoming an empty string.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCommunityItemScriptSQLAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal getUpdateStatement As Boolean)
            ' Same forwarding as the other short overloads: the call goes out with no state object
            ' to tell it apart from others.
            Me.GetCommunityItemScriptSQLAsync(loginKey, culture, guid, getUpdateStatement, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCommunityItemScriptSQLAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal getUpdateStatement As Boolean, ByVal userState As Object)
            ' Each operation keeps its own callback field, so the first async call here
            ' initializes only this operation's delegate and leaves the others untouched.
            If (Me.GetCommunityItemScriptSQLOperationCompleted Is Nothing) Then
                ' Binds the handler that raises GetCommunityItemScriptSQLCompleted once the reply
                ' is in.
                Me.GetCommunityItemScriptSQLOperationCompleted = AddressOf Me.OnGetCommunityItemScriptSQLOperationCompleted
            End If
            ' The argument array mirrors the blocking call exactly, so the synchronous and
            ' asynchronous forms send identical requests.
            Me.InvokeAsync("GetCommunityItemScriptSQL", New Object() {loginKey, culture, guid, getUpdateStatement}, Me.GetCommunityItemScriptSQLOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once per completed async call of this operation, whether it succeeded, failed or
        ''' was cancelled.
        ''' </summary>
        Private Sub OnGetCommunityItemScriptSQLOperationCompleted(ByVal arg As Object)
            ' Without a subscriber the script text, or the error, is never surfaced.
            If (Not (Me.GetCommunityItemScriptSQLCompletedEvent) Is Nothing) Then
                ' Unpacks the generic completion data so the typed args can be built from its four
                ' parts.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The script string sits in element zero of Results; the args class exposes it
                ' typed, while UserState lets the caller match the reply to its request.
                RaiseEvent GetCommunityItemScriptSQLCompleted(Me, New GetCommunityItemScriptSQLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemScriptSQL2", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCommunityItemScriptSQL2(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal itemVersion As Long, ByVal getUpdateStatement As Boolean) As String
            ' Differs from GetCommunityItemScriptSQL only by itemVersion in the fourth slot;
            ' moving it would shift getUpdateStatement into the wrong position and break
            ' serialization against the declared types.
            Dim results() As Object = Me.Invoke("GetCommunityItemScriptSQL2", New Object() {loginKey, culture, guid, itemVersion, getUpdateStatement})
            ' The returned script is handed back as is, or as Nothing when the reply holds no
            ' value.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCommunityItemScriptSQL2Async(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal itemVersion As Long, ByVal getUpdateStatement As Boolean)
            ' Starts the versioned script request with no state object, so its completion cannot
            ' be told apart from another such call.
            Me.GetCommunityItemScriptSQL2Async(loginKey, culture, guid, itemVersion, getUpdateStatement, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCommunityItemScriptSQL2Async(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal itemVersion As Long, ByVal getUpdateStatement As Boolean, ByVal userState As Object)
            ' The lazily built delegate is shared by every async call to this operation on this
            ' instance.
            If (Me.GetCommunityItemScriptSQL2OperationCompleted Is Nothing) Then
                ' Points the stored callback at the handler that raises
                ' GetCommunityItemScriptSQL2Completed.
                Me.GetCommunityItemScriptSQL2OperationCompleted = AddressOf Me.OnGetCommunityItemScriptSQL2OperationCompleted
            End If
            ' itemVersion goes out as a 64-bit value, matching the Long parameter of the blocking
            ' form.
            Me.InvokeAsync("GetCommunityItemScriptSQL2", New Object() {loginKey, culture, guid, itemVersion, getUpdateStatement}, Me.GetCommunityItemScriptSQL2OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the versioned script request; it only forwards, with no retry or
        ''' error handling of its own.
        ''' </summary>
        Private Sub OnGetCommunityItemScriptSQL2OperationCompleted(ByVal arg As Object)
            ' An unsubscribed event means the result is silently lost, so callers must attach a
            ' handler before starting the call.
            If (Not (Me.GetCommunityItemScriptSQL2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState are copied straight from the completion data into
                ' the typed args.
                RaiseEvent GetCommunityItemScriptSQL2Completed(Me, New GetCommunityItemScriptSQL2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemSimpleNoGuidByGuid", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCommunityItemSimpleNoGuidByGuid(ByVal loginKey As String, ByVal culture As String, ByVal tableName As String, ByVal idColumn As String, ByVal guid As String, ByVal selectColumns() As String) As System.Data.DataSet
            ' tableName, idColumn and selectColumns are sent as plain strings and a string array;
            ' nothing here checks them against any schema, so a wrong name shows up only as a
            ' fault thrown by Invoke.
            Dim results() As Object = Me.Invoke("GetCommunityItemSimpleNoGuidByGuid", New Object() {loginKey, culture, tableName, idColumn, guid, selectColumns})
            ' The DataSet built from the reply is returned directly; the caller gets whatever
            ' tables and columns the service sent.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCommunityItemSimpleNoGuidByGuidAsync(ByVal loginKey As String, ByVal culture As String, ByVal tableName As String, ByVal idColumn As String, ByVal guid As String, ByVal selectColumns() As String)
            ' Forwards the six query arguments unchanged and adds a Nothing state.
            Me.GetCommunityItemSimpleNoGuidByGuidAsync(loginKey, culture, tableName, idColumn, guid, selectColumns, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCommunityItemSimpleNoGuidByGuidAsync(ByVal loginKey As String, ByVal culture As String, ByVal tableName As String, ByVal idColumn As String, ByVal guid As String, ByVal selectColumns() As String, ByVal userState As Object)
            ' Tests this operation's own delegate field; a Nothing value means no async call to it
            ' has been made yet on this instance.
            If (Me.GetCommunityItemSimpleNoGuidByGuidOperationCompleted Is Nothing) Then
                Me.GetCommunityItemSimpleNoGuidByGuidOperationCompleted = AddressOf Me.OnGetCommunityItemSimpleNoGuidByGuidOperationCompleted
            End If
            ' selectColumns is passed by reference inside the object array, so it should not be
            ' changed by the caller until the request has been serialized.
            Me.InvokeAsync("GetCommunityItemSimpleNoGuidByGuid", New Object() {loginKey, culture, tableName, idColumn, guid, selectColumns}, Me.GetCommunityItemSimpleNoGuidByGuidOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the completion into GetCommunityItemSimpleNoGuidByGuidCompleted for any
        ''' attached handlers.
        ''' </summary>
        Private Sub OnGetCommunityItemSimpleNoGuidByGuidOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCommunityItemSimpleNoGuidByGuidCompletedEvent) Is Nothing) Then
                ' The cast cannot fail for callbacks registered through InvokeAsync, which always
                ' supplies InvokeCompletedEventArgs.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataSet reaches the handler through element zero of Results; when Error is
                ' set, reading the result in the typed args is not meaningful.
                RaiseEvent GetCommunityItemSimpleNoGuidByGuidCompleted(Me, New GetCommunityItemSimpleNoGuidByGuidCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemSimpleByGuid", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCommunityItemSimpleByGuid(ByVal loginKey As String, ByVal culture As String, ByVal tableName As String, ByVal guidColumn As String, ByVal guid As String, ByVal selectColumns() As String, ByVal itemVersion As Long) As System.Data.DataSet
            ' Takes guidColumn where the variant above takes idColumn, and adds itemVersion as the
            ' last argument.
            Dim results() As Object = Me.Invoke("GetCommunityItemSimpleByGuid", New Object() {loginKey, culture, tableName, guidColumn, guid, selectColumns, itemVersion})
            ' Same cast as the other dataset queries: the first element of the reply becomes the
            ' returned DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCommunityItemSimpleByGuidAsync(ByVal loginKey As String, ByVal culture As String, ByVal tableName As String, ByVal guidColumn As String, ByVal guid As String, ByVal selectColumns() As String, ByVal itemVersion As Long)
            ' Keeps the seven arguments in declared order and appends a Nothing state.
            Me.GetCommunityItemSimpleByGuidAsync(loginKey, culture, tableName, guidColumn, guid, selectColumns, itemVersion, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCommunityItemSimpleByGuidAsync(ByVal loginKey As String, ByVal culture As String, ByVal tableName As String, ByVal guidColumn As String, ByVal guid As String, ByVal selectColumns() As String, ByVal itemVersion As Long, ByVal userState As Object)
            ' Delegate creation happens once per instance; later calls skip this block.
            If (Me.GetCommunityItemSimpleByGuidOperationCompleted Is Nothing) Then
                Me.GetCommunityItemSimpleByGuidOperationCompleted = AddressOf Me.OnGetCommunityItemSimpleByGuidOperationCompleted
            End If
            ' itemVersion is the final value in the array, matching its position in the blocking
            ' signature.
            Me.InvokeAsync("GetCommunityItemSimpleByGuid", New Object() {loginKey, culture, tableName, guidColumn, guid, selectColumns, itemVersion}, Me.GetCommunityItemSimpleByGuidOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetCommunityItemSimpleByGuidCompleted once the async request finishes.
        ''' </summary>
        Private Sub OnGetCommunityItemSimpleByGuidOperationCompleted(ByVal arg As Object)
            ' Nothing is raised, and nothing is reported, while no handler is attached.
            If (Not (Me.GetCommunityItemSimpleByGuidCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A fresh typed args object is built for each completion, carrying the caller's
                ' UserState back unchanged.
                RaiseEvent GetCommunityItemSimpleByGuidCompleted(Me, New GetCommunityItemSimpleByGuidCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemSimpleAttemptByGuid", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCommunityItemSimpleAttemptByGuid(ByVal loginKey As String, ByVal culture As String, ByVal tableName As String, ByVal idColumn As String, ByVal guid As String, ByVal selectColumns() As String, ByVal guidColumn As String, ByVal itemVersion As Long) As System.Data.DataSet
            ' Carries both idColumn and guidColumn, separated by guid and selectColumns, so each
            ' must stay in its exact slot; swapping the two column names would still serialize but
            ' would send the wrong values.
            Dim results() As Object = Me.Invoke("GetCommunityItemSimpleAttemptByGuid", New Object() {loginKey, culture, tableName, idColumn, guid, selectColumns, guidColumn, itemVersion})
            ' Returns the DataSet from element zero, or Nothing if the reply has none.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCommunityItemSimpleAttemptByGuidAsync(ByVal loginKey As String, ByVal culture As String, ByVal tableName As String, ByVal idColumn As String, ByVal guid As String, ByVal selectColumns() As String, ByVal guidColumn As String, ByVal itemVersion As Long)
            ' Forwards all eight arguments with a Nothing state.
            Me.GetCommunityItemSimpleAttemptByGuidAsync(loginKey, culture, tableName, idColumn, guid, selectColumns, guidColumn, itemVersion, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCommunityItemSimpleAttemptByGuidAsync(ByVal loginKey As String, ByVal culture As String, ByVal tableName As String, ByVal idColumn As String, ByVal guid As String, ByVal selectColumns() As String, ByVal guidColumn As String, ByVal itemVersion As Long, ByVal userState As Object)
            ' Same lazy initialization as the other operations, kept in this operation's own
            ' field.
            If (Me.GetCommunityItemSimpleAttemptByGuidOperationCompleted Is Nothing) Then
                Me.GetCommunityItemSimpleAttemptByGuidOperationCompleted = AddressOf Me.OnGetCommunityItemSimpleAttemptByGuidOperationCompleted
            End If
            ' The array repeats the blocking call's eight values in the same order, so both forms
            ' send the same request.
            Me.InvokeAsync("GetCommunityItemSimpleAttemptByGuid", New Object() {loginKey, culture, tableName, idColumn, guid, selectColumns, guidColumn, itemVersion}, Me.GetCommunityItemSimpleAttemptByGuidOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the attempt-style lookup.
        ''' </summary>
        Private Sub OnGetCommunityItemSimpleAttemptByGuidOperationCompleted(ByVal arg As Object)
            ' With no subscriber the outcome is dropped, so errors from this call go unseen.
            If (Not (Me.GetCommunityItemSimpleAttemptByGuidCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState move into the typed args without any
                ' inspection here.
                RaiseEvent GetCommunityItemSimpleAttemptByGuidCompleted(Me, New GetCommunityItemSimpleAttemptByGuidCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemAllVersions", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCommunityItemAllVersions(ByVal loginKey As String, ByVal culture As String, ByVal guid As String) As System.Data.DataSet
            ' Only the login key, culture and guid text are sent; the DataSet that comes back
            ' holds whatever version rows the service returns for that item.
            Dim results() As Object = Me.Invoke("GetCommunityItemAllVersions", New Object() {loginKey, culture, guid})
            ' Element zero is cast to DataSet; Nothing passes through unchanged.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCommunityItemAllVersionsAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String)
            ' Forwards with a Nothing state, like every short async overload in this class.
            Me.GetCommunityItemAllVersionsAsync(loginKey, culture, guid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCommunityItemAllVersionsAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal userState As Object)
            ' Builds this operation's callback delegate on the first async call only.
            If (Me.GetCommunityItemAllVersionsOperationCompleted Is Nothing) Then
                Me.GetCommunityItemAllVersionsOperationCompleted = AddressOf Me.OnGetCommunityItemAllVersionsOperationCompleted
            End If
            ' Queues the three-argument request; the reply is delivered only through the stored
            ' delegate.
            Me.InvokeAsync("GetCommunityItemAllVersions", New Object() {loginKey, culture, guid}, Me.GetCommunityItemAllVersionsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetCommunityItemAllVersionsCompleted from the completion data.
        ''' </summary>
        Private Sub OnGetCommunityItemAllVersionsOperationCompleted(ByVal arg As Object)
            ' The event backing field doubles as the subscriber check.
            If (Not (Me.GetCommunityItemAllVersionsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataSet is not unpacked here; the typed args class reads it from Results.
                RaiseEvent GetCommunityItemAllVersionsCompleted(Me, New GetCommunityItemAllVersionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemsAllVersions", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCommunityItemsAllVersions(ByVal loginKey As String, ByVal culture As String, ByVal guids() As System.Guid) As System.Data.DataSet
            ' Unlike the single-item form, the guids are typed System.Guid and are serialized in
            ' standard Guid text form; an empty array is sent as is, since nothing here checks its
            ' length.
            Dim results() As Object = Me.Invoke("GetCommunityItemsAllVersions", New Object() {loginKey, culture, guids})
            ' One DataSet comes back for the whole batch of guids.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCommunityItemsAllVersionsAsync(ByVal loginKey As String, ByVal culture As String, ByVal guids() As System.Guid)
            ' Forwards the guid array with a Nothing state.
            Me.GetCommunityItemsAllVersionsAsync(loginKey, culture, guids, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCommunityItemsAllVersionsAsync(ByVal loginKey As String, ByVal culture As String, ByVal guids() As System.Guid, ByVal userState As Object)
            ' Delegate field for the batch query, separate from the single-item field above.
            If (Me.GetCommunityItemsAllVersionsOperationCompleted Is Nothing) Then
                Me.GetCommunityItemsAllVersionsOperationCompleted = AddressOf Me.OnGetCommunityItemsAllVersionsOperationCompleted
            End If
            ' The guid array is placed in the object array by reference, so the caller should
            ' leave it unchanged until the request is sent.
            Me.InvokeAsync("GetCommunityItemsAllVersions", New Object() {loginKey, culture, guids}, Me.GetCommunityItemsAllVersionsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the batch completion into GetCommunityItemsAllVersionsCompleted.
        ''' </summary>
        Private Sub OnGetCommunityItemsAllVersionsOperationCompleted(ByVal arg As Object)
            ' Skips raising when no handler is attached, which also hides any error.
            If (Not (Me.GetCommunityItemsAllVersionsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The caller's UserState comes back unchanged, which is how a caller with several
                ' batches outstanding tells their replies apart.
                RaiseEvent GetCommunityItemsAllVersionsCompleted(Me, New GetCommunityItemsAllVersionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemActiveVersionCount", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCommunityItemActiveVersionCount(ByVal loginKey As String, ByVal culture As String, ByVal guid As String) As Integer
            ' Sends the same three values as GetCommunityItemAllVersions but expects a number
            ' instead of a DataSet.
            Dim results() As Object = Me.Invoke("GetCommunityItemActiveVersionCount", New Object() {loginKey, culture, guid})
            ' CType of Nothing to Integer yields 0, so a missing value is indistinguishable from a
            ' count of zero; for example, a reply with no value and a reply of 0 both return 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCommunityItemActiveVersionCountAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String)
            ' Forwards with a Nothing state.
            Me.GetCommunityItemActiveVersionCountAsync(loginKey, culture, guid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCommunityItemActiveVersionCountAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal userState As Object)
            ' This count operation keeps its own delegate field, set once and reused after that.
            If (Me.GetCommunityItemActiveVersionCountOperationCompleted Is Nothing) Then
                Me.GetCommunityItemActiveVersionCountOperationCompleted = AddressOf Me.OnGetCommunityItemActiveVersionCountOperationCompleted
            End If
            ' The count arrives later through the Completed event, never as a return value.
            Me.InvokeAsync("GetCommunityItemActiveVersionCount", New Object() {loginKey, culture, guid}, Me.GetCommunityItemActiveVersionCountOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the completion into GetCommunityItemActiveVersionCountCompleted.
        ''' </summary>
        Private Sub OnGetCommunityItemActiveVersionCountOperationCompleted(ByVal arg As Object)
            ' No subscriber means the count is discarded.
            If (Not (Me.GetCommunityItemActiveVersionCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Integer stays boxed inside Results until the typed args class unboxes it.
                RaiseEvent GetCommunityItemActiveVersionCountCompleted(Me, New GetCommunityItemActiveVersionCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemVersionByChecksum", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCommunityItemVersionByChecksum(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal checksum As String) As Long
            ' checksum is sent as text; the service returns a version number as a 64-bit value.
            Dim results() As Object = Me.Invoke("GetCommunityItemVersionByChecksum", New Object() {loginKey, culture, guid, checksum})
            ' As with the count, casting Nothing to Long gives 0, so a version of 0 cannot be told
            ' apart from a missing value.
            Return CType(results(0),Long)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCommunityItemVersionByChecksumAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal checksum As String)
            ' Forwards with a Nothing state.
            Me.GetCommunityItemVersionByChecksumAsync(loginKey, culture, guid, checksum, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCommunityItemVersionByChecksumAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal checksum As String, ByVal userState As Object)
            ' Lazily creates the checksum lookup's callback on first use.
            If (Me.GetCommunityItemVersionByChecksumOperationCompleted Is Nothing) Then
                Me.GetCommunityItemVersionByChecksumOperationCompleted = AddressOf Me.OnGetCommunityItemVersionByChecksumOperationCompleted
            End If
            ' Array order guid, then checksum, follows the parameter list and must not be swapped,
            ' since both are strings and a swap would still serialize.
            Me.InvokeAsync("GetCommunityItemVersionByChecksum", New Object() {loginKey, culture, guid, checksum}, Me.GetCommunityItemVersionByChecksumOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetCommunityItemVersionByChecksumCompleted when the lookup finishes.
        ''' </summary>
        Private Sub OnGetCommunityItemVersionByChecksumOperationCompleted(ByVal arg As Object)
            ' Dropped silently when nobody is subscribed.
            If (Not (Me.GetCommunityItemVersionByChecksumCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Long result stays inside Results, and Error is set instead when the service
                ' faulted.
                RaiseEvent GetCommunityItemVersionByChecksumCompleted(Me, New GetCommunityItemVersionByChecksumCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemVersionByEvvaLinAndMarketp" & _
            "laceVersions", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCommunityItemVersionByEvvaLinAndMarketplaceVersions(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal evvalinVersion As String, ByVal marketplaceVersion As String) As Long
            ' The attribute above splits its action string over two lines joined with &, which the
            ' compiler folds into one constant; Invoke itself finds the operation by the method
            ' name given here.
            Dim results() As Object = Me.Invoke("GetCommunityItemVersionByEvvaLinAndMarketplaceVersions", New Object() {loginKey, culture, guid, evvalinVersion, marketplaceVersion})
            ' Returns 0 when the reply has no value, because CType of Nothing to Long is 0.
            Return CType(results(0),Long)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCommunityItemVersionByEvvaLinAndMarketplaceVersionsAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal evvalinVersion As String, ByVal marketplaceVersion As String)
            ' Forwards both version strings with a Nothing state.
            Me.GetCommunityItemVersionByEvvaLinAndMarketplaceVersionsAsync(loginKey, culture, guid, evvalinVersion, marketplaceVersion, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCommunityItemVersionByEvvaLinAndMarketplaceVersionsAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal evvalinVersion As String, ByVal marketplaceVersion As String, ByVal userState As Object)
            ' Same one-time delegate setup as every other operation in this class.
            If (Me.GetCommunityItemVersionByEvvaLinAndMarketplaceVersionsOperationCompleted Is Nothing) Then
                Me.GetCommunityItemVersionByEvvaLinAndMarketplaceVersionsOperationCompleted = AddressOf Me.OnGetCommunityItemVersionByEvvaLinAndMarketplaceVersionsOperationCompleted
            End If
            ' Like the other async forms this returns immediately; the outcome reaches the caller
            ' only through the delegate passed here.
            Me.InvokeAsync("GetCommunityItemVersionByEvvaLinAndMarketplaceVersions", New Object() {loginKey, culture, guid, evvalinVersion, marketplaceVersion}, Me.GetCommunityItemVersionByEvvaLinAndMarketplaceVersionsOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
