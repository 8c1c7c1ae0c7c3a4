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
        ''' Completion callback for the asynchronous form of ClearCategoryFromSolution. It forwards
        ''' only Error, Cancelled and UserState, wrapped in a plain AsyncCompletedEventArgs.
        ''' Subscribers to ClearCategoryFromSolutionCompleted therefore get no result value and must
        ''' check Error to learn whether the call succeeded.
        ''' </summary>
        Private Sub OnClearCategoryFromSolutionOperationCompleted(ByVal arg As Object)
            ' The completion callback runs on the context captured when InvokeAsync was called. A
            ' call started on the Windows Forms UI thread therefore raises this event on that
            ' thread.
            If (Not (Me.ClearCategoryFromSolutionCompletedEvent) Is Nothing) Then
                ' InvokeAsync always hands this callback an InvokeCompletedEventArgs, so the cast
                ' matches what the base class passes.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserState is passed through unchanged. A handler shared by several pending calls
                ' can compare it with the token it supplied to tell which call finished. Me is the
                ' sender, so one handler can also serve several proxy instances.
                RaiseEvent ClearCategoryFromSolutionCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/AddCategoryToSolution", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub AddCategoryToSolution(ByVal loginKey As String, ByVal culture As String, ByVal categoryGuid As String, ByVal solutionGuid As String, ByVal solutionItemVersion As Long)
            ' With wrapped literal binding, each parameter name becomes the XML element name in
            ' the request. Renaming a parameter here changes the message the service receives. The
            ' array passed to Invoke must also list the values in the same order as this method's
            ' parameters.
            Me.Invoke("AddCategoryToSolution", New Object() {loginKey, culture, categoryGuid, solutionGuid, solutionItemVersion})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AddCategoryToSolutionAsync(ByVal loginKey As String, ByVal culture As String, ByVal categoryGuid As String, ByVal solutionGuid As String, ByVal solutionItemVersion As Long)
            ' Passing Nothing as userState means this call has no token that CancelAsync can
            ' target individually.
            Me.AddCategoryToSolutionAsync(loginKey, culture, categoryGuid, solutionGuid, solutionItemVersion, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AddCategoryToSolutionAsync(ByVal loginKey As String, ByVal culture As String, ByVal categoryGuid As String, ByVal solutionGuid As String, ByVal solutionItemVersion As Long, ByVal userState As Object)
            ' The field belongs to each instance, so each proxy builds its own delegate bound to
            ' its own handler. Completions routed through it fire this instance's event and never
            ' another instance's.
            If (Me.AddCategoryToSolutionOperationCompleted Is Nothing) Then
                ' The callback delegate is created on first use and then reused for every later
                ' call, so repeated calls do not allocate a new delegate.
                Me.AddCategoryToSolutionOperationCompleted = AddressOf Me.OnAddCategoryToSolutionOperationCompleted
            End If
            ' InvokeAsync is given the blocking method's name because the SOAP metadata is read
            ' from that method's attribute. Renaming the blocking method without updating this
            ' string breaks the asynchronous form. A userState that is not Nothing must be unique
            ' among calls still pending on this instance, or the call is refused.
            Me.InvokeAsync("AddCategoryToSolution", New Object() {loginKey, culture, categoryGuid, solutionGuid, solutionItemVersion}, Me.AddCategoryToSolutionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for AddCategoryToSolutionAsync. The base class calls it once for
        ''' each InvokeAsync call, whether the request succeeded, failed or was cancelled. It turns
        ''' that single notification into the public AddCategoryToSolutionCompleted event.
        ''' </summary>
        Private Sub OnAddCategoryToSolutionOperationCompleted(ByVal arg As Object)
            ' If no handler is attached, the outcome is dropped here. That includes any Error, so
            ' an asynchronous failure goes unnoticed unless a handler is subscribed.
            If (Not (Me.AddCategoryToSolutionCompletedEvent) Is Nothing) Then
                ' Results is not read below. AddCategoryToSolution is a Sub, so the reply carries
                ' nothing the event needs to pass on.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' When the call failed, Error holds the exception that describes the failure.
                ' Handlers should check it before assuming the category was added.
                RaiseEvent AddCategoryToSolutionCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/SaveSolutionDetails", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SaveSolutionDetails(ByVal loginKey As String, ByVal culture As String, ByVal solutionGuid As System.Guid, ByVal itemVersion As Long, ByVal solutionName As String, ByVal logoID As Integer, ByVal ignoreIgnite As Boolean)
            ' Invoke blocks until the response arrives or the client Timeout elapses, which
            ' defaults to 100 seconds. Called from the UI thread, the form stops responding for
            ' that time. A SOAP fault surfaces here as an exception.
            Me.Invoke("SaveSolutionDetails", New Object() {loginKey, culture, solutionGuid, itemVersion, solutionName, logoID, ignoreIgnite})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveSolutionDetailsAsync(ByVal loginKey As String, ByVal culture As String, ByVal solutionGuid As System.Guid, ByVal itemVersion As Long, ByVal solutionName As String, ByVal logoID As Integer, ByVal ignoreIgnite As Boolean)
            ' Forwards with userState Nothing. Handlers of SaveSolutionDetailsCompleted then see
            ' UserState as Nothing and cannot use it to tell concurrent saves apart.
            Me.SaveSolutionDetailsAsync(loginKey, culture, solutionGuid, itemVersion, solutionName, logoID, ignoreIgnite, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveSolutionDetailsAsync(ByVal loginKey As String, ByVal culture As String, ByVal solutionGuid As System.Guid, ByVal itemVersion As Long, ByVal solutionName As String, ByVal logoID As Integer, ByVal ignoreIgnite As Boolean, ByVal userState As Object)
            ' Same lazy setup as the other Async overloads. Only the first call on this instance
            ' assigns the field, so its value stays the same for the rest of the instance's life.
            If (Me.SaveSolutionDetailsOperationCompleted Is Nothing) Then
                ' AddressOf binds the handler to this instance, so the stored delegate holds a
                ' reference to the proxy for as long as the field keeps it.
                Me.SaveSolutionDetailsOperationCompleted = AddressOf Me.OnSaveSolutionDetailsOperationCompleted
            End If
            ' The array must hold the same seven values, in the same order, as the blocking
            ' SaveSolutionDetails, because the request is described by that method's attribute and
            ' parameter list. solutionGuid stays a System.Guid here, and ignoreIgnite stays a
            ' Boolean.
            Me.InvokeAsync("SaveSolutionDetails", New Object() {loginKey, culture, solutionGuid, itemVersion, solutionName, logoID, ignoreIgnite}, Me.SaveSolutionDetailsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for SaveSolutionDetailsAsync. SaveSolutionDetails returns nothing,
        ''' so the event carries only the error, the cancelled flag and the caller's token.
        ''' </summary>
        Private Sub OnSaveSolutionDetailsOperationCompleted(ByVal arg As Object)
            ' VB names an event's hidden delegate field by adding Event to the event's name.
            ' Testing that field for Nothing is how this code checks whether any handler is
            ' attached, and it skips building the args object when none is.
            If (Not (Me.SaveSolutionDetailsCompletedEvent) Is Nothing) Then
                ' arg is typed Object because the callback is a SendOrPostCallback, which passes
                ' one untyped value.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancelled is True when CancelAsync was called with this call's userState before
                ' the call completed.
                RaiseEvent SaveSolutionDetailsCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetSolutionDetailsByGuidAndItemVersion", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSolutionDetailsByGuidAndItemVersion(ByVal loginKey As String, ByVal culture As String, ByVal solutionGuid As String, ByVal itemVersion As Long) As Integer()
            ' Invoke writes the four values into the request in this order, sends it, and returns
            ' the reply's parts as an Object array with the return value first.
            Dim results() As Object = Me.Invoke("GetSolutionDetailsByGuidAndItemVersion", New Object() {loginKey, culture, solutionGuid, itemVersion})
            ' Element 0 holds the response's single return value. Invoke throws on a fault, so
            ' this cast is reached only after a successful reply.
            Return CType(results(0),Integer())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSolutionDetailsByGuidAndItemVersionAsync(ByVal loginKey As String, ByVal culture As String, ByVal solutionGuid As String, ByVal itemVersion As Long)
            ' Forwards to the overload that takes a token, passing userState Nothing. The
            ' Integer() result then reaches callers only through
            ' GetSolutionDetailsByGuidAndItemVersionCompleted.
            Me.GetSolutionDetailsByGuidAndItemVersionAsync(loginKey, culture, solutionGuid, itemVersion, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSolutionDetailsByGuidAndItemVersionAsync(ByVal loginKey As String, ByVal culture As String, ByVal solutionGuid As String, ByVal itemVersion As Long, ByVal userState As Object)
            ' The delegate is created once per instance; every later lookup reuses it, whatever
            ' solution it asks for.
            If (Me.GetSolutionDetailsByGuidAndItemVersionOperationCompleted Is Nothing) Then
                Me.GetSolutionDetailsByGuidAndItemVersionOperationCompleted = AddressOf Me.OnGetSolutionDetailsByGuidAndItemVersionOperationCompleted
            End If
            ' solutionGuid is a String here, not the System.Guid used by SaveSolutionDetails and
            ' DeleteSolution. It is sent as given, with no format check on the client side.
            Me.InvokeAsync("GetSolutionDetailsByGuidAndItemVersion", New Object() {loginKey, culture, solutionGuid, itemVersion}, Me.GetSolutionDetailsByGuidAndItemVersionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for GetSolutionDetailsByGuidAndItemVersionAsync. Unlike the void
        ''' operations, it builds a typed args object that holds the reply's parts, so handlers can
        ''' read the Integer() result from it.
        ''' </summary>
        Private Sub OnGetSolutionDetailsByGuidAndItemVersionOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the Integer() result of the lookup is discarded along with any
            ' error.
            If (Not (Me.GetSolutionDetailsByGuidAndItemVersionCompletedEvent) Is Nothing) Then
                ' invokeArgs.Results holds the reply's parts in the layout Invoke returns for the
                ' blocking form, so element 0 is the Integer() value.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' This args class carries invokeArgs.Results, because this operation returns a
                ' value; the no-result operations use plain AsyncCompletedEventArgs.
                RaiseEvent GetSolutionDetailsByGuidAndItemVersionCompleted(Me, New GetSolutionDetailsByGuidAndItemVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetSolutionGuidsByCategoryGuid", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSolutionGuidsByCategoryGuid(ByVal loginKey As String, ByVal culture As String, ByVal categoryGuid As String) As System.Data.DataSet
            ' The category is identified by a String, the same form AddCategoryToSolution uses for
            ' categoryGuid.
            Dim results() As Object = Me.Invoke("GetSolutionGuidsByCategoryGuid", New Object() {loginKey, culture, categoryGuid})
            ' The DataSet is rebuilt from the XML in the response, so it holds a copy of the data,
            ' not a live connection to the service.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSolutionGuidsByCategoryGuidAsync(ByVal loginKey As String, ByVal culture As String, ByVal categoryGuid As String)
            ' Forwards with userState Nothing. Handlers then cannot tell which category a
            ' completed lookup was for unless they track it themselves.
            Me.GetSolutionGuidsByCategoryGuidAsync(loginKey, culture, categoryGuid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSolutionGuidsByCategoryGuidAsync(ByVal loginKey As String, ByVal culture As String, ByVal categoryGuid As String, ByVal userState As Object)
            ' Only the first asynchronous lookup on this instance creates the delegate. Later
            ' lookups share it, whatever category they ask for.
            If (Me.GetSolutionGuidsByCategoryGuidOperationCompleted Is Nothing) Then
                Me.GetSolutionGuidsByCategoryGuidOperationCompleted = AddressOf Me.OnGetSolutionGuidsByCategoryGuidOperationCompleted
            End If
            ' Several lookups may be pending at once. Giving each one a distinct userState, such
            ' as a new Object per call, lets handlers match each DataSet to its request.
            Me.InvokeAsync("GetSolutionGuidsByCategoryGuid", New Object() {loginKey, culture, categoryGuid}, Me.GetSolutionGuidsByCategoryGuidOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for GetSolutionGuidsByCategoryGuidAsync. It carries the reply's
        ''' parts into a typed args object so handlers can reach the DataSet.
        ''' </summary>
        Private Sub OnGetSolutionGuidsByCategoryGuidOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSolutionGuidsByCategoryGuidCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState travel alongside Results, so handlers can check
                ' for failure or cancellation before reading the DataSet.
                RaiseEvent GetSolutionGuidsByCategoryGuidCompleted(Me, New GetSolutionGuidsByCategoryGuidCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/DeleteSolution", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub DeleteSolution(ByVal loginKey As String, ByVal culture As String, ByVal solutionGuid As System.Guid)
            ' solutionGuid is sent as a System.Guid, matching SaveSolutionDetails and not the
            ' String form used by the category calls.
            Me.Invoke("DeleteSolution", New Object() {loginKey, culture, solutionGuid})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteSolutionAsync(ByVal loginKey As String, ByVal culture As String, ByVal solutionGuid As System.Guid)
            ' Forwards with userState Nothing. A handler of DeleteSolutionCompleted then learns
            ' only success or failure, not which solution the call was for.
            Me.DeleteSolutionAsync(loginKey, culture, solutionGuid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteSolutionAsync(ByVal loginKey As String, ByVal culture As String, ByVal solutionGuid As System.Guid, ByVal userState As Object)
            ' As in the other Async overloads, the delegate is assigned once per instance and
            ' reused by every later delete.
            If (Me.DeleteSolutionOperationCompleted Is Nothing) Then
                Me.DeleteSolutionOperationCompleted = AddressOf Me.OnDeleteSolutionOperationCompleted
            End If
            ' The System.Guid is boxed into the Object array and written by the XML serializer,
            ' just as in the blocking DeleteSolution.
            Me.InvokeAsync("DeleteSolution", New Object() {loginKey, culture, solutionGuid}, Me.DeleteSolutionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for DeleteSolutionAsync. DeleteSolution returns nothing, so success
        ''' shows only as Error being Nothing and Cancelled being False.
        ''' </summary>
        Private Sub OnDeleteSolutionOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteSolutionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The plain AsyncCompletedEventArgs fits here because there is no result to carry.
                RaiseEvent DeleteSolutionCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/UploadImageData", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadImageData(ByVal loginKey As String, ByVal culture As String, ByVal table As String, ByVal column As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal imageData() As Byte) As Integer
            ' imageData is written as base64 text, which grows the payload by about a third. For
            ' example, 300,000 bytes of image data become 400,000 characters on the wire, and the
            ' whole message is held in memory while it is built.
            Dim results() As Object = Me.Invoke("UploadImageData", New Object() {loginKey, culture, table, column, imageData})
            ' results(0) is the boxed Integer return value. CType unboxes it through VB's runtime
            ' conversion before it is handed to the caller.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UploadImageDataAsync(ByVal loginKey As String, ByVal culture As String, ByVal table As String, ByVal column As String, ByVal imageData() As Byte)
            ' Same as the blocking call but without waiting; the returned Integer arrives through
            ' UploadImageDataCompleted instead.
            Me.UploadImageDataAsync(loginKey, culture, table, column, imageData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UploadImageDataAsync(ByVal loginKey As String, ByVal culture As String, ByVal table As String, ByVal column As String, ByVal imageData() As Byte, ByVal userState As Object)
            ' The delegate is created on the first asynchronous upload for this instance and
            ' shared by all later uploads.
            If (Me.UploadImageDataOperationCompleted Is Nothing) Then
                Me.UploadImageDataOperationCompleted = AddressOf Me.OnUploadImageDataOperationCompleted
            End If
            ' The same five values as the blocking UploadImageData go into the request. imageData
            ' is written as base64 according to the attribute on that method's parameter, even
            ' though this overload's parameter carries no attribute.
            Me.InvokeAsync("UploadImageData", New Object() {loginKey, culture, table, column, imageData}, Me.UploadImageDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for UploadImageDataAsync. It hands the reply's parts to a typed args
        ''' object so the Integer returned by the service reaches handlers.
        ''' </summary>
        Private Sub OnUploadImageDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadImageDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is passed even when Error is set. Handlers should check Error first
                ' before treating the returned Integer as meaningful.
                RaiseEvent UploadImageDataCompleted(Me, New UploadImageDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/SaveCommunityTemplate", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SaveCommunityTemplate(ByVal loginKey As String, ByVal culture As String, ByVal dataKeys() As String, ByVal dataValues() As Object)
            ' Each element of dataValues is written with its runtime XML type. Every element must
            ' therefore be a type the XML serializer already knows, or building the request fails
            ' before anything is sent.
            Me.Invoke("SaveCommunityTemplate", New Object() {loginKey, culture, dataKeys, dataValues})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveCommunityTemplateAsync(ByVal loginKey As String, ByVal culture As String, ByVal dataKeys() As String, ByVal dataValues() As Object)
            ' Forwards with userState Nothing. SaveCommunityTemplateCompleted then reports only
            ' Error and Cancelled, with no token to link it to this call.
            Me.SaveCommunityTemplateAsync(loginKey, culture, dataKeys, dataValues, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveCommunityTemplateAsync(ByVal loginKey As String, ByVal culture As String, ByVal dataKeys() As String, ByVal dataValues() As Object, ByVal userState As Object)
            ' As elsewhere, the callback delegate is created on first use and reused by every
            ' later save from this instance.
            If (Me.SaveCommunityTemplateOperationCompleted Is Nothing) Then
                Me.SaveCommunityTemplateOperationCompleted = AddressOf Me.OnSaveCommunityTemplateOperationCompleted
            End If
            ' dataKeys and dataValues are sent as two separate arrays. The proxy does not compare
            ' their lengths, so how keys pair with values is decided on the service side.
            Me.InvokeAsync("SaveCommunityTemplate", New Object() {loginKey, culture, dataKeys, dataValues}, Me.SaveCommunityTemplateOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for SaveCommunityTemplateAsync. It reports the outcome only, because
        ''' the blocking SaveCommunityTemplate returns nothing.
        ''' </summary>
        Private Sub OnSaveCommunityTemplateOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveCommunityTemplateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are copied straight from the base class's args, so the event
                ' sees exactly what the transport reported.
                RaiseEvent SaveCommunityTemplateCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/ClearCommunityTemplateProperties", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub ClearCommunityTemplateProperties(ByVal loginKey As String, ByVal culture As String)
            ' Takes only the login key and culture, so whatever it clears is decided on the
            ' service side.
            Me.Invoke("ClearCommunityTemplateProperties", New Object() {loginKey, culture})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ClearCommunityTemplatePropertiesAsync(ByVal loginKey As String, ByVal culture As String)
            ' Forwards with userState Nothing, leaving the operation without a token for matching
            ' or cancellation.
            Me.ClearCommunityTemplatePropertiesAsync(loginKey, culture, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ClearCommunityTemplatePropertiesAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            ' The delegate is built once per instance and shared by every later asynchronous
            ' clear.
            If (Me.ClearCommunityTemplatePropertiesOperationCompleted Is Nothing) Then
                Me.ClearCommunityTemplatePropertiesOperationCompleted = AddressOf Me.OnClearCommunityTemplatePropertiesOperationCompleted
            End If
            ' Only two values are sent. The request names nothing to clear beyond the login key
            ' and culture, as in the blocking form.
            Me.InvokeAsync("ClearCommunityTemplateProperties", New Object() {loginKey, culture}, Me.ClearCommunityTemplatePropertiesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for ClearCommunityTemplatePropertiesAsync. It forwards the outcome
        ''' to ClearCommunityTemplatePropertiesCompleted with no result value.
        ''' </summary>
        Private Sub OnClearCommunityTemplatePropertiesOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClearCommunityTemplatePropertiesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A handler that saves properties after this clear should wait for this event with
                ' Error Nothing. The asynchronous calls are otherwise not ordered by the proxy.
                RaiseEvent ClearCommunityTemplatePropertiesCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/SaveCommunityTemplateProperty", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SaveCommunityTemplateProperty(ByVal loginKey As String, ByVal culture As String, ByVal propertyName As String, ByVal propertyValue As String)
            ' Each call sends one name and one value, so saving several properties takes one round
            ' trip per property.
            Me.Invoke("SaveCommunityTemplateProperty", New Object() {loginKey, culture, propertyName, propertyValue})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveCommunityTemplatePropertyAsync(ByVal loginKey As String, ByVal culture As String, ByVal propertyName As String, ByVal propertyValue As String)
            ' Forwards with userState Nothing. When several properties are saved asynchronously
            ' this way, handlers cannot tell which one completed.
            Me.SaveCommunityTemplatePropertyAsync(loginKey, culture, propertyName, propertyValue, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveCommunityTemplatePropertyAsync(ByVal loginKey As String, ByVal culture As String, ByVal propertyName As String, ByVal propertyValue As String, ByVal userState As Object)
            ' The delegate is created on the first asynchronous property save and reused for all
            ' later ones on this instance.
            If (Me.SaveCommunityTemplatePropertyOperationCompleted Is Nothing) Then
                Me.SaveCommunityTemplatePropertyOperationCompleted = AddressOf Me.OnSaveCommunityTemplatePropertyOperationCompleted
            End If
            ' propertyName and propertyValue are both sent as plain strings; any conversion of the
            ' value happens on the service side.
            Me.InvokeAsync("SaveCommunityTemplateProperty", New Object() {loginKey, culture, propertyName, propertyValue}, Me.SaveCommunityTemplatePropertyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for SaveCommunityTemplatePropertyAsync. The event reports success or
        ''' failure of a single property save.
        ''' </summary>
        Private Sub OnSaveCommunityTemplatePropertyOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveCommunityTemplatePropertyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserState is the token given to the overload above. Passing the property name
                ' there would let a handler see which save finished.
                RaiseEvent SaveCommunityTemplatePropertyCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/SaveItemViewEnd", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SaveItemViewEnd(ByVal loginKey As String, ByVal culture As String, ByVal uploadGuid As String, ByVal uploadId As Integer, ByVal viewDataCheckSum As String, ByVal viewId As Integer, ByVal viewName As String)
            ' uploadGuid is a String while uploadId and viewId are Integers. The values are sent
            ' in this fixed order, which must match the parameter order above.
            Me.Invoke("SaveItemViewEnd", New Object() {loginKey, culture, uploadGuid, uploadId, viewDataCheckSum, viewId, viewName})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveItemViewEndAsync(ByVal loginKey As String, ByVal culture As String, ByVal uploadGuid As String, ByVal uploadId As Integer, ByVal viewDataCheckSum As String, ByVal viewId As Integer, ByVal viewName As String)
            ' Forwards with userState Nothing, so SaveItemViewEndCompleted cannot be tied to a
            ' particular view by its token.
            Me.SaveItemViewEndAsync(loginKey, culture, uploadGuid, uploadId, viewDataCheckSum, viewId, viewName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveItemViewEndAsync(ByVal loginKey As String, ByVal culture As String, ByVal uploadGuid As String, ByVal uploadId As Integer, ByVal viewDataCheckSum As String, ByVal viewId As Integer, ByVal viewName As String, ByVal userState As Object)
            ' The delegate is assigned once per instance, like the other Async overloads.
            If (Me.SaveItemViewEndOperationCompleted Is Nothing) Then
                Me.SaveItemViewEndOperationCompleted = AddressOf Me.OnSaveItemViewEndOperationCompleted
            End If
            ' The seven values keep the blocking SaveItemViewEnd order. viewDataCheckSum is passed
            ' as a String without any check on the client side.
            Me.InvokeAsync("SaveItemViewEnd", New Object() {loginKey, culture, uploadGuid, uploadId, viewDataCheckSum, viewId, viewName}, Me.SaveItemViewEndOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for SaveItemViewEndAsync. It forwards Error, Cancelled and UserState
        ''' only, since the operation returns nothing.
        ''' </summary>
        Private Sub OnSaveItemViewEndOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveItemViewEndCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers learn only whether the service accepted the call; nothing from the
                ' reply is passed on.
                RaiseEvent SaveItemViewEndCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/FinishAdminSave", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub FinishAdminSave(ByVal loginKey As String, ByVal culture As String)
            ' Sends only the login key and culture, so any pending work it completes is tracked by
            ' the service for that login.
            Me.Invoke("FinishAdminSave", New Object() {loginKey, culture})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub FinishAdminSaveAsync(ByVal loginKey As String, ByVal culture As String)
            ' Forwards with userState Nothing. Only the Error and Cancelled flags of the
            ' completion identify how it went.
            Me.FinishAdminSaveAsync(loginKey, culture, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub FinishAdminSaveAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            ' The delegate is created once and reused for every later asynchronous FinishAdminSave
            ' on this instance.
            If (Me.FinishAdminSaveOperationCompleted Is Nothing) Then
                Me.FinishAdminSaveOperationCompleted = AddressOf Me.OnFinishAdminSaveOperationCompleted
            End If
            ' As in the blocking form, only the login key and culture are sent.
            Me.InvokeAsync("FinishAdminSave", New Object() {loginKey, culture}, Me.FinishAdminSaveOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for FinishAdminSaveAsync. It raises FinishAdminSaveCompleted with no
        ''' result value.
        ''' </summary>
        Private Sub OnFinishAdminSaveOperationCompleted(ByVal arg As Object)
            If (Not (Me.FinishAdminSaveCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error set here means the service did not complete the save. Callers waiting on
                ' this event should not treat the save as finished in that case.
                RaiseEvent FinishAdminSaveCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/FinishAdminSaveGetLastID", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FinishAdminSaveGetLastID(ByVal loginKey As String, ByVal culture As String) As String
            ' Two values are sent, and the reply's return value comes back as element 0 of the
            ' array.
            Dim results() As Object = Me.Invoke("FinishAdminSaveGetLastID", New Object() {loginKey, culture})
            ' The single return value is cast to String. The service's reply decides whether this
            ' is empty.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub FinishAdminSaveGetLastIDAsync(ByVal loginKey As String, ByVal culture As String)
            ' Forwards with userState Nothing. The returned String then reaches handlers only
            ' through FinishAdminSaveGetLastIDCompleted.
            Me.FinishAdminSaveGetLastIDAsync(loginKey, culture, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub FinishAdminSaveGetLastIDAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            ' The callback delegate is built on first use and kept in the field for later calls.
            If (Me.FinishAdminSaveGetLastIDOperationCompleted Is Nothing) Then
                Me.FinishAdminSaveGetLastIDOperationCompleted = AddressOf Me.OnFinishAdminSaveGetLastIDOperationCompleted
            End If
            ' The request holds the same two values as the blocking FinishAdminSaveGetLastID, in
            ' the same order.
            Me.InvokeAsync("FinishAdminSaveGetLastID", New Object() {loginKey, culture}, Me.FinishAdminSaveGetLastIDOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for FinishAdminSaveGetLastIDAsync. The String reply reaches handlers
        ''' through the typed args built from Results.
        ''' </summary>
        Private Sub OnFinishAdminSaveGetLastIDOperationCompleted(ByVal arg As Object)
            If (Not (Me.FinishAdminSaveGetLastIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are all passed on, so a handler can
                ' check for failure before reading the returned String.
                RaiseEvent FinishAdminSaveGetLastIDCompleted(Me, New FinishAdminSaveGetLastIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/AddCommunityItem", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub AddCommunityItem(ByVal loginKey As String, ByVal culture As String, ByVal itemTypeId As Integer, ByVal name As String, ByVal description As String, ByVal keywords As String, ByVal linktext As String, ByVal link As String, ByVal importance As Integer, ByVal version As String, ByVal iconId As Integer, ByVal minVersion As Integer, ByVal maxVersion As Integer, ByVal latestLocalDate As Date, ByVal checksum As String, ByVal deployedFlags As Integer, ByVal showToUser As Boolean, ByVal forceUpdate As Boolean, ByVal deprecated As Boolean, ByVal specialGroup As ULong, ByVal runGuid As System.Guid, ByVal termsOfService As String)
            ' latestLocalDate is written as an xs:dateTime. Its Kind decides whether a time zone
            ' offset is included, so Local, Utc and Unspecified values produce different text.
            Me.Invoke("AddCommunityItem", New Object() {loginKey, culture, itemTypeId, name, description, keywords, linktext, link, importance, version, iconId, minVersion, maxVersion, latestLocalDate, checksum, deployedFlags, showToUser, forceUpdate, deprecated, specialGroup, runGuid, termsOfService})
        End Sub
        
    End Class
    
End Namespace
