' Wraps a set of remote SOAP operations of the community service as client methods on
' CommunityConnector, which gets its transport from SoapHttpClientProtocol. Each operation comes
' as a blocking function that carries the SOAP metadata, a pair of Async overloads that reuse that
' metadata by passing the same operation name to InvokeAsync, and a private completion method that
' turns the raw InvokeCompletedEventArgs into an operation-specific event. The Async path keeps
' one SendOrPostCallback per operation in a field that is filled on first use and reused
' afterwards. Every call sends loginKey and culture first, followed by the operation's own
' arguments in a fixed order.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MelriNia
    
    Partial Public Class CommunityConnector
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Runs as the SendOrPostCallback for the
        ''' GetCommunityItemVersionByEvvaLinAndMarketplaceVersions async call. InvokeAsync hands it
        ''' the completion data as a plain Object, so it has to cast before raising the event.
        ''' </summary>
        Private Sub OnGetCommunityItemVersionByEvvaLinAndMarketplaceVersionsOperationCompleted(ByVal arg As Object)
            ' Reads the hidden backing field VB creates for the event, named after the event with
            ' Event appended. When no handler is attached, that field is Nothing and the result is
            ' dropped silently, including any server error.
            If (Not (Me.GetCommunityItemVersionByEvvaLinAndMarketplaceVersionsCompletedEvent) Is Nothing) Then
                ' The cast can't be skipped, because the callback signature only offers Object.
                ' The results array, error, cancel flag and userState all live on
                ' InvokeCompletedEventArgs.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the untyped Results array through unchanged. The operation-specific args
                ' type is what gives subscribers a typed value.
                RaiseEvent GetCommunityItemVersionByEvvaLinAndMarketplaceVersionsCompleted(Me, New GetCommunityItemVersionByEvvaLinAndMarketplaceVersionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Binds this function to one SOAP operation. The first string is the SOAPAction header,
        ''' split over two lines only by concatenation. Literal and Wrapped mean the parameters go
        ''' out as child elements named after the VB parameters, inside an element named after the
        ''' operation. Renaming a parameter therefore changes the request the server receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemAllVersionsByEvvaLinAndMarketpla"& _ 
            "ceVersions", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCommunityItemAllVersionsByEvvaLinAndMarketplaceVersions(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal evvalinVersion As String, ByVal marketplaceVersion As String) As Long()
            ' Invoke looks up this method by the given name and serializes the array positionally
            ' against its parameters. It then blocks until the response arrives, and a SOAP fault
            ' surfaces here as an exception rather than as a return value.
            Dim results() As Object = Me.Invoke("GetCommunityItemAllVersionsByEvvaLinAndMarketplaceVersions", New Object() {loginKey, culture, guid, evvalinVersion, marketplaceVersion})
            ' Element 0 of the results holds the return value. The Long array is handed back
            ' exactly as deserialized, with no ordering or filtering on the client.
            Return CType(results(0),Long())
        End Function
        
        ''' <summary>
        ''' Convenience overload that starts the call with a Nothing userState. Its completion event
        ''' therefore can't be told apart by UserState from other calls started the same way.
        ''' </summary>
        Public Overloads Sub GetCommunityItemAllVersionsByEvvaLinAndMarketplaceVersionsAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal evvalinVersion As String, ByVal marketplaceVersion As String)
            Me.GetCommunityItemAllVersionsByEvvaLinAndMarketplaceVersionsAsync(loginKey, culture, guid, evvalinVersion, marketplaceVersion, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the same operation without blocking. It needs no SOAP attribute of its own,
        ''' because InvokeAsync finds the metadata on the synchronous method through the operation
        ''' name.
        ''' </summary>
        Public Overloads Sub GetCommunityItemAllVersionsByEvvaLinAndMarketplaceVersionsAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal evvalinVersion As String, ByVal marketplaceVersion As String, ByVal userState As Object)
            ' Creates the callback on first use and keeps it in the field for every later call on
            ' this instance, so each async call does not allocate a new delegate.
            If (Me.GetCommunityItemAllVersionsByEvvaLinAndMarketplaceVersionsOperationCompleted Is Nothing) Then
                Me.GetCommunityItemAllVersionsByEvvaLinAndMarketplaceVersionsOperationCompleted = AddressOf Me.OnGetCommunityItemAllVersionsByEvvaLinAndMarketplaceVersionsOperationCompleted
            End If
            ' userState comes back unchanged in the completion event and is the key CancelAsync
            ' uses to cancel this particular call. The callback runs through the
            ' SynchronizationContext captured when the call began, so handlers started from a UI
            ' thread run on that thread.
            Me.InvokeAsync("GetCommunityItemAllVersionsByEvvaLinAndMarketplaceVersions", New Object() {loginKey, culture, guid, evvalinVersion, marketplaceVersion}, Me.GetCommunityItemAllVersionsByEvvaLinAndMarketplaceVersionsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion step for the all-versions query. Its args wrap the same Long array that the
        ''' synchronous version returns directly.
        ''' </summary>
        Private Sub OnGetCommunityItemAllVersionsByEvvaLinAndMarketplaceVersionsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCommunityItemAllVersionsByEvvaLinAndMarketplaceVersionsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are forwarded as they are, so a subscriber has to check them
                ' before relying on the result.
                RaiseEvent GetCommunityItemAllVersionsByEvvaLinAndMarketplaceVersionsCompleted(Me, New GetCommunityItemAllVersionsByEvvaLinAndMarketplaceVersionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes minVersion and maxVersion as Integers bounding a range, unlike the previous
        ''' operation, which sends its versions as Strings. Nothing here checks that minVersion is
        ''' not greater than maxVersion; the values are sent as given.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemAllOverlappingEvvaLinVersions", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCommunityItemAllOverlappingEvvaLinVersions(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal minVersion As Integer, ByVal maxVersion As Integer, ByVal marketPlaceVersion As String) As Long()
            ' The Integers are boxed into the Object array. Because serialization is positional,
            ' swapping their slots would send the bounds reversed without any error on the client.
            Dim results() As Object = Me.Invoke("GetCommunityItemAllOverlappingEvvaLinVersions", New Object() {loginKey, culture, guid, minVersion, maxVersion, marketPlaceVersion})
            ' Returns whatever Long values the server lists for the range, exactly as
            ' deserialized.
            Return CType(results(0),Long())
        End Function
        
        Public Overloads Sub GetCommunityItemAllOverlappingEvvaLinVersionsAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal minVersion As Integer, ByVal maxVersion As Integer, ByVal marketPlaceVersion As String)
            Me.GetCommunityItemAllOverlappingEvvaLinVersionsAsync(loginKey, culture, guid, minVersion, maxVersion, marketPlaceVersion, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same argument order as the blocking call, with userState appended last for the
        ''' completion event.
        ''' </summary>
        Public Overloads Sub GetCommunityItemAllOverlappingEvvaLinVersionsAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal minVersion As Integer, ByVal maxVersion As Integer, ByVal marketPlaceVersion As String, ByVal userState As Object)
            If (Me.GetCommunityItemAllOverlappingEvvaLinVersionsOperationCompleted Is Nothing) Then
                ' Points the per-operation callback field at the matching completion method below.
                ' Pointing it at another operation's handler would raise the wrong event with the
                ' wrong args type.
                Me.GetCommunityItemAllOverlappingEvvaLinVersionsOperationCompleted = AddressOf Me.OnGetCommunityItemAllOverlappingEvvaLinVersionsOperationCompleted
            End If
            Me.InvokeAsync("GetCommunityItemAllOverlappingEvvaLinVersions", New Object() {loginKey, culture, guid, minVersion, maxVersion, marketPlaceVersion}, Me.GetCommunityItemAllOverlappingEvvaLinVersionsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the overlapping-versions query, raised on the context the call was
        ''' started from.
        ''' </summary>
        Private Sub OnGetCommunityItemAllOverlappingEvvaLinVersionsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCommunityItemAllOverlappingEvvaLinVersionsCompletedEvent) Is Nothing) Then
                ' Results, Error, Cancelled and UserState are read from the base args type, so
                ' they are available whether the call succeeded or not.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCommunityItemAllOverlappingEvvaLinVersionsCompleted(Me, New GetCommunityItemAllOverlappingEvvaLinVersionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a System.Data.DataSet, which the serializer carries as schema plus data. The
        ''' tables and columns the caller sees are whatever the server sends.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemDependencies", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCommunityItemDependencies(ByVal loginKey As String, ByVal culture As String, ByVal guid As String) As System.Data.DataSet
            ' Only three values go over the wire: login, culture and the item guid. The guid
            ' travels as text and is not parsed or checked on the client.
            Dim results() As Object = Me.Invoke("GetCommunityItemDependencies", New Object() {loginKey, culture, guid})
            ' A direct cast on a reference type. If the response held some other type, CType would
            ' throw InvalidCastException here.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetCommunityItemDependenciesAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String)
            Me.GetCommunityItemDependenciesAsync(loginKey, culture, guid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns as soon as the request is queued. The DataSet arrives later through
        ''' GetCommunityItemDependenciesCompleted.
        ''' </summary>
        Public Overloads Sub GetCommunityItemDependenciesAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal userState As Object)
            If (Me.GetCommunityItemDependenciesOperationCompleted Is Nothing) Then
                Me.GetCommunityItemDependenciesOperationCompleted = AddressOf Me.OnGetCommunityItemDependenciesOperationCompleted
            End If
            Me.InvokeAsync("GetCommunityItemDependencies", New Object() {loginKey, culture, guid}, Me.GetCommunityItemDependenciesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Handler for the dependency lookup. The DataSet sits inside the Results array it
        ''' forwards.
        ''' </summary>
        Private Sub OnGetCommunityItemDependenciesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCommunityItemDependenciesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A new args object is built for every completion, so subscribers never share
                ' state between calls.
                RaiseEvent GetCommunityItemDependenciesCompleted(Me, New GetCommunityItemDependenciesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Asks the server whether a named column exists on a named table. Both names travel as
        ''' plain strings, and the answer comes back as one Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/CheckTableForColumn", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckTableForColumn(ByVal loginKey As String, ByVal culture As String, ByVal tableName As String, ByVal columnName As String) As Boolean
            ' tableName comes before columnName in both the signature and the array. Swapping them
            ' would query the wrong table, with no error from the client.
            Dim results() As Object = Me.Invoke("CheckTableForColumn", New Object() {loginKey, culture, tableName, columnName})
            ' CType unboxes the Boolean from the Object slot. If that slot were Nothing, VB would
            ' convert it to False, so a missing value reads as a missing column.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub CheckTableForColumnAsync(ByVal loginKey As String, ByVal culture As String, ByVal tableName As String, ByVal columnName As String)
            Me.CheckTableForColumnAsync(loginKey, culture, tableName, columnName, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of the column check. The Boolean reaches subscribers only through
        ''' CheckTableForColumnCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub CheckTableForColumnAsync(ByVal loginKey As String, ByVal culture As String, ByVal tableName As String, ByVal columnName As String, ByVal userState As Object)
            If (Me.CheckTableForColumnOperationCompleted Is Nothing) Then
                Me.CheckTableForColumnOperationCompleted = AddressOf Me.OnCheckTableForColumnOperationCompleted
            End If
            Me.InvokeAsync("CheckTableForColumn", New Object() {loginKey, culture, tableName, columnName}, Me.CheckTableForColumnOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the column check. It runs once for each finished call, whether that call
        ''' succeeded, failed or was cancelled.
        ''' </summary>
        Private Sub OnCheckTableForColumnOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckTableForColumnCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckTableForColumnCompleted(Me, New CheckTableForColumnCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the solution guid and an item version as Long. That matches the element type of
        ''' the arrays the version queries above return, so those values can be passed in without
        ''' conversion.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCategoriesBySolution", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCategoriesBySolution(ByVal loginKey As String, ByVal culture As String, ByVal solutionGuid As String, ByVal itemVersion As Long) As System.Data.DataSet
            ' Has the same argument shape as GetSolutionDependencies below; only the operation
            ' name differs. A mixed-up name would silently return the other data set.
            Dim results() As Object = Me.Invoke("GetCategoriesBySolution", New Object() {loginKey, culture, solutionGuid, itemVersion})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetCategoriesBySolutionAsync(ByVal loginKey As String, ByVal culture As String, ByVal solutionGuid As String, ByVal itemVersion As Long)
            Me.GetCategoriesBySolutionAsync(loginKey, culture, solutionGuid, itemVersion, Nothing)
        End Sub
        
        ''' <summary>
        ''' Background form of the category lookup. The DataSet reaches handlers through
        ''' GetCategoriesBySolutionCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub GetCategoriesBySolutionAsync(ByVal loginKey As String, ByVal culture As String, ByVal solutionGuid As String, ByVal itemVersion As Long, ByVal userState As Object)
            If (Me.GetCategoriesBySolutionOperationCompleted Is Nothing) Then
                Me.GetCategoriesBySolutionOperationCompleted = AddressOf Me.OnGetCategoriesBySolutionOperationCompleted
            End If
            Me.InvokeAsync("GetCategoriesBySolution", New Object() {loginKey, culture, solutionGuid, itemVersion}, Me.GetCategoriesBySolutionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the category lookup, forwarding the raw Results unchanged.
        ''' </summary>
        Private Sub OnGetCategoriesBySolutionOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCategoriesBySolutionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCategoriesBySolutionCompleted(Me, New GetCategoriesBySolutionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Gets the dependency list for a given solution version as a DataSet. The per-item variant
        ''' above takes only a guid and no version.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetSolutionDependencies", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSolutionDependencies(ByVal loginKey As String, ByVal culture As String, ByVal solutionGuid As String, ByVal itemVersion As Long) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetSolutionDependencies", New Object() {loginKey, culture, solutionGuid, itemVersion})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetSolutionDependenciesAsync(ByVal loginKey As String, ByVal culture As String, ByVal solutionGuid As String, ByVal itemVersion As Long)
            Me.GetSolutionDependenciesAsync(loginKey, culture, solutionGuid, itemVersion, Nothing)
        End Sub
        
        ''' <summary>
        ''' Keeps its own callback field, separate from the item-dependency one. Both lookups can
        ''' therefore be pending at the same time, and each raises only its own event.
        ''' </summary>
        Public Overloads Sub GetSolutionDependenciesAsync(ByVal loginKey As String, ByVal culture As String, ByVal solutionGuid As String, ByVal itemVersion As Long, ByVal userState As Object)
            If (Me.GetSolutionDependenciesOperationCompleted Is Nothing) Then
                Me.GetSolutionDependenciesOperationCompleted = AddressOf Me.OnGetSolutionDependenciesOperationCompleted
            End If
            Me.InvokeAsync("GetSolutionDependencies", New Object() {loginKey, culture, solutionGuid, itemVersion}, Me.GetSolutionDependenciesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the solution dependency lookup.
        ''' </summary>
        Private Sub OnGetSolutionDependenciesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSolutionDependenciesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSolutionDependenciesCompleted(Me, New GetSolutionDependenciesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the raw search text. The client does no trimming, escaping or empty-string check,
        ''' so an empty string is forwarded to the server as it is.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/SearchSolutionsByName", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SearchSolutionsByName(ByVal loginKey As String, ByVal culture As String, ByVal searchString As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("SearchSolutionsByName", New Object() {loginKey, culture, searchString})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub SearchSolutionsByNameAsync(ByVal loginKey As String, ByVal culture As String, ByVal searchString As String)
            Me.SearchSolutionsByNameAsync(loginKey, culture, searchString, Nothing)
        End Sub
        
        ''' <summary>
        ''' A second search started before the first one completes raises a second event. A distinct
        ''' userState per call is how a handler can tell the older reply from the newer one.
        ''' </summary>
        Public Overloads Sub SearchSolutionsByNameAsync(ByVal loginKey As String, ByVal culture As String, ByVal searchString As String, ByVal userState As Object)
            If (Me.SearchSolutionsByNameOperationCompleted Is Nothing) Then
                Me.SearchSolutionsByNameOperationCompleted = AddressOf Me.OnSearchSolutionsByNameOperationCompleted
            End If
            Me.InvokeAsync("SearchSolutionsByName", New Object() {loginKey, culture, searchString}, Me.SearchSolutionsByNameOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the name search. It is raised once for each search started, in whatever
        ''' order the replies arrive.
        ''' </summary>
        Private Sub OnSearchSolutionsByNameOperationCompleted(ByVal arg As Object)
            If (Not (Me.SearchSolutionsByNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SearchSolutionsByNameCompleted(Me, New SearchSolutionsByNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same three arguments as SearchSolutionsByName. The two can be started with the
        ''' same text and complete independently.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCategoriesForSolutionSearch", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCategoriesForSolutionSearch(ByVal loginKey As String, ByVal culture As String, ByVal searchString As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetCategoriesForSolutionSearch", New Object() {loginKey, culture, searchString})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetCategoriesForSolutionSearchAsync(ByVal loginKey As String, ByVal culture As String, ByVal searchString As String)
            Me.GetCategoriesForSolutionSearchAsync(loginKey, culture, searchString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Background form of the category search. Its callback field is independent of the name
        ''' search's.
        ''' </summary>
        Public Overloads Sub GetCategoriesForSolutionSearchAsync(ByVal loginKey As String, ByVal culture As String, ByVal searchString As String, ByVal userState As Object)
            If (Me.GetCategoriesForSolutionSearchOperationCompleted Is Nothing) Then
                Me.GetCategoriesForSolutionSearchOperationCompleted = AddressOf Me.OnGetCategoriesForSolutionSearchOperationCompleted
            End If
            Me.InvokeAsync("GetCategoriesForSolutionSearch", New Object() {loginKey, culture, searchString}, Me.GetCategoriesForSolutionSearchOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the category search.
        ''' </summary>
        Private Sub OnGetCategoriesForSolutionSearchOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCategoriesForSolutionSearchCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCategoriesForSolutionSearchCompleted(Me, New GetCategoriesForSolutionSearchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up an item by its guid and a checksum string. The reply comes back as a String,
        ''' not as the Long used by the version queries above.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetArbitraryItemVersionByGuidAndChecksum", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetArbitraryItemVersionByGuidAndChecksum(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal checksum As String) As String
            ' Both guid and checksum go out as text. The client neither computes nor validates the
            ' checksum.
            Dim results() As Object = Me.Invoke("GetArbitraryItemVersionByGuidAndChecksum", New Object() {loginKey, culture, guid, checksum})
            ' A String cast on the reply. A Nothing result passes through as Nothing rather than
            ' throwing.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetArbitraryItemVersionByGuidAndChecksumAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal checksum As String)
            Me.GetArbitraryItemVersionByGuidAndChecksumAsync(loginKey, culture, guid, checksum, Nothing)
        End Sub
        
        ''' <summary>
        ''' Background form of the checksum lookup, with the String reply delivered through the
        ''' completion event.
        ''' </summary>
        Public Overloads Sub GetArbitraryItemVersionByGuidAndChecksumAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal checksum As String, ByVal userState As Object)
            If (Me.GetArbitraryItemVersionByGuidAndChecksumOperationCompleted Is Nothing) Then
                Me.GetArbitraryItemVersionByGuidAndChecksumOperationCompleted = AddressOf Me.OnGetArbitraryItemVersionByGuidAndChecksumOperationCompleted
            End If
            Me.InvokeAsync("GetArbitraryItemVersionByGuidAndChecksum", New Object() {loginKey, culture, guid, checksum}, Me.GetArbitraryItemVersionByGuidAndChecksumOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the checksum lookup.
        ''' </summary>
        Private Sub OnGetArbitraryItemVersionByGuidAndChecksumOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetArbitraryItemVersionByGuidAndChecksumCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetArbitraryItemVersionByGuidAndChecksumCompleted(Me, New GetArbitraryItemVersionByGuidAndChecksumCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Needs only the login and culture, with no item identifiers. The guid comes back as a
        ''' String, not as System.Guid, so callers that need a Guid must parse it themselves.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetGuidForIgniteSolution", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetGuidForIgniteSolution(ByVal loginKey As String, ByVal culture As String) As String
            Dim results() As Object = Me.Invoke("GetGuidForIgniteSolution", New Object() {loginKey, culture})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetGuidForIgniteSolutionAsync(ByVal loginKey As String, ByVal culture As String)
            Me.GetGuidForIgniteSolutionAsync(loginKey, culture, Nothing)
        End Sub
        
        ''' <summary>
        ''' Two values plus userState. The returned string is read from the completion event args.
        ''' </summary>
        Public Overloads Sub GetGuidForIgniteSolutionAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            If (Me.GetGuidForIgniteSolutionOperationCompleted Is Nothing) Then
                Me.GetGuidForIgniteSolutionOperationCompleted = AddressOf Me.OnGetGuidForIgniteSolutionOperationCompleted
            End If
            Me.InvokeAsync("GetGuidForIgniteSolution", New Object() {loginKey, culture}, Me.GetGuidForIgniteSolutionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the guid request.
        ''' </summary>
        Private Sub OnGetGuidForIgniteSolutionOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetGuidForIgniteSolutionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetGuidForIgniteSolutionCompleted(Me, New GetGuidForIgniteSolutionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends twelve values for an upload identified by uploadId and uploadGuid, with separate
        ''' data and item checksums, and returns the server's reply as a String. Three of the values
        ''' are Integers and the rest are Strings.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/SaveItemUserUploadEnd", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveItemUserUploadEnd(ByVal loginKey As String, ByVal culture As String, ByVal uploadId As Integer, ByVal uploadGuid As String, ByVal dataCheckSum As String, ByVal itemCheckSum As String, ByVal name As String, ByVal version As String, ByVal description As String, ByVal comments As String, ByVal itemType As Integer, ByVal evvaLinVersion As Integer) As String
            ' version is a String, while evvaLinVersion is an Integer near the end of the list.
            ' Putting a value of the wrong type into either slot would make serialization fail
            ' before anything is sent.
            Dim results() As Object = Me.Invoke("SaveItemUserUploadEnd", New Object() {loginKey, culture, uploadId, uploadGuid, dataCheckSum, itemCheckSum, name, version, description, comments, itemType, evvaLinVersion})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Convenience overload with the full twelve values and a Nothing userState.
        ''' </summary>
        Public Overloads Sub SaveItemUserUploadEndAsync(ByVal loginKey As String, ByVal culture As String, ByVal uploadId As Integer, ByVal uploadGuid As String, ByVal dataCheckSum As String, ByVal itemCheckSum As String, ByVal name As String, ByVal version As String, ByVal description As String, ByVal comments As String, ByVal itemType As Integer, ByVal evvaLinVersion As Integer)
            Me.SaveItemUserUploadEndAsync(loginKey, culture, uploadId, uploadGuid, dataCheckSum, itemCheckSum, name, version, description, comments, itemType, evvaLinVersion, Nothing)
        End Sub
        
        ''' <summary>
        ''' Background form of the upload call. It returns once the request is queued, and the
        ''' String reply arrives later through SaveItemUserUploadEndCompleted.
        ''' </summary>
        Public Overloads Sub SaveItemUserUploadEndAsync(ByVal loginKey As String, ByVal culture As String, ByVal uploadId As Integer, ByVal uploadGuid As String, ByVal dataCheckSum As String, ByVal itemCheckSum As String, ByVal name As String, ByVal version As String, ByVal description As String, ByVal comments As String, ByVal itemType As Integer, ByVal evvaLinVersion As Integer, ByVal userState As Object)
            If (Me.SaveItemUserUploadEndOperationCompleted Is Nothing) Then
                Me.SaveItemUserUploadEndOperationCompleted = AddressOf Me.OnSaveItemUserUploadEndOperationCompleted
            End If
            ' The argument array must mirror the signature of SaveItemUserUploadEnd exactly,
            ' including the Integer positions of uploadId, itemType and evvaLinVersion.
            Me.InvokeAsync("SaveItemUserUploadEnd", New Object() {loginKey, culture, uploadId, uploadGuid, dataCheckSum, itemCheckSum, name, version, description, comments, itemType, evvaLinVersion}, Me.SaveItemUserUploadEndOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the upload call. The String reply is available only through
        ''' SaveItemUserUploadEndCompletedEventArgs.
        ''' </summary>
        Private Sub OnSaveItemUserUploadEndOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveItemUserUploadEndCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveItemUserUploadEndCompleted(Me, New SaveItemUserUploadEndCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The operation returns no value, so the synchronous form is a Sub. It still blocks until
        ''' the server answers.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/RateItem", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub RateItem(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal rating As Integer)
            ' The results array from Invoke is discarded. A SOAP fault still throws here, and that
            ' is the only way a caller learns the rating failed.
            Me.Invoke("RateItem", New Object() {loginKey, culture, guid, rating})
        End Sub
        
        Public Overloads Sub RateItemAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal rating As Integer)
            Me.RateItemAsync(loginKey, culture, guid, rating, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async rating. It uses the same lazy callback setup as the other operations, with
        ''' OnRateItemOperationCompleted as the target.
        ''' </summary>
        Public Overloads Sub RateItemAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal rating As Integer, ByVal userState As Object)
            If (Me.RateItemOperationCompleted Is Nothing) Then
                Me.RateItemOperationCompleted = AddressOf Me.OnRateItemOperationCompleted
            End If
            ' rating goes out as a boxed Integer with no range check on the client, so any Integer
            ' value reaches the server.
            Me.InvokeAsync("RateItem", New Object() {loginKey, culture, guid, rating}, Me.RateItemOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
