' Defines part of a SOAP client for a remote CommunityConnector service that returns row counts,
' single values and filtered DataSets, together with XML-serializable data classes and typed
' completion-argument classes. Each remote operation comes in two forms. The blocking function
' calls Invoke and casts element 0 of the returned array. The Async subs call InvokeAsync, which
' later runs a private On...OperationCompleted handler that wraps the InvokeCompletedEventArgs in
' a typed args class and raises the matching Completed event. Each operation's completion delegate
' is created on its first async call and reused after that, and reading Result on any typed args
' class rethrows a stored error or cancellation.
Option Strict On
Option Explicit On


Namespace MelriNia
    
    Partial Public Class CommunityConnector
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Raised when GetDataTableCommunityFilesAsync finishes, but only if a handler was attached
        ''' before completion. Handlers should check Error and Cancelled, or read Result inside a
        ''' Try, because Result throws in both cases.
        ''' </summary>
        Public Event GetDataTableCommunityFilesCompleted As GetDataTableCommunityFilesCompletedEventHandler
        
        ''' <summary>
        ''' Raised for GetRowCountAsync. Results of several pending calls are told apart only by the
        ''' UserState on the args, since all of them raise this one event.
        ''' </summary>
        Public Event GetRowCountCompleted As GetRowCountCompletedEventHandler
        
        Public Event GetRowCountWithFilterCompleted As GetRowCountWithFilterCompletedEventHandler
        
        Public Event GetScalarValueCompleted As GetScalarValueCompletedEventHandler
        
        ''' <summary>
        ''' Raised for GetDatasetWithFilterAsync. The typed args expose the DataSet that the
        ''' synchronous GetDatasetWithFilter would have returned.
        ''' </summary>
        Public Event GetDatasetWithFilterCompleted As GetDatasetWithFilterCompletedEventHandler
        
        Public Event GetDatasetWithFilterAndColumnsCompleted As GetDatasetWithFilterAndColumnsCompletedEventHandler
        
        ''' <summary>
        ''' Starts the request without waiting for it. userState comes back unchanged in the
        ''' completed args and is the key CancelAsync uses, so each pending call should get its own
        ''' state object if it must be cancelled or recognised individually.
        ''' </summary>
        Public Overloads Sub GetDataTableCommunityFilesAsync(ByVal loginKey As String, ByVal culture As String, ByVal userState As Object)
            ' Builds the completion delegate once and keeps it in a field, so later calls reuse
            ' the same delegate instead of creating a new one each time.
            If (Me.GetDataTableCommunityFilesOperationCompleted Is Nothing) Then
                Me.GetDataTableCommunityFilesOperationCompleted = AddressOf Me.OnGetDataTableCommunityFilesOperationCompleted
            End If
            ' The arguments are packed in the service's parameter order, and InvokeAsync maps them
            ' to the request by position, so reordering this array would send values under the
            ' wrong parameter names.
            Me.InvokeAsync("GetDataTableCommunityFiles", New Object() {loginKey, culture}, Me.GetDataTableCommunityFilesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback handed to InvokeAsync. arg is always the InvokeCompletedEventArgs
        ''' that the base class built for this call.
        ''' </summary>
        Private Sub OnGetDataTableCommunityFilesOperationCompleted(ByVal arg As Object)
            ' Checks the implicit backing field of the event. With no subscribers the response,
            ' including any error, is dropped here and reaches nobody.
            If (Not (Me.GetDataTableCommunityFilesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed through unchanged. The typed
                ' args decide on read whether to return results(0) or throw.
                RaiseEvent GetDataTableCommunityFilesCompleted(Me, New GetDataTableCommunityFilesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sets the SOAP action and the request and response namespaces, and marks the message as
        ''' document/literal wrapped. The action string and the wrapper element namespace are taken
        ''' from these values, so they must match what the service expects.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetRowCount", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRowCount(ByVal loginKey As String, ByVal Culture As String, ByVal tableName As String) As Integer
            ' Invoke blocks until the response arrives. A SOAP fault or transport failure surfaces
            ' as an exception from this call, before the cast below is reached.
            Dim results() As Object = Me.Invoke("GetRowCount", New Object() {loginKey, Culture, tableName})
            ' Element 0 of the array is the operation's return value. If it were Nothing, CType to
            ' Integer would yield 0 rather than throw.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub GetRowCountAsync(ByVal loginKey As String, ByVal Culture As String, ByVal tableName As String)
            ' Overload without a state object. It forwards Nothing, so the completed args carry no
            ' UserState and this call cannot be singled out by state.
            Me.GetRowCountAsync(loginKey, Culture, tableName, Nothing)
        End Sub
        
        Public Overloads Sub GetRowCountAsync(ByVal loginKey As String, ByVal Culture As String, ByVal tableName As String, ByVal userState As Object)
            ' Same lazy delegate set-up as the other operations, but it uses the field that
            ' belongs to GetRowCount, so its completions go to GetRowCountCompleted only.
            If (Me.GetRowCountOperationCompleted Is Nothing) Then
                Me.GetRowCountOperationCompleted = AddressOf Me.OnGetRowCountOperationCompleted
            End If
            ' The three arguments are sent by position. The table name is passed as given, and
            ' this code does no validation or quoting.
            Me.InvokeAsync("GetRowCount", New Object() {loginKey, Culture, tableName}, Me.GetRowCountOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetRowCountOperationCompleted(ByVal arg As Object)
            ' Nothing is raised when GetRowCountCompleted has no handlers, and the count is
            ' discarded.
            If (Not (Me.GetRowCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRowCountCompleted(Me, New GetRowCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The four filter arrays travel as separate string arrays. This client neither checks that
        ''' their lengths agree nor pairs their entries, so they reach the service exactly as the
        ''' caller built them.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetRowCountWithFilter", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRowCountWithFilter(ByVal loginKey As String, ByVal Culture As String, ByVal tableName As String, ByVal filterColumns() As String, ByVal filterComparisons() As String, ByVal filterValues() As String, ByVal filterCombiners() As String) As Integer
            ' For table "T" with any filters, the argument array has seven elements: loginKey,
            ' Culture, "T", then the four filter arrays, each counting as one element. A Nothing
            ' array is sent as Nothing in its slot.
            Dim results() As Object = Me.Invoke("GetRowCountWithFilter", New Object() {loginKey, Culture, tableName, filterColumns, filterComparisons, filterValues, filterCombiners})
            ' The returned count is element 0, cast the same way as in GetRowCount.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub GetRowCountWithFilterAsync(ByVal loginKey As String, ByVal Culture As String, ByVal tableName As String, ByVal filterColumns() As String, ByVal filterComparisons() As String, ByVal filterValues() As String, ByVal filterCombiners() As String)
            ' Forwards to the full overload with a Nothing userState, so the seven request
            ' arguments are the same in both forms.
            Me.GetRowCountWithFilterAsync(loginKey, Culture, tableName, filterColumns, filterComparisons, filterValues, filterCombiners, Nothing)
        End Sub
        
        Public Overloads Sub GetRowCountWithFilterAsync(ByVal loginKey As String, ByVal Culture As String, ByVal tableName As String, ByVal filterColumns() As String, ByVal filterComparisons() As String, ByVal filterValues() As String, ByVal filterCombiners() As String, ByVal userState As Object)
            ' Creates the delegate for GetRowCountWithFilter on the first async call and reuses it
            ' afterwards.
            If (Me.GetRowCountWithFilterOperationCompleted Is Nothing) Then
                Me.GetRowCountWithFilterOperationCompleted = AddressOf Me.OnGetRowCountWithFilterOperationCompleted
            End If
            ' Sends the same seven-element argument array as the blocking form, so both forms
            ' produce the same request.
            Me.InvokeAsync("GetRowCountWithFilter", New Object() {loginKey, Culture, tableName, filterColumns, filterComparisons, filterValues, filterCombiners}, Me.GetRowCountWithFilterOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetRowCountWithFilterOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRowCountWithFilterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the completion data in GetRowCountWithFilterCompletedEventArgs, whose
                ' Result yields the count or throws.
                RaiseEvent GetRowCountWithFilterCompleted(Me, New GetRowCountWithFilterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Reads one column value from one table. The where arrays mirror the filter arrays of the
        ''' other operations and are also forwarded without any length check.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetScalarValue", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetScalarValue(ByVal loginKey As String, ByVal Culture As String, ByVal selectColumn As String, ByVal selectTable As String, ByVal whereColumnNames() As String, ByVal whereComparisons() As String, ByVal whereValues() As String, ByVal whereCombiners() As String) As String
            ' Eight arguments in total: two identifying strings, selectColumn, selectTable, then
            ' the four where arrays, each as one element.
            Dim results() As Object = Me.Invoke("GetScalarValue", New Object() {loginKey, Culture, selectColumn, selectTable, whereColumnNames, whereComparisons, whereValues, whereCombiners})
            ' The value comes back as a String whatever the column's type, and a missing or nil
            ' value arrives as Nothing.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetScalarValueAsync(ByVal loginKey As String, ByVal Culture As String, ByVal selectColumn As String, ByVal selectTable As String, ByVal whereColumnNames() As String, ByVal whereComparisons() As String, ByVal whereValues() As String, ByVal whereCombiners() As String)
            ' Parameterless-state overload of GetScalarValueAsync. It passes Nothing as userState.
            Me.GetScalarValueAsync(loginKey, Culture, selectColumn, selectTable, whereColumnNames, whereComparisons, whereValues, whereCombiners, Nothing)
        End Sub
        
        Public Overloads Sub GetScalarValueAsync(ByVal loginKey As String, ByVal Culture As String, ByVal selectColumn As String, ByVal selectTable As String, ByVal whereColumnNames() As String, ByVal whereComparisons() As String, ByVal whereValues() As String, ByVal whereCombiners() As String, ByVal userState As Object)
            ' Caches the delegate for GetScalarValue on first use, so repeated calls share one
            ' completion route.
            If (Me.GetScalarValueOperationCompleted Is Nothing) Then
                Me.GetScalarValueOperationCompleted = AddressOf Me.OnGetScalarValueOperationCompleted
            End If
            ' The argument order must match the blocking GetScalarValue, because the service maps
            ' them by position in both cases.
            Me.InvokeAsync("GetScalarValue", New Object() {loginKey, Culture, selectColumn, selectTable, whereColumnNames, whereComparisons, whereValues, whereCombiners}, Me.GetScalarValueOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetScalarValueOperationCompleted(ByVal arg As Object)
            ' Without subscribers to GetScalarValueCompleted, the scalar is dropped here.
            If (Not (Me.GetScalarValueCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetScalarValueCompleted(Me, New GetScalarValueCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns rows of tableName matching the filter arrays. The columns returned are not
        ''' chosen by the client here, unlike in GetDatasetWithFilterAndColumns.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetDatasetWithFilter", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDatasetWithFilter(ByVal loginKey As String, ByVal culture As String, ByVal tableName As String, ByVal filterColumns() As String, ByVal filterComparisons() As String, ByVal filterValues() As String, ByVal filterCombiners() As String) As System.Data.DataSet
            ' The parameter name culture is lowercase here but sits in the same second position as
            ' Culture in the row-count calls, and only position matters to Invoke.
            Dim results() As Object = Me.Invoke("GetDatasetWithFilter", New Object() {loginKey, culture, tableName, filterColumns, filterComparisons, filterValues, filterCombiners})
            ' The cast throws InvalidCastException if element 0 is not a DataSet, and passes
            ' Nothing through as Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetDatasetWithFilterAsync(ByVal loginKey As String, ByVal culture As String, ByVal tableName As String, ByVal filterColumns() As String, ByVal filterComparisons() As String, ByVal filterValues() As String, ByVal filterCombiners() As String)
            ' Forwards with a Nothing userState, otherwise passing the same arguments.
            Me.GetDatasetWithFilterAsync(loginKey, culture, tableName, filterColumns, filterComparisons, filterValues, filterCombiners, Nothing)
        End Sub
        
        Public Overloads Sub GetDatasetWithFilterAsync(ByVal loginKey As String, ByVal culture As String, ByVal tableName As String, ByVal filterColumns() As String, ByVal filterComparisons() As String, ByVal filterValues() As String, ByVal filterCombiners() As String, ByVal userState As Object)
            ' Uses the delegate field for GetDatasetWithFilter, created once on the first async
            ' call.
            If (Me.GetDatasetWithFilterOperationCompleted Is Nothing) Then
                Me.GetDatasetWithFilterOperationCompleted = AddressOf Me.OnGetDatasetWithFilterOperationCompleted
            End If
            ' Seven arguments, in the same order as the blocking GetDatasetWithFilter.
            Me.InvokeAsync("GetDatasetWithFilter", New Object() {loginKey, culture, tableName, filterColumns, filterComparisons, filterValues, filterCombiners}, Me.GetDatasetWithFilterOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDatasetWithFilterOperationCompleted(ByVal arg As Object)
            ' A result is raised only to attached handlers. Otherwise the DataSet is not kept
            ' anywhere.
            If (Not (Me.GetDatasetWithFilterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDatasetWithFilterCompleted(Me, New GetDatasetWithFilterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Like GetDatasetWithFilter, but columnNames, a list of columns to return, is sent fourth,
        ''' ahead of the four filter arrays.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http//localhost/CommunityConnector/GetDatasetWithFilterAndColumns", RequestNamespace:="http//localhost/CommunityConnector/", ResponseNamespace:="http//localhost/CommunityConnector/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDatasetWithFilterAndColumns(ByVal loginKey As String, ByVal culture As String, ByVal tableName As String, ByVal columnNames() As String, ByVal filterColumns() As String, ByVal filterComparisons() As String, ByVal filterValues() As String, ByVal filterCombiners() As String) As System.Data.DataSet
            ' Eight arguments. Swapping columnNames with filterColumns would still compile,
            ' because both are String(), but it would send the lists under each other's
            ' parameters.
            Dim results() As Object = Me.Invoke("GetDatasetWithFilterAndColumns", New Object() {loginKey, culture, tableName, columnNames, filterColumns, filterComparisons, filterValues, filterCombiners})
            ' The same DataSet cast as in GetDatasetWithFilter.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetDatasetWithFilterAndColumnsAsync(ByVal loginKey As String, ByVal culture As String, ByVal tableName As String, ByVal columnNames() As String, ByVal filterColumns() As String, ByVal filterComparisons() As String, ByVal filterValues() As String, ByVal filterCombiners() As String)
            ' Passes Nothing as userState to the full overload.
            Me.GetDatasetWithFilterAndColumnsAsync(loginKey, culture, tableName, columnNames, filterColumns, filterComparisons, filterValues, filterCombiners, Nothing)
        End Sub
        
        Public Overloads Sub GetDatasetWithFilterAndColumnsAsync(ByVal loginKey As String, ByVal culture As String, ByVal tableName As String, ByVal columnNames() As String, ByVal filterColumns() As String, ByVal filterComparisons() As String, ByVal filterValues() As String, ByVal filterCombiners() As String, ByVal userState As Object)
            ' Creates and caches the delegate for GetDatasetWithFilterAndColumns on first use.
            If (Me.GetDatasetWithFilterAndColumnsOperationCompleted Is Nothing) Then
                Me.GetDatasetWithFilterAndColumnsOperationCompleted = AddressOf Me.OnGetDatasetWithFilterAndColumnsOperationCompleted
            End If
            ' The argument order matches the blocking call, with columnNames ahead of the filter
            ' arrays.
            Me.InvokeAsync("GetDatasetWithFilterAndColumns", New Object() {loginKey, culture, tableName, columnNames, filterColumns, filterComparisons, filterValues, filterCombiners}, Me.GetDatasetWithFilterAndColumnsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDatasetWithFilterAndColumnsOperationCompleted(ByVal arg As Object)
            ' Nothing happens if GetDatasetWithFilterAndColumnsCompleted has no subscribers.
            If (Not (Me.GetDatasetWithFilterAndColumnsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDatasetWithFilterAndColumnsCompleted(Me, New GetDatasetWithFilterAndColumnsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Hides the base CancelAsync and simply forwards to it. The call to cancel is found by the
        ''' userState given when it was started. Its completed args then report Cancelled, so
        ''' reading Result throws InvalidOperationException.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only for a URL whose host name equals "localhost" in any letter case and
        ''' whose port is 1024 or higher. For example, a localhost URL with port 8080 gives True,
        ''' the same host on the default HTTP port 80 gives False, and a numeric loopback host gives
        ''' False because only the name is compared.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing URL, or the String.Empty instance itself, returns False before any parsing
            ' takes place.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The Uri constructor throws UriFormatException for a relative or malformed string. It
            ' is not caught here, so the exception reaches the caller.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Port holds the explicit port, or the scheme's default when none is given, so a URL
            ' with no port never passes the 1024 test for http or https.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' A data holder that XmlSerializer reads and writes in the service's namespace through its
    ''' public read/write properties. Deserializing needs the implicit parameterless constructor, so
    ''' adding a constructor with parameters would also require declaring an explicit empty one.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34234"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http//localhost/CommunityConnector/"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ChunkedTransferInfo
        
        ''' <summary>
        ''' ChunkCount, TotalSize, ChunkSize and TransferID are stored independently. This class
        ''' keeps no relation between them, and each is 0 when the XML omits its element.
        ''' </summary>
        Private chunkCountField As Integer
        
        ''' <summary>
        ''' The backing field for GUID is a plain String. No format is checked, and it stays Nothing
        ''' when the element is absent.
        ''' </summary>
        Private gUIDField As String
        
        Private totalSizeField As Integer
        
        Private chunkSizeField As Integer
        
        Private transferIDField As Integer
        
        Public Property ChunkCount() As Integer
            Get
                Return Me.chunkCountField
            End Get
            Set
                Me.chunkCountField = value
            End Set
        End Property
        
        Public Property GUID() As String
            Get
                Return Me.gUIDField
            End Get
            Set
                Me.gUIDField = value
            End Set
        End Property
        
        Public Property TotalSize() As Integer
            Get
                Return Me.totalSizeField
            End Get
            Set
                Me.totalSizeField = value
            End Set
        End Property
        
        Public Property ChunkSize() As Integer
            Get
                Return Me.chunkSizeField
            End Get
            Set
                Me.chunkSizeField = value
            End Set
        End Property
        
        Public Property TransferID() As Integer
            Get
                Return Me.transferIDField
            End Get
            Set
                Me.transferIDField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' An XML-serializable record of four Integer version parts plus a URL string. Nothing here
    ''' compares, orders or combines the parts.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34234"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http//localhost/CommunityConnector/"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class VersionInfo
        
        ''' <summary>
        ''' All four numeric fields default to 0 when their elements are missing, so an empty
        ''' response reads as version 0.0.0.0.
        ''' </summary>
        Private majorField As Integer
        
        Private minorField As Integer
        
        Private buildField As Integer
        
        Private revisionField As Integer
        
        ''' <summary>
        ''' The backing field for URL. It is Nothing unless the response supplies it.
        ''' </summary>
        Private uRLField As String
        
        Public Property Major() As Integer
            Get
                Return Me.majorField
            End Get
            Set
                Me.majorField = value
            End Set
        End Property
        
        Public Property Minor() As Integer
            Get
                Return Me.minorField
            End Get
            Set
                Me.minorField = value
            End Set
        End Property
        
        Public Property Build() As Integer
            Get
                Return Me.buildField
            End Get
            Set
                Me.buildField = value
            End Set
        End Property
        
        Public Property Revision() As Integer
            Get
                Return Me.revisionField
            End Get
            Set
                Me.revisionField = value
            End Set
        End Property
        
        Public Property URL() As String
            Get
                Return Me.uRLField
            End Get
            Set
                Me.uRLField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' An XML-serializable piece of a transfer: raw bytes plus a checksum string. This class
    ''' neither computes nor checks the checksum.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34234"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http//localhost/CommunityConnector/"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class TransferChunk
        
        ''' <summary>
        ''' The byte array is stored by reference, so changing the array after assigning Data also
        ''' changes what this object holds.
        ''' </summary>
        Private dataField() As Byte
        
        Private checkSumField As String
        
        ''' <summary>
        ''' Data is carried as base64 text in the XML. Every 3 bytes become 4 characters, so a
        ''' 3,000-byte chunk is sent as 4,000 characters.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property Data() As Byte()
            Get
                Return Me.dataField
            End Get
            Set
                Me.dataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' CheckSum is kept as text and is not tied to Data inside this class.
        ''' </summary>
        Public Property CheckSum() As String
            Get
                Return Me.checkSumField
            End Get
            Set
                Me.checkSumField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion arguments for a DataSet-returning call. The base class stores the error,
    ''' the cancelled flag and the user state, and this class adds only the results array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDatasetWithColumnsOrderByGroupByCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The results array as returned by the service call. Element 0 holds the return value, and
        ''' the array is kept by reference.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can create these args, such as the completion
        ''' handlers in the proxy class.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws a TargetInvocationException wrapping Error if one was set, or
                ' InvalidOperationException if the call was cancelled, so the cast below runs only
                ' for a successful call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion arguments whose Result is a String.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetCommunityItemScriptSQLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Takes the four values unpacked from InvokeCompletedEventArgs, in the same order the
        ''' proxy handlers pass them.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' A nil string in the response arrives as Nothing and is returned as Nothing.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as GetCommunityItemScriptSQLCompletedEventArgs, with a String result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetCommunityItemScriptSQL2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' The failure check happens on every read of Result, not once at construction.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for a DataSet result. The same guard-then-cast pattern applies.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetCommunityItemSimpleNoGuidByGuidCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws before any cast when the call failed or was cancelled.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed wrapper returning a DataSet from results(0).
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetCommunityItemSimpleByGuidCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Each read returns the same DataSet instance held in the array.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' DataSet completion wrapper following the shared pattern.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetCommunityItemSimpleAttemptByGuidCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' An error stored on the args is rethrown here, wrapped, on every read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' DataSet completion wrapper whose Result is guarded by the base class check.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetCommunityItemAllVersionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Cancelled calls make this read throw InvalidOperationException.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Another DataSet completion wrapper with the same behaviour as the one above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetCommunityItemsAllVersionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Result is only meaningful when both Error and Cancelled are unset.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments whose Result is an Integer count.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetCommunityItemActiveVersionCountCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' If element 0 were Nothing, CType would return 0 instead of throwing, so a
                ' missing value would look like a count of zero.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments returning a Long.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetCommunityItemVersionByChecksumCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Long
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing in element 0 converts to 0L under VB's CType rules.
                Return CType(Me.results(0),Long)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Long-valued completion arguments, the same shape as the checksum variant above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetCommunityItemVersionByEvvaLinAndMarketplaceVersionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Long
            Get
                Me.RaiseExceptionIfNecessary
                ' Rethrows any stored failure, then casts element 0 to Long.
                Return CType(Me.results(0),Long)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments whose Result is an array of Long.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetCommunityItemAllVersionsByEvvaLinAndMarketplaceVersionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns the array object held in results. A caller changing its elements changes what
        ''' later reads of Result return.
        ''' </summary>
        Public ReadOnly Property Result() As Long()
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing stays Nothing here, so callers must handle a Nothing array as well as an
                ' empty one.
                Return CType(Me.results(0),Long())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Long-array completion arguments with the same sharing of the underlying array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetCommunityItemAllOverlappingEvvaLinVersionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Long()
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing passes through the cast unchanged, while a value of another type throws
                ' InvalidCastException.
                Return CType(Me.results(0),Long())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' DataSet completion wrapper using the shared guard-then-cast pattern.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetCommunityItemDependenciesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast happens only after the failure check has passed.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments whose Result is a Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CheckTableForColumnCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' If element 0 were Nothing, CType would return False, which could not be told
                ' apart from a real False answer.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
End Namespace
