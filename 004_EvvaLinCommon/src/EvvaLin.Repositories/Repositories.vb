Imports System.Net.Http
Imports System.Threading
Imports HttpClients
Imports EvvaLin.Models
Imports EvvaLin.Repositories.Common
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace EvvaLin.Repositories
    ''' <summary>
    ''' A condition of a REST query, sent as the condition= parameter ("client.id eq 5 and ...").
    ''' </summary>
    Public MustInherit Class Expression
        Public Enum OperationType
            [And]
            [Or]
            Equal
            NotEqual
            GreaterThan
            GreaterThanEqual
            LessThan
            LessThanEqual
            [Like]
            NotLike
            Matches
            NotMatches
        End Enum

        ''' <summary>
        ''' A condition written as text; with arguments it is a String.Format pattern.
        ''' </summary>
        Public Shared Function Create(text As String, ParamArray args As Object()) As Expression
            Return New TextExpression(If(args Is Nothing OrElse args.Length = 0, text, String.Format(text, args)))
        End Function

        Public MustOverride Function ToQueryString() As String

        Public Overridable Function Clone() As Expression
            Return DirectCast(MemberwiseClone(), Expression)
        End Function

        Public Overrides Function ToString() As String
            Return ToQueryString()
        End Function

        Friend Shared Function OperatorText(op As OperationType) As String
            Select Case op
                Case OperationType.And : Return "and"
                Case OperationType.Or : Return "or"
                Case OperationType.Equal : Return "eq"
                Case OperationType.NotEqual : Return "ne"
                Case OperationType.GreaterThan : Return "gt"
                Case OperationType.GreaterThanEqual : Return "ge"
                Case OperationType.LessThan : Return "lt"
                Case OperationType.LessThanEqual : Return "le"
                Case OperationType.Like : Return "like"
                Case OperationType.NotLike : Return "notlike"
                Case OperationType.Matches : Return "matches"
                Case Else : Return "notmatches"
            End Select
        End Function

        Private Class TextExpression
            Inherits Expression
            Private ReadOnly _text As String
            Public Sub New(text As String)
                _text = text
            End Sub
            Public Overrides Function ToQueryString() As String
                Return _text
            End Function
        End Class
    End Class

    Public Class BinaryExpression
        Inherits Expression

        Public Sub New(left As Expression, right As Expression, operation As OperationType)
            Me.Left = left
            Me.Right = right
            Me.Operation = operation
        End Sub

        Public ReadOnly Property Left As Expression
        Public ReadOnly Property Right As Expression
        Public ReadOnly Property Operation As OperationType

        ''' <summary>
        ''' A missing side leaves the other one alone; and/or sides are put in brackets.
        ''' </summary>
        Public Overrides Function ToQueryString() As String
            If Left Is Nothing Then Return If(Right?.ToQueryString(), "")
            If Right Is Nothing Then Return Left.ToQueryString()
            If Operation = OperationType.And OrElse Operation = OperationType.Or Then
                Return String.Format("({0}) {1} ({2})", Left.ToQueryString(), OperatorText(Operation), Right.ToQueryString())
            End If
            Return String.Format("{0} {1} {2}", Left.ToQueryString(), OperatorText(Operation), Right.ToQueryString())
        End Function

        Public Overrides Function Clone() As Expression
            Return New BinaryExpression(Left?.Clone(), Right?.Clone(), Operation)
        End Function
    End Class

    ''' <summary>
    ''' A constant, sent quoted ('it''s').
    ''' </summary>
    Public Class ConstantExpression
        Inherits Expression

        Public Sub New(value As String)
            Me.Value = value
        End Sub

        Public ReadOnly Property Value As String

        Public Overrides Function ToQueryString() As String
            Return "'" & If(Value, "").Replace("'", "''") & "'"
        End Function
    End Class

    ''' <summary>
    ''' A field of the entity (client.id).
    ''' </summary>
    Public Class FieldExpression
        Inherits Expression

        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String

        Public Overrides Function ToQueryString() As String
            Return Name
        End Function
    End Class

    Public Class OptionOrderBy
        Public Enum OrderType
            Ascending
            Descending
        End Enum

        Public Sub New(field As String, Optional order As OrderType = OrderType.Ascending)
            Me.Field = field
            Me.Order = order
        End Sub

        Public ReadOnly Property Field As String
        Public ReadOnly Property Order As OrderType

        Public Overrides Function ToString() As String
            Return Field & If(Order = OrderType.Descending, " desc", " asc")
        End Function
    End Class

    ''' <summary>
    ''' Paging, condition, order, fields and expansions of a query. PageSize -1 asks for all rows.
    ''' </summary>
    Public Class RepositoryQueryOptions
        Public Property Page As Integer = 1
        Public Property PageSize As Integer = 50
        Public Property Condition As Expression
        Public Property OrderBy As OptionOrderBy
        Public Property IncludedFields As IList(Of String) = New List(Of String)
        Public Property Expands As New Dictionary(Of String, RepositoryQueryOptions)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>
        ''' Asks RepositoryAccessCached to read from the server even when it holds the entities.
        ''' </summary>
        Public Property BypassCache As Boolean

        Public Sub IncludeField(field As String)
            If IncludedFields Is Nothing OrElse IncludedFields.IsReadOnly Then IncludedFields = New List(Of String)(If(IncludedFields, New List(Of String)))
            If Not IncludedFields.Contains(field) Then IncludedFields.Add(field)
        End Sub

        Public Function Include(field As String) As RepositoryQueryOptions
            IncludeField(field)
            Return Me
        End Function

        Public Function Expand(name As String, Optional options As RepositoryQueryOptions = Nothing) As RepositoryQueryOptions
            Expands(name) = If(options, New RepositoryQueryOptions())
            Return Me
        End Function

        ''' <summary>
        ''' The query string (without "?") of these options.
        ''' </summary>
        Public Function ToQueryString() As String
            Dim parts As New List(Of String)
            If Condition IsNot Nothing Then parts.Add("condition=" & Uri.EscapeDataString(Condition.ToQueryString()))
            If IncludedFields IsNot Nothing AndAlso IncludedFields.Count > 0 Then parts.Add("includefields=" & Uri.EscapeDataString(String.Join(",", IncludedFields)))
            If OrderBy IsNot Nothing Then parts.Add("orderby=" & Uri.EscapeDataString(OrderBy.ToString()))
            If Expands.Count > 0 Then parts.Add("expand=" & Uri.EscapeDataString(String.Join(",", Expands.Keys)))
            parts.Add("page=" & Page)
            parts.Add("pagesize=" & PageSize)
            Return String.Join("&", parts)
        End Function
    End Class

    ''' <summary>
    ''' The REST API refused or failed a request (status code and reason in the message).
    ''' </summary>
    Public Class RepositoryException
        Inherits Exception

        Public Sub New(message As String, Optional statusCode As Integer = 0)
            MyBase.New(message)
            Me.StatusCode = statusCode
        End Sub

        Public ReadOnly Property StatusCode As Integer
    End Class

    Public Class RepositoryAddOptions
    End Class

    Public Class RepositoryUpdateOptions
    End Class

    Public Class RepositoryDeleteOptions
    End Class

    Public Enum RepositoryPatchOperationType
        Add
        Remove
        Replace
        Update
    End Enum

    ''' <summary>
    ''' Reading and writing one kind of entity of the REST API.
    ''' </summary>
    Public Interface IRepository(Of T)
        Function GetAll(options As RepositoryQueryOptions) As IEnumerable(Of T)
        Function GetAllAsync(options As RepositoryQueryOptions, Optional cancellationToken As CancellationToken = Nothing) As Task(Of IEnumerable(Of T))
        Function GetById(id As String, Optional options As RepositoryQueryOptions = Nothing) As T
        Function GetByIdAsync(id As String, Optional options As RepositoryQueryOptions = Nothing, Optional cancellationToken As CancellationToken = Nothing) As Task(Of T)
        Function GetByIds(ids As IEnumerable(Of String), Optional options As RepositoryQueryOptions = Nothing) As IEnumerable(Of T)
        Function GetByIdsAsync(ids As IEnumerable(Of String), Optional options As RepositoryQueryOptions = Nothing, Optional cancellationToken As CancellationToken = Nothing) As Task(Of IEnumerable(Of T))
        Function AddAsync(entity As T, Optional options As RepositoryAddOptions = Nothing, Optional cancellationToken As CancellationToken = Nothing) As Task(Of T)
        Function UpdateAsync(entity As T, Optional options As RepositoryUpdateOptions = Nothing, Optional cancellationToken As CancellationToken = Nothing) As Task(Of T)
        ''' <summary>Applies the operations; the entity as the server has it afterwards (Nothing when it sends none).</summary>
        Function PatchAsync(id As String, options As RepositoryPatchOptions, Optional cancellationToken As CancellationToken = Nothing) As Task(Of T)
        Function DeleteAsync(id As String, Optional options As RepositoryDeleteOptions = Nothing, Optional cancellationToken As CancellationToken = Nothing) As Task
    End Interface

    ''' <summary>
    ''' The repository of groups (the IoC container hands it to the group commands).
    ''' </summary>
    Public Interface IGroupRepository
        Inherits IRepository(Of Global.EvvaLin.Models.Group)
    End Interface
End Namespace

Namespace EvvaLin.Repositories.Interfaces
    Public Interface IRepositoryFactory
        Function Create(Of T As {BaseModel, New})() As IRepository(Of T)
    End Interface

    Public Interface IFeatureFlagsRepository
        Function GetAllAsync(options As RepositoryQueryOptions, Optional cancellationToken As CancellationToken = Nothing) As Task(Of IEnumerable(Of FeatureFlag))
    End Interface

    Public Interface IUserClassWebExtensionRepository
        Function GetUserClassWebExtensionListAsync(userClassId As Integer, options As RepositoryQueryOptions) As Task(Of IEnumerable(Of EvvaLin.Models.TemporaryApiContracts.WebExtensions.UserClassWebExtension))
        ''' <summary>
        ''' Sets the claims the user class holds; the class's web extensions as they are afterwards.
        ''' </summary>
        Function SendUserClassWebExtensionRequestAsync(request As EvvaLin.Models.TemporaryApiContracts.WebExtensions.UserClassWebExtensionRequest, userClassId As Integer, options As RepositoryUpdateOptions) As Task(Of IEnumerable(Of EvvaLin.Models.TemporaryApiContracts.WebExtensions.UserClassWebExtension))
    End Interface
End Namespace
