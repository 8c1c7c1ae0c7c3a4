' Static helpers that turn a format string with numbered placeholders into a parameterized query
' and run it through a connection made by the factory from objConfig. The path runs from sql and
' params through FormattedStringToParameterizedQuery to the connection's query methods, and then
' to GetValueAsync and GetInt32Async. Each call opens and disposes its own connection, so no
' connection state is kept between calls. The other helpers queue work on the WPF dispatcher.
Imports System.Runtime.CompilerServices
Imports System.Text.RegularExpressions
Imports System.Windows.Threading
Imports EvvaLin.Interfaces

Namespace ComputerScreen

<Obsolete("Replace with REST or something in v12")>
Public NotInheritable Class AsyncHelpers
    ''' <summary>
    ''' The private constructor blocks instances, since every member is Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' This enum hides the imported WPF DispatcherPriority inside the class, which is why the WPF
    ''' type is always fully qualified here.
    ''' </summary>
    Public Enum DispatcherPriority
        Normal = 0
        Render = 1
        DataBind = 2
    End Enum

    Public Shared Function ExecuteNonQueryAsync(sql As String, ParamArray params() As Object) As Task
        Return ExecuteNonQueryAsync(FormattedStringToParameterizedQuery(sql, params))
    End Function

    Public Shared Async Function ExecuteNonQueryAsync(query As IParameterizedQuery) As Task
        With New MireVia.EvvaLinConnection.EvvaLinConnectionFactory()
            ' The connection is disposed only once the query has run.
            Using evvaLinConnection = .CreateConnection(objConfig)
                Await evvaLinConnection.ExecuteNonQueryAsync(query)
            End Using
        End With
    End Function

    Public Shared Async Function GetDataSetAsync(sql As String, ParamArray params() As Object) As Task(Of DataSet)
        With New MireVia.EvvaLinConnection.EvvaLinConnectionFactory()
            ' Returning from inside Using still disposes the connection, but only after the
            ' awaited query completes.
            Using evvaLinConnection = .CreateConnection(objConfig)
                Return Await evvaLinConnection.ExecuteQueryAsync(FormattedStringToParameterizedQuery(sql, params))
            End Using
        End With
    End Function

    Public Shared Function RenderAsync() As Task
        ' Awaiting an empty action queued at Render priority resumes only after the dispatcher
        ' reaches that priority.
        Return ExecuteOnUiThreadAsync(Sub() Return, DispatcherPriority.Render)
    End Function

    Private Shared Function DispatcherPriorityConvert(priority As DispatcherPriority) As System.Windows.Threading.DispatcherPriority
        Select Case priority
            Case DispatcherPriority.Normal
                Return System.Windows.Threading.DispatcherPriority.Normal
            Case DispatcherPriority.Render
                Return System.Windows.Threading.DispatcherPriority.Render
            Case DispatcherPriority.DataBind
                Return System.Windows.Threading.DispatcherPriority.DataBind
        End Select
    End Function

    Public Shared Function FormattedStringToParameterizedQuery(format As String, ParamArray params() As Object) As IParameterizedQuery
        Dim result As New ParameterizedQuery With {.Query = format}

        ' The quotes around the braces are optional and are matched with them, so '{0}' and {1}
        ' both become bare parameter names. For example, "name = '{0}' AND id = {1}" with ("x", 5)
        ' becomes "name = @param0 AND id = @param1".
        Dim paramMatches = Regex.Matches(format, "('?\{\d+\}'?)")
        ' The number inside the braces is ignored: the i-th match takes params(i), so "{0} {0}"
        ' needs two values.
        If paramMatches.Count <> params.Count Then Throw New FormatException("Mismatch between param count and format string placeholder count")
        ' TypeOf on Nothing is never ValueType, so any Nothing entry throws here before any text
        ' is replaced.
        If params.Any(Function(p) TypeOf p IsNot ValueType AndAlso p Is Nothing) Then Throw New ArgumentNullException("Param list has a null value")

        Dim i As Integer = 0
        For Each paramMatch As Match In paramMatches
            Dim paramName = String.Format("@param{0}", i)
            ' Each value goes in as its ToString text, so 5 is sent as "5".
            result.Parameters.Add(New QueryParameter(paramName, params(i).ToString))
            result.Query = result.Query.Replace(paramMatch.Value, paramName)
            i += 1
        Next

        Return result
    End Function

    Public Shared Async Function GetValueAsync(Of T)(sql As String, ParamArray params() As Object) As Task(Of T)
        Dim result As DataSet = Await GetDataSetAsync(sql, params)
        ' The value is the first column of the first row. For a value type T, Nothing becomes its
        ' default, such as 0 for Integer.
        If SqlHelper.IsDataSetPopulated(result) Then
            Return DirectCast(result.Tables(0).Rows(0)(0), T)
        Else
            Return Nothing
        End If
    End Function

    Public Shared Async Function GetInt32Async(sql As String, ParamArray params() As Object) As Task(Of Integer)
        ' Reading as Object lets Convert handle any numeric type or numeric string, and Nothing
        ' converts to 0.
        Return Convert.ToInt32(Await GetValueAsync(Of Object)(sql, params))
    End Function

    Public Shared Async Function ExecuteOnUiThreadAsync(action As Action, Optional priority As DispatcherPriority = DispatcherPriority.Normal) As Task(Of Boolean)
        ' With no WPF Application, the action never runs and the caller gets False.
        If System.Windows.Application.Current Is Nothing Then Return False
        ' BeginInvoke returns an awaitable operation, so True comes back only after the action has
        ' run.
        Await System.Windows.Application.Current.Dispatcher.BeginInvoke(DispatcherPriorityConvert(priority), action)
        Return True
    End Function
End Class
End Namespace
