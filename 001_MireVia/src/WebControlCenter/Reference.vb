Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebControlCenter
    
    ''' <summary>
    ''' Result of a parameterized query call, read and written by XmlSerializer. Element names
    ''' follow the public property names and the XmlType namespace must match the one the service
    ''' uses, so renaming either breaks exchange with the server.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http//www.EvvaLinSoft.com/WebControlCenter/")>  _
    Public Class ParameterizedQueryResult
        
        ''' <summary>
        ''' Nothing until set, or until the reply carries a Query element; XmlSerializer then fills
        ''' it, including the public read/write properties inherited from ParameterizedQuery2 and
        ''' ParameterizedQuery.
        ''' </summary>
        Private queryField As ParameterizedQuery3
        
        ''' <summary>
        ''' Value-type fields start at 0 and stay 0 when their element is missing from the XML, so
        ''' IntegerResult = 0 cannot by itself tell a real zero from an absent value.
        ''' </summary>
        Private integerResultField As Integer
        
        ''' <summary>
        ''' Stays Nothing when the reply has no StringResult element, so string methods called on it
        ''' directly throw NullReferenceException.
        ''' </summary>
        Private stringResultField As String
        
        ''' <summary>
        ''' DataSet implements IXmlSerializable, so XmlSerializer hands this element to the DataSet
        ''' itself, which writes and reads its own schema and rows.
        ''' </summary>
        Private dataSetResultField As System.Data.DataSet
        
        ''' <summary>
        ''' Integer here, while ParameterizedQuery3.LastInsertedId is Long; an id above
        ''' 2,147,483,647 fits the query type but not this field.
        ''' </summary>
        Private lastInsertedIdField As Integer
        
        ''' <summary>
        ''' XmlSerializer writes and reads only public properties that have both a getter and a
        ''' setter, so removing any Set block in these classes silently drops that element from the
        ''' exchange.
        ''' </summary>
        Public Property Query() As ParameterizedQuery3
            Get
                Return Me.queryField
            End Get
            Set
                Me.queryField = value
            End Set
        End Property
        
        Public Property IntegerResult() As Integer
            Get
                Return Me.integerResultField
            End Get
            Set
                Me.integerResultField = value
            End Set
        End Property
        
        Public Property StringResult() As String
            Get
                Return Me.stringResultField
            End Get
            Set
                Me.stringResultField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter returns the stored DataSet instance, not a copy, so changes made through it
        ''' alter the DataSet held by this result object.
        ''' </summary>
        Public Property DataSetResult() As System.Data.DataSet
            Get
                Return Me.dataSetResultField
            End Get
            Set
                Me.dataSetResultField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A caller can see two ids, this Integer one and Query.LastInsertedId as Long; nothing in
        ''' this class keeps the two equal.
        ''' </summary>
        Public Property LastInsertedId() As Integer
            Get
                Return Me.lastInsertedIdField
            End Get
            Set
                Me.lastInsertedIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Adds a timeout and a last inserted id on top of ParameterizedQuery2.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http//www.EvvaLinSoft.com/WebControlCenter/")>  _
    Public Class ParameterizedQuery3
        Inherits ParameterizedQuery2
        
        ''' <summary>
        ''' Holds 0 unless set; nothing here gives it a unit or checks its range, so a negative
        ''' value is sent as it stands.
        ''' </summary>
        Private timeoutField As Integer
        
        ''' <summary>
        ''' Long maps to xs:long, so ids up to 9,223,372,036,854,775,807 round-trip through this
        ''' field.
        ''' </summary>
        Private lastInsertedIdField As Long
        
        ''' <summary>
        ''' XmlSerializer writes inherited members before those declared here, so Timeout and
        ''' LastInsertedId follow the ParameterizedQuery2 and ParameterizedQuery elements in the
        ''' XML.
        ''' </summary>
        Public Property Timeout() As Integer
            Get
                Return Me.timeoutField
            End Get
            Set
                Me.timeoutField = value
            End Set
        End Property
        
        Public Property LastInsertedId() As Long
            Get
                Return Me.lastInsertedIdField
            End Get
            Set
                Me.lastInsertedIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' XmlInclude lets XmlSerializer write and read a ParameterizedQuery3 wherever a
    ''' ParameterizedQuery2 is declared, marked with xsi:type; without it, serializing the subclass
    ''' through the base type fails.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http//www.EvvaLinSoft.com/WebControlCenter/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ParameterizedQuery3))>  _
    Public Class ParameterizedQuery2
        Inherits ParameterizedQuery
        
        ''' <summary>
        ''' Starts at the default value of FreshScale and is sent as that default when the caller
        ''' never sets Freshness.
        ''' </summary>
        Private freshnessField As FreshScale
        
        Public Property Freshness() As FreshScale
            Get
                Return Me.freshnessField
            End Get
            Set
                Me.freshnessField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Passed to the completion event of an asynchronous ExecuteParameterizedScalarQuery2 call;
    ''' results(0) holds the service's return value. The event argument classes below share this
    ''' shape and differ only in the type of Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ExecuteParameterizedScalarQuery2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reference passed to the constructor, not a copy; Result reads only index 0,
        ''' and any further entries in the array are never read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly creates these arguments.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Exception, cancelled and userState become the Error, Cancelled and UserState
            ' properties, which RaiseExceptionIfNecessary checks before any Result getter reaches
            ' the array.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws TargetInvocationException wrapping Error if the call failed, and
                ' InvalidOperationException if it was cancelled, so check Error and Cancelled
                ' before reading Result.
                Me.RaiseExceptionIfNecessary
                ' With Option Strict Off this CType converts rather than only casting, so a boxed
                ' number such as 42 would come back as "42"; Nothing stays Nothing, while a
                ' Nothing or empty results array throws on the index instead.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ExecuteParameterizedQuery2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Under Option Strict Off, CType from Object follows the VB conversion rules, so a boxed
        ''' String "12" becomes 12 and a non-numeric string throws InvalidCastException.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' CType of Nothing to Integer yields 0, so an empty reply reads as 0 instead of
                ' failing.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Despite the DataTable in its name, Result is a DataSet; a caller takes the table it wants
    ''' from the DataSet's Tables collection.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ExecuteParameterizedDataTable2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' A reference cast: Nothing passes through as Nothing, and an object that is not a
                ' DataSet throws InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ExecuteParameterizedScalarQuery3CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The version 3 calls all return a ParameterizedQueryResult, whose fields carry the
        ''' outcome instead of a bare value.
        ''' </summary>
        Public ReadOnly Property Result() As ParameterizedQueryResult
            Get
                Me.RaiseExceptionIfNecessary
                ' Even after a successful call the cast can yield Nothing, so test the result
                ' before reading Query, IntegerResult, StringResult, DataSetResult or
                ' LastInsertedId.
                Return CType(Me.results(0),ParameterizedQueryResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Result goes through the same error and cancel check and the same ParameterizedQueryResult
    ''' cast as the scalar version 3 class above; only the operation it belongs to differs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ExecuteParameterizedQuery3CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ParameterizedQueryResult
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ParameterizedQueryResult)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ExecuteParameterizedDataTable3CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Typed as ParameterizedQueryResult rather than DataSet, unlike the version 2 DataTable
        ''' class, so any table data is read from the result's DataSetResult property.
        ''' </summary>
        Public ReadOnly Property Result() As ParameterizedQueryResult
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ParameterizedQueryResult)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetValuesTable2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' CType throws InvalidCastException if results(0) holds anything other than an Object
        ''' array or Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As Object()
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the same array instance held in results(0), so when several handlers
                ' read Result, changes one handler makes to the elements are seen by the others.
                Return CType(Me.results(0),Object())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as ExecuteParameterizedDataTable2CompletedEventArgs: Result is cast to DataSet
    ''' after the error and cancel checks.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ExecuteDataTableWithNoTimeChangeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Result is typed as String, so no DataSet is built here; a caller that needs rows has to
    ''' parse the returned text itself.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ExecuteDataTableXMLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' As in the scalar version 2 class, CType to String returns Nothing when
                ' results(0) is Nothing rather than throwing.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
End Namespace
