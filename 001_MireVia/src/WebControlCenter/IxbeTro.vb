Namespace WebControlCenter

''' <summary>
''' The XML type namespace must stay exactly as written, character for character. The serializer
''' writes this type under that namespace, and the service matches the type by it even when the
''' property names agree.
''' </summary>
<Serializable(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http//www.vendor.example/WebControlCenter/"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34234")>  _
Public Class ParameterizedQuery
    Inherits Object
    
    ''' <summary>
    ''' Holds the query text exactly as assigned. No trimming or checking happens here, so Nothing
    ''' or an empty string is passed on to the serializer unchanged.
    ''' </summary>
    Private queryField As String
    
    ''' <summary>
    ''' Each entry pairs a parameter Name with its Data. The array travels together with Query in
    ''' the same request.
    ''' </summary>
    Private parameterArrayField() As QueryParameter
    
    ''' <summary>
    ''' XmlSerializer reads and writes this public property rather than the private field, so the
    ''' element it writes is named after the property. Renaming Query changes the name used on the
    ''' wire.
    ''' </summary>
    Public Property Query() As String
        Get
            Return Me.queryField
        End Get
        Set
            Me.queryField = value
        End Set
    End Property
    
    ''' <summary>
    ''' The getter hands back the stored array itself, not a copy. Editing an element after
    ''' assignment therefore changes what is later serialized with the request.
    ''' </summary>
    Public Property ParameterArray() As QueryParameter()
        Get
            Return Me.parameterArrayField
        End Get
        Set
            ' Assigning replaces the whole reference. When the value is Nothing, XmlSerializer by
            ' default writes no element for it instead of an empty list.
            Me.parameterArrayField = value
        End Set
    End Property
End Class

''' <summary>
''' Carries one Name and Data pair inside ParameterizedQuery.ParameterArray. It carries the same XML
''' type namespace as ParameterizedQuery, so that namespace text must also be kept exactly as
''' written here.
''' </summary>
<Serializable(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http//www.vendor.example/WebControlCenter/"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.34234")>  _
Public Class QueryParameter
    Inherits Object
    
    ''' <summary>
    ''' Nothing in this class ties Name to any text inside Query or checks that Name is unique
    ''' across the array. Two entries with the same Name are both sent as they stand.
    ''' </summary>
    Private nameField As String
    
    ''' <summary>
    ''' Data is a string, so every parameter value, numbers and dates included, travels as text.
    ''' Callers must format non-string values themselves before setting it.
    ''' </summary>
    Private dataField As String
    
    ''' <summary>
    ''' As with Query, the serialized element follows this property name and not the private field
    ''' name.
    ''' </summary>
    Public Property Name() As String
        Get
            Return Me.nameField
        End Get
        Set
            Me.nameField = value
        End Set
    End Property
    
    ''' <summary>
    ''' For example, to send the number 3.5 a caller sets Data to a string such as "3.5". Formatting
    ''' with the current culture could yield "3,5" instead, and that text is sent exactly as given
    ''' because no conversion happens here.
    ''' </summary>
    Public Property Data() As String
        Get
            Return Me.dataField
        End Get
        Set
            Me.dataField = value
        End Set
    End Property
End Class

''' <summary>
''' There is one class per service operation, raised when its background call finishes. All of them
''' share this shape and differ only in the type that Result is cast to.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
Public Class TestLoginCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Reply values as handed to the constructor. The field is set once and read only by Result.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Friend keeps construction inside this assembly. The results array is stored as passed, and
    ''' only its first slot is ever read.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        ' The base constructor stores exception, cancelled and userState. These back the Error,
        ' Cancelled and UserState properties, and RaiseExceptionIfNecessary reads Error and
        ' Cancelled before Result touches results.
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' The reply string is returned without parsing. An empty string and Nothing stay distinct, so
    ''' a handler can tell an empty reply from a missing one.
    ''' </summary>
    Public ReadOnly Property Result() As String
        Get
            ' On a failed call this rethrows the stored Error wrapped in a
            ' TargetInvocationException, and on a cancelled call it throws
            ' InvalidOperationException. Handlers should check Error and Cancelled before reading
            ' Result.
            Me.RaiseExceptionIfNecessary
            ' The check above runs first, so results is never indexed on the error or cancel
            ' paths. A Nothing reply comes back as Nothing.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
Public Class ExecuteParameterizedScalarQueryCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    ''' <summary>
    ''' Same constructor shape as TestLoginCompletedEventArgs. The results array is kept by
    ''' reference, and only its first slot matters to Result.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' The scalar arrives as a String, so numeric or date scalars must be parsed by the caller once
    ''' Error and Cancelled have been checked.
    ''' </summary>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' If the call succeeded but results has no elements, this index throws
            ' IndexOutOfRangeException even though the checks above passed.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
Public Class ExecuteParameterizedQueryCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' Result converts the first slot with Visual Basic CType rules. A boxed Integer 7 returns 7, a
    ''' String "7" is also converted to 7, and text such as "x" throws InvalidCastException.
    ''' </summary>
    Public ReadOnly Property Result() As Integer
        Get
            Me.RaiseExceptionIfNecessary
            ' CType of Nothing to Integer yields 0, so a missing value reads as 0 rather than
            ' throwing.
            Return CType(Me.results(0),Integer)
        End Get
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
Public Class ExecuteParameterizedDataTableCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' Result is typed as a DataSet rather than a single table, so rows are reached through its
    ''' Tables collection, which can hold zero tables.
    ''' </summary>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            Me.RaiseExceptionIfNecessary
            ' A Nothing reply passes through as Nothing, so check for it before reading Tables.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
Public Class ExecuteCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    ''' <summary>
    ''' The array reference is stored without copying, so the object that raised the event still
    ''' shares it.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' Reads the same way as ExecuteParameterizedQuery. Nothing gives 0, so a reported count of
    ''' zero and a missing value look the same to a handler.
    ''' </summary>
    Public ReadOnly Property Result() As Integer
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),Integer)
        End Get
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
Public Class ExecuteSQLLCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' Uses the same Integer conversion as Execute. A boxed Long within Integer range converts,
    ''' while one outside that range throws OverflowException.
    ''' </summary>
    Public ReadOnly Property Result() As Integer
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),Integer)
        End Get
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
Public Class GetValueCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' Returns the single reply string with no parsing, following the TestLogin pattern: Nothing
    ''' stays Nothing.
    ''' </summary>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
Public Class GetValuesCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' CType to Object() is a reference cast. A stored array of a reference element type passes
    ''' through as the same instance, and a Nothing slot gives Nothing. Any other value throws
    ''' InvalidCastException.
    ''' </summary>
    Public ReadOnly Property Result() As Object()
        Get
            Me.RaiseExceptionIfNecessary
            ' The element types inside the returned array depend on the reply, so callers cast
            ' each entry themselves.
            Return CType(Me.results(0),Object())
        End Get
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
Public Class GetValuesTableCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' Uses the same conversion as GetValues. The returned array is the stored instance, so
    ''' changing its entries changes what later reads of Result return.
    ''' </summary>
    Public ReadOnly Property Result() As Object()
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),Object())
        End Get
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
Public Class getRowSetCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' The row set arrives as a flat Object() whose entries callers cast one by one. An empty array
    ''' is returned as is and is not turned into Nothing.
    ''' </summary>
    Public ReadOnly Property Result() As Object()
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),Object())
        End Get
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
Public Class GetRowsTableCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' Follows the same rules as GetValuesTable and getRowSet: the cast succeeds only when the
    ''' first slot holds such an array or Nothing.
    ''' </summary>
    Public ReadOnly Property Result() As Object()
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),Object())
        End Get
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
Public Class ExecuteDataTableCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' Typed as a DataSet like ExecuteParameterizedDataTable, so the same check for Nothing and for
    ''' an empty Tables collection applies before indexing a table.
    ''' </summary>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
Public Class GetFileCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' Result returns the stored array itself. Writing into it changes what a second read of Result
    ''' returns, so copy it first if it must stay untouched.
    ''' </summary>
    Public ReadOnly Property Result() As Byte()
        Get
            Me.RaiseExceptionIfNecessary
            ' A Nothing reply stays Nothing, so check for it before reading Length or writing the
            ' bytes out.
            Return CType(Me.results(0),Byte())
        End Get
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
Public Class GetFileListCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' The file list arrives as one String, and any splitting into separate names is left to the
    ''' caller.
    ''' </summary>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
Public Class GetScreenShotCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        ' The byte array is kept by reference here, in the same way as GetFile.
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As Byte()
        Get
            Me.RaiseExceptionIfNecessary
            ' This follows the same rule as GetFile: check the array for Nothing before using it.
            Return CType(Me.results(0),Byte())
        End Get
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
Public Class UploadFileCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' A boxed True returns True. A String "True" also converts under Visual Basic rules, while
    ''' other text such as "yes" throws InvalidCastException.
    ''' </summary>
    Public ReadOnly Property Result() As Boolean
        Get
            Me.RaiseExceptionIfNecessary
            ' CType of Nothing to Boolean yields False, so a missing value cannot be told apart
            ' from a reported False.
            Return CType(Me.results(0),Boolean)
        End Get
    End Property
End Class
End Namespace
