' Exposes remote SOAP operations for item ratings, comments, login, session, culture and
' transaction settings as methods on a client proxy derived from SoapHttpClientProtocol. Each
' operation follows the same three-part path. A blocking method passes the operation name and a
' positional argument array to Invoke and casts the first result. A pair of Async overloads caches
' a completion callback in a per-operation field and starts InvokeAsync. A private handler turns
' the InvokeCompletedEventArgs it receives into the matching Completed event, but only when a
' handler is attached.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MelriNia

    Partial Public Class CommunityConnector
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Completion handler that InvokeAsync calls through a SendOrPostCallback when a RateItem
        ''' request ends. arg is the boxed InvokeCompletedEventArgs describing that request.
        ''' </summary>
        Private Sub OnRateItemOperationCompleted(ByVal arg As Object)
            ' RateItemCompletedEvent is the hidden backing field VB generates for the
            ' RateItemCompleted event, and it is Nothing while no handler is attached. In that
            ' case the outcome, including any error, is dropped without building event arguments.
            If (Not (Me.RateItemCompletedEvent) Is Nothing) Then
                ' InvokeAsync always hands this handler an InvokeCompletedEventArgs. CType would
                ' throw InvalidCastException if any other object were passed in.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The operation yields no value, so Results is ignored and only Error, Cancelled
                ' and UserState are forwarded. A server fault therefore reaches handlers through
                ' Error instead of being thrown here.
                RaiseEvent RateItemCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Document/literal wrapped binding: the first string becomes the SOAPAction header, and
        ''' request and response bodies are wrapped in an element named after the operation in the
        ''' given namespace. Each parameter becomes a child element named after it, so changing
        ''' these strings or parameter names changes the XML the server receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/CommentItem", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Sub CommentItem(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal comment As String)
            ' Invoke blocks until the response arrives and raises a SOAP fault as a SoapException.
            ' The name must match this method, because Invoke uses it to look up the method's
            ' serialization metadata, and the array must list arguments in the same order as the
            ' signature.
            Me.Invoke("CommentItem", New Object() {loginKey, culture, guid, comment})
        End Sub

        ''' <summary>
        ''' Convenience overload that starts the call with no userState, so the completion arguments
        ''' carry Nothing as UserState.
        ''' </summary>
        Public Overloads Sub CommentItemAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal comment As String)
            Me.CommentItemAsync(loginKey, culture, guid, comment, Nothing)
        End Sub

        ''' <summary>
        ''' userState comes back unchanged in the completion arguments and is the token CancelAsync
        ''' uses to identify this particular call among concurrent ones.
        ''' </summary>
        Public Overloads Sub CommentItemAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal comment As String, ByVal userState As Object)
            ' The callback delegate is created on the first asynchronous call and kept in the
            ' field, so later calls reuse one delegate per instance instead of allocating a new
            ' one.
            If (Me.CommentItemOperationCompleted Is Nothing) Then
                Me.CommentItemOperationCompleted = AddressOf Me.OnCommentItemOperationCompleted
            End If
            ' InvokeAsync returns at once; the result arrives later through
            ' OnCommentItemOperationCompleted, which the cached delegate points to.
            Me.InvokeAsync("CommentItem", New Object() {loginKey, culture, guid, comment}, Me.CommentItemOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Runs when an asynchronous CommentItem request finishes, successfully or not.
        ''' </summary>
        Private Sub OnCommentItemOperationCompleted(ByVal arg As Object)
            If (Not (Me.CommentItemCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' CommentItem is a Sub, so like RateItem it reports only error, cancellation and
                ' user state, never a result value.
                RaiseEvent CommentItemCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same binding pattern as the other operations, but the response wrapper carries an
        ''' integer return value that the proxy deserializes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemRating", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetCommunityItemRating(ByVal loginKey As String, ByVal culture As String, ByVal guid As String) As Integer
            ' The arguments are sent as three child elements in this order: loginKey, culture,
            ' guid.
            Dim results() As Object = Me.Invoke("GetCommunityItemRating", New Object() {loginKey, culture, guid})
            ' Invoke returns the response parts with the return value first, so results(0) holds
            ' the rating. Under VB conversion rules a Nothing there would become 0 instead of
            ' throwing.
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' Starts the rating query without a userState and returns before the server answers.
        ''' </summary>
        Public Overloads Sub GetCommunityItemRatingAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String)
            Me.GetCommunityItemRatingAsync(loginKey, culture, guid, Nothing)
        End Sub

        ''' <summary>
        ''' The rating is not returned here; it comes back through GetCommunityItemRatingCompleted.
        ''' </summary>
        Public Overloads Sub GetCommunityItemRatingAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal userState As Object)
            ' Lazily caches the delegate for OnGetCommunityItemRatingOperationCompleted on the
            ' first asynchronous call.
            If (Me.GetCommunityItemRatingOperationCompleted Is Nothing) Then
                Me.GetCommunityItemRatingOperationCompleted = AddressOf Me.OnGetCommunityItemRatingOperationCompleted
            End If
            Me.InvokeAsync("GetCommunityItemRating", New Object() {loginKey, culture, guid}, Me.GetCommunityItemRatingOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Unlike the Sub operations, this handler passes the whole Results array on, because the
        ''' operation returns a value.
        ''' </summary>
        Private Sub OnGetCommunityItemRatingOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCommunityItemRatingCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' GetCommunityItemRatingCompletedEventArgs receives Results, so handlers read the
                ' rating from that object instead of from a return value.
                RaiseEvent GetCommunityItemRatingCompleted(Me, New GetCommunityItemRatingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same request shape as GetCommunityItemRating (loginKey, culture, guid), differing only
        ''' in the operation name and SOAPAction that select it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemOverallRating", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetCommunityItemOverallRating(ByVal loginKey As String, ByVal culture As String, ByVal guid As String) As Integer
            ' With guid set to an item's identifier, the call sends that value as the third
            ' element and waits for an integer in reply.
            Dim results() As Object = Me.Invoke("GetCommunityItemOverallRating", New Object() {loginKey, culture, guid})
            ' The first result element is cast to Integer exactly as in GetCommunityItemRating.
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' Forwards to the four-argument overload with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetCommunityItemOverallRatingAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String)
            Me.GetCommunityItemOverallRatingAsync(loginKey, culture, guid, Nothing)
        End Sub

        ''' <summary>
        ''' Shares the lazy-callback and InvokeAsync pattern; the result surfaces in
        ''' GetCommunityItemOverallRatingCompleted.
        ''' </summary>
        Public Overloads Sub GetCommunityItemOverallRatingAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal userState As Object)
            If (Me.GetCommunityItemOverallRatingOperationCompleted Is Nothing) Then
                Me.GetCommunityItemOverallRatingOperationCompleted = AddressOf Me.OnGetCommunityItemOverallRatingOperationCompleted
            End If
            Me.InvokeAsync("GetCommunityItemOverallRating", New Object() {loginKey, culture, guid}, Me.GetCommunityItemOverallRatingOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Invoked on completion of the overall-rating request, carrying the server's integer in
        ''' Results.
        ''' </summary>
        Private Sub OnGetCommunityItemOverallRatingOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCommunityItemOverallRatingCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes Results, Error, Cancelled and UserState into the operation-specific event
                ' arguments, which expose the returned integer.
                RaiseEvent GetCommunityItemOverallRatingCompleted(Me, New GetCommunityItemOverallRatingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The response body is deserialized into a System.Data.DataSet instead of a scalar.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemComments", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetCommunityItemComments(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal commentStart As Integer, ByVal numComments As Integer) As System.Data.DataSet
            ' commentStart and numComments are boxed into the array after the three strings. For
            ' example, commentStart 20 and numComments 10 send {loginKey, culture, guid, 20, 10},
            ' and the server decides how the two numbers select comments.
            Dim results() As Object = Me.Invoke("GetCommunityItemComments", New Object() {loginKey, culture, guid, commentStart, numComments})
            ' The DataSet is returned as deserialized; a Nothing result stays Nothing and is not
            ' replaced by an empty DataSet.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Async overload without userState, forwarding the paging arguments unchanged.
        ''' </summary>
        Public Overloads Sub GetCommunityItemCommentsAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal commentStart As Integer, ByVal numComments As Integer)
            Me.GetCommunityItemCommentsAsync(loginKey, culture, guid, commentStart, numComments, Nothing)
        End Sub

        ''' <summary>
        ''' Both integer paging values travel in the same position as in the blocking call, so both
        ''' forms of the operation send identical requests.
        ''' </summary>
        Public Overloads Sub GetCommunityItemCommentsAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal commentStart As Integer, ByVal numComments As Integer, ByVal userState As Object)
            ' Creates the completion delegate only once per proxy instance.
            If (Me.GetCommunityItemCommentsOperationCompleted Is Nothing) Then
                Me.GetCommunityItemCommentsOperationCompleted = AddressOf Me.OnGetCommunityItemCommentsOperationCompleted
            End If
            Me.InvokeAsync("GetCommunityItemComments", New Object() {loginKey, culture, guid, commentStart, numComments}, Me.GetCommunityItemCommentsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Runs when the comments request completes; the DataSet, if any, is inside Results.
        ''' </summary>
        Private Sub OnGetCommunityItemCommentsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCommunityItemCommentsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' GetCommunityItemCommentsCompletedEventArgs gets the raw Results array from which
                ' the DataSet is read.
                RaiseEvent GetCommunityItemCommentsCompleted(Me, New GetCommunityItemCommentsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same three-argument request as the rating calls, but the response holds a string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemComment", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetCommunityItemComment(ByVal loginKey As String, ByVal culture As String, ByVal guid As String) As String
            ' The string arguments are sent positionally as loginKey, culture, guid.
            Dim results() As Object = Me.Invoke("GetCommunityItemComment", New Object() {loginKey, culture, guid})
            ' CType to String leaves a Nothing result as Nothing, so callers may receive Nothing
            ' instead of an empty string.
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' Forwards to the overload below with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetCommunityItemCommentAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String)
            Me.GetCommunityItemCommentAsync(loginKey, culture, guid, Nothing)
        End Sub

        ''' <summary>
        ''' Lazy callback caching, then a non-blocking InvokeAsync whose result arrives through
        ''' GetCommunityItemCommentCompleted.
        ''' </summary>
        Public Overloads Sub GetCommunityItemCommentAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal userState As Object)
            If (Me.GetCommunityItemCommentOperationCompleted Is Nothing) Then
                Me.GetCommunityItemCommentOperationCompleted = AddressOf Me.OnGetCommunityItemCommentOperationCompleted
            End If
            Me.InvokeAsync("GetCommunityItemComment", New Object() {loginKey, culture, guid}, Me.GetCommunityItemCommentOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for the single-comment request.
        ''' </summary>
        Private Sub OnGetCommunityItemCommentOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCommunityItemCommentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The returned string is carried in Results inside
                ' GetCommunityItemCommentCompletedEventArgs.
                RaiseEvent GetCommunityItemCommentCompleted(Me, New GetCommunityItemCommentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes no guid, unlike the per-item queries above, so the request body holds only
        ''' loginKey and culture.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetDataTableCommunityItemRatings", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetDataTableCommunityItemRatings(ByVal loginKey As String, ByVal culture As String) As System.Data.DataSet
            ' The two-element array must keep loginKey before culture to match the signature.
            Dim results() As Object = Me.Invoke("GetDataTableCommunityItemRatings", New Object() {loginKey, culture})
            ' Result handling is the same as GetCommunityItemComments: the first part is cast to
            ' DataSet, and Nothing passes through.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Parameterless-state overload forwarding to the three-argument version.
        ''' </summary>
        Public Overloads Sub GetDataTableCommunityItemRatingsAsync(ByVal loginKey As String, ByVal culture As String)
            Me.GetDataTableCommunityItemRatingsAsync(loginKey, culture, Nothing)
        End Sub

        ''' <summary>
        ''' The completion delegate is stored once, and each call passes the current userState to
        ''' InvokeAsync.
        ''' </summary>
        Public Overloads Sub GetDataTableCommunityItemRatingsAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            If (Me.GetDataTableCommunityItemRatingsOperationCompleted Is Nothing) Then
                Me.GetDataTableCommunityItemRatingsOperationCompleted = AddressOf Me.OnGetDataTableCommunityItemRatingsOperationCompleted
            End If
            Me.InvokeAsync("GetDataTableCommunityItemRatings", New Object() {loginKey, culture}, Me.GetDataTableCommunityItemRatingsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raised path for the ratings DataSet request; nothing happens when no handler is
        ''' subscribed.
        ''' </summary>
        Private Sub OnGetDataTableCommunityItemRatingsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataTableCommunityItemRatingsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataSet reaches handlers only through
                ' GetDataTableCommunityItemRatingsCompletedEventArgs.
                RaiseEvent GetDataTableCommunityItemRatingsCompleted(Me, New GetDataTableCommunityItemRatingsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Another two-argument DataSet query, distinguished from the ratings query solely by its
        ''' operation name and SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetDataTableCommunityItemsWithComments", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetDataTableCommunityItemsWithComments(ByVal loginKey As String, ByVal culture As String) As System.Data.DataSet
            ' Sends loginKey then culture; no item identifier or paging values are included.
            Dim results() As Object = Me.Invoke("GetDataTableCommunityItemsWithComments", New Object() {loginKey, culture})
            ' The first response part is cast to DataSet, and a wrong runtime type would throw
            ' InvalidCastException.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Starts the query without a userState.
        ''' </summary>
        Public Overloads Sub GetDataTableCommunityItemsWithCommentsAsync(ByVal loginKey As String, ByVal culture As String)
            Me.GetDataTableCommunityItemsWithCommentsAsync(loginKey, culture, Nothing)
        End Sub

        ''' <summary>
        ''' Lazy delegate creation followed by InvokeAsync, matching every other operation.
        ''' </summary>
        Public Overloads Sub GetDataTableCommunityItemsWithCommentsAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            If (Me.GetDataTableCommunityItemsWithCommentsOperationCompleted Is Nothing) Then
                Me.GetDataTableCommunityItemsWithCommentsOperationCompleted = AddressOf Me.OnGetDataTableCommunityItemsWithCommentsOperationCompleted
            End If
            Me.InvokeAsync("GetDataTableCommunityItemsWithComments", New Object() {loginKey, culture}, Me.GetDataTableCommunityItemsWithCommentsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for the items-with-comments query.
        ''' </summary>
        Private Sub OnGetDataTableCommunityItemsWithCommentsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataTableCommunityItemsWithCommentsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the raw Results array so the event arguments can expose the DataSet.
                RaiseEvent GetDataTableCommunityItemsWithCommentsCompleted(Me, New GetDataTableCommunityItemsWithCommentsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Request shape matches the per-item rating queries; the response is an integer count.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetCommunityItemCommentCount", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetCommunityItemCommentCount(ByVal loginKey As String, ByVal culture As String, ByVal guid As String) As Integer
            ' Blocks until the server returns the count for the item identified by guid.
            Dim results() As Object = Me.Invoke("GetCommunityItemCommentCount", New Object() {loginKey, culture, guid})
            ' results(0) is cast to Integer, so a Nothing value would read as 0.
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetCommunityItemCommentCountAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String)
            Me.GetCommunityItemCommentCountAsync(loginKey, culture, guid, Nothing)
        End Sub

        ''' <summary>
        ''' The count arrives later through GetCommunityItemCommentCountCompleted, not from this
        ''' Sub.
        ''' </summary>
        Public Overloads Sub GetCommunityItemCommentCountAsync(ByVal loginKey As String, ByVal culture As String, ByVal guid As String, ByVal userState As Object)
            ' Caches the delegate on first use so repeated count requests share one callback.
            If (Me.GetCommunityItemCommentCountOperationCompleted Is Nothing) Then
                Me.GetCommunityItemCommentCountOperationCompleted = AddressOf Me.OnGetCommunityItemCommentCountOperationCompleted
            End If
            Me.InvokeAsync("GetCommunityItemCommentCount", New Object() {loginKey, culture, guid}, Me.GetCommunityItemCommentCountOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Handles completion of the count request.
        ''' </summary>
        Private Sub OnGetCommunityItemCommentCountOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCommunityItemCommentCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The integer is carried in Results within
                ' GetCommunityItemCommentCountCompletedEventArgs.
                RaiseEvent GetCommunityItemCommentCountCompleted(Me, New GetCommunityItemCommentCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Login has no return value; on the client side, success means only that Invoke returned
        ''' without throwing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/Login", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Sub Login(ByVal loginKey As String, ByVal culture As String)
            ' The result array from Invoke is discarded because the operation declares no output.
            Me.Invoke("Login", New Object() {loginKey, culture})
        End Sub

        ''' <summary>
        ''' Starts Login asynchronously with no userState.
        ''' </summary>
        Public Overloads Sub LoginAsync(ByVal loginKey As String, ByVal culture As String)
            Me.LoginAsync(loginKey, culture, Nothing)
        End Sub

        ''' <summary>
        ''' A failed login does not throw here; it shows up as Error in the LoginCompleted event.
        ''' </summary>
        Public Overloads Sub LoginAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            ' Stores the delegate on first use only.
            If (Me.LoginOperationCompleted Is Nothing) Then
                Me.LoginOperationCompleted = AddressOf Me.OnLoginOperationCompleted
            End If
            Me.InvokeAsync("Login", New Object() {loginKey, culture}, Me.LoginOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for Login, reporting only error, cancellation and user state.
        ''' </summary>
        Private Sub OnLoginOperationCompleted(ByVal arg As Object)
            If (Not (Me.LoginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Plain AsyncCompletedEventArgs is enough because Login yields no result.
                RaiseEvent LoginCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Five parameters are serialized as five child elements named after them, with isAdminTool
        ''' written as an XML boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/Login2", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Sub Login2(ByVal loginKey As String, ByVal culture As String, ByVal marketplaceVersion As String, ByVal evvalinVersion As String, ByVal isAdminTool As Boolean)
            ' The Boolean is boxed into the Object array; its position (fifth) must match the
            ' signature.
            Me.Invoke("Login2", New Object() {loginKey, culture, marketplaceVersion, evvalinVersion, isAdminTool})
        End Sub

        ''' <summary>
        ''' Forwards all five values with a Nothing userState.
        ''' </summary>
        Public Overloads Sub Login2Async(ByVal loginKey As String, ByVal culture As String, ByVal marketplaceVersion As String, ByVal evvalinVersion As String, ByVal isAdminTool As Boolean)
            Me.Login2Async(loginKey, culture, marketplaceVersion, evvalinVersion, isAdminTool, Nothing)
        End Sub

        ''' <summary>
        ''' Same five-element array as the blocking form, so both paths send identical request
        ''' bodies.
        ''' </summary>
        Public Overloads Sub Login2Async(ByVal loginKey As String, ByVal culture As String, ByVal marketplaceVersion As String, ByVal evvalinVersion As String, ByVal isAdminTool As Boolean, ByVal userState As Object)
            ' The delegate is created once per instance.
            If (Me.Login2OperationCompleted Is Nothing) Then
                Me.Login2OperationCompleted = AddressOf Me.OnLogin2OperationCompleted
            End If
            Me.InvokeAsync("Login2", New Object() {loginKey, culture, marketplaceVersion, evvalinVersion, isAdminTool}, Me.Login2OperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Runs when Login2 finishes and, like Login, carries no result value.
        ''' </summary>
        Private Sub OnLogin2OperationCompleted(ByVal arg As Object)
            If (Not (Me.Login2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error holds any fault; handlers must check it because nothing is thrown on this
                ' path.
                RaiseEvent Login2Completed(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The operation takes no arguments, so the request wrapper element is sent empty.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/FinishSession", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Sub FinishSession()
            ' New Object(-1) {} is a zero-length array in VB, since -1 is the upper bound. This
            ' matches the method's empty parameter list.
            Me.Invoke("FinishSession", New Object(-1) {})
        End Sub

        ''' <summary>
        ''' Starts FinishSession asynchronously without a userState.
        ''' </summary>
        Public Overloads Sub FinishSessionAsync()
            Me.FinishSessionAsync(Nothing)
        End Sub

        ''' <summary>
        ''' Only userState can vary between calls; the argument array is always empty.
        ''' </summary>
        Public Overloads Sub FinishSessionAsync(ByVal userState As Object)
            ' Caches the callback on first use.
            If (Me.FinishSessionOperationCompleted Is Nothing) Then
                Me.FinishSessionOperationCompleted = AddressOf Me.OnFinishSessionOperationCompleted
            End If
            Me.InvokeAsync("FinishSession", New Object(-1) {}, Me.FinishSessionOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for FinishSession, which has no result to forward.
        ''' </summary>
        Private Sub OnFinishSessionOperationCompleted(ByVal arg As Object)
            If (Not (Me.FinishSessionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Reports error, cancellation and user state only.
                RaiseEvent FinishSessionCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The parameter is named Culture with a capital C. Because wrapped literal style names
        ''' each element after its parameter, renaming it would change the element the server
        ''' receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/SetCulture", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Sub SetCulture(ByVal Culture As String)
            ' A single-element array carrying the culture string.
            Me.Invoke("SetCulture", New Object() {Culture})
        End Sub

        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub SetCultureAsync(ByVal Culture As String)
            Me.SetCultureAsync(Culture, Nothing)
        End Sub

        ''' <summary>
        ''' The same Culture value is placed in the array as in the blocking call.
        ''' </summary>
        Public Overloads Sub SetCultureAsync(ByVal Culture As String, ByVal userState As Object)
            ' Creates the completion delegate only on the first asynchronous call.
            If (Me.SetCultureOperationCompleted Is Nothing) Then
                Me.SetCultureOperationCompleted = AddressOf Me.OnSetCultureOperationCompleted
            End If
            Me.InvokeAsync("SetCulture", New Object() {Culture}, Me.SetCultureOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for SetCulture.
        ''' </summary>
        Private Sub OnSetCultureOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetCultureCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' No result is returned, so only status fields are forwarded.
                RaiseEvent SetCultureCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Two-argument void operation; on the client side, success means only that no exception
        ''' was thrown.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/ResetTransactions", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Sub ResetTransactions(ByVal loginKey As String, ByVal culture As String)
            ' Sends loginKey and culture in signature order and ignores the returned array.
            Me.Invoke("ResetTransactions", New Object() {loginKey, culture})
        End Sub

        ''' <summary>
        ''' Async overload without userState.
        ''' </summary>
        Public Overloads Sub ResetTransactionsAsync(ByVal loginKey As String, ByVal culture As String)
            Me.ResetTransactionsAsync(loginKey, culture, Nothing)
        End Sub

        ''' <summary>
        ''' Completes through ResetTransactionsCompleted, whose Error property reports any fault.
        ''' </summary>
        Public Overloads Sub ResetTransactionsAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            ' Lazy creation of the completion delegate.
            If (Me.ResetTransactionsOperationCompleted Is Nothing) Then
                Me.ResetTransactionsOperationCompleted = AddressOf Me.OnResetTransactionsOperationCompleted
            End If
            Me.InvokeAsync("ResetTransactions", New Object() {loginKey, culture}, Me.ResetTransactionsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Handles completion of ResetTransactions.
        ''' </summary>
        Private Sub OnResetTransactionsOperationCompleted(ByVal arg As Object)
            If (Not (Me.ResetTransactionsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Builds plain AsyncCompletedEventArgs because the operation returns nothing.
                RaiseEvent ResetTransactionsCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Three string parameters; id becomes the third child element of the request wrapper.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/SetTransactionSetId", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Sub SetTransactionSetId(ByVal loginKey As String, ByVal culture As String, ByVal id As String)
            ' Argument order loginKey, culture, id must stay aligned with the signature for
            ' positional serialization.
            Me.Invoke("SetTransactionSetId", New Object() {loginKey, culture, id})
        End Sub

        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub SetTransactionSetIdAsync(ByVal loginKey As String, ByVal culture As String, ByVal id As String)
            Me.SetTransactionSetIdAsync(loginKey, culture, id, Nothing)
        End Sub

        ''' <summary>
        ''' Non-blocking form of SetTransactionSetId; the outcome arrives through
        ''' SetTransactionSetIdCompleted.
        ''' </summary>
        Public Overloads Sub SetTransactionSetIdAsync(ByVal loginKey As String, ByVal culture As String, ByVal id As String, ByVal userState As Object)
            ' Caches the delegate once per proxy instance.
            If (Me.SetTransactionSetIdOperationCompleted Is Nothing) Then
                Me.SetTransactionSetIdOperationCompleted = AddressOf Me.OnSetTransactionSetIdOperationCompleted
            End If
            Me.InvokeAsync("SetTransactionSetId", New Object() {loginKey, culture, id}, Me.SetTransactionSetIdOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for SetTransactionSetId.
        ''' </summary>
        Private Sub OnSetTransactionSetIdOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetTransactionSetIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards only error, cancellation and user state, since the operation yields no
                ' value.
                RaiseEvent SetTransactionSetIdCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

    End Class

End Namespace
