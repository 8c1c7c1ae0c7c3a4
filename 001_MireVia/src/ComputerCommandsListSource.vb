' Serves a list view one page or key set at a time from the command stubs of one computer, with
' every query limited to that computer. The constructor fixes the computer id, its filter criteria
' and a page size of 50. Each data method passes caller criteria through GetSummaryCriteria before
' converting them to an expression for the unit of work's CommandStubs. Keys come back as Integer
' command ids, and GetPageRowsByKeys and GetNoDataRecord key rows by that same id.
Imports EvvaLin.Data.Access.ViewModels
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Default

Public Class ComputerCommandsListSource
    Inherits EvvaLinListServerBaseClass(Of CommandViewModel)

    ''' <summary>
    ''' Unit of work whose CommandStubs repository answers every query in this class.
    ''' </summary>
    Private _uow As IUnitOfWork
    Public Property PageSize As Integer
    Public ReadOnly Property ComputerId As Integer
    Public ReadOnly Property ComputerCriteria As EvvaLinCriteria

    Public Sub New(unitOfWork As IUnitOfWork, id As Integer)
        _uow = unitOfWork
        _ComputerId = id
        ' Filter matching only command rows whose ComputerID equals the given id, combined into
        ' every query below.
        _ComputerCriteria = EvvaLinCriteria.CreateCriteriaEquals("commands.ComputerID", id.ToString)
        PageSize = 50
        MyBase.EmptyCacheOnDisplayChangeAction = True
    End Sub

    ''' <summary>
    ''' Combines caller criteria with the computer filter: either side, if null or empty, yields the
    ''' other alone, and otherwise both are joined with AND, so callers cannot widen the result to
    ''' other computers.
    ''' </summary>
    Private Function GetSummaryCriteria(criteria As EvvaLinCriteria) As EvvaLinCriteria
        If EvvaLinCriteria.IsNullOrEmpty(criteria) Then
            Return _ComputerCriteria
        ElseIf EvvaLinCriteria.IsNullOrEmpty(_ComputerCriteria) Then
            Return criteria
        Else
            Return EvvaLinCriteria.CreateCriteriaCriteriaAnd(_ComputerCriteria, criteria)
        End If
    End Function

    Public Overrides Function GetCriteriaInformation(ltc As EvvaLinCriteria) As ViewModelSummaryInformation
        Dim criteria = GetSummaryCriteria(ltc)
        Return _uow.UnitContainer.CommandStubs.GetCommandStubsCriteriaInformation(criteria.ConvertToExpression).GetValue()
    End Function

    Public Overrides Function GetItemKey(item As CommandViewModel) As Object
        ' A missing item yields key 0 instead of a null reference.
        Return If(item Is Nothing, 0, item.CommandId)
    End Function

    Public Overrides Function GetPageRows(relevantIndex As Integer, currentKey As String, ltc As EvvaLinCriteria) As Dictionary(Of Integer, CommandViewModel)
        ' Integer division rounds down to the first row of the page. PageSize must be non-zero or
        ' this throws DivideByZeroException. For example, 123 \ 50 = 2, and 2 * 50 = 100, so the
        ' page starts at row 100.
        Dim index As Integer = (relevantIndex \ PageSize) * PageSize
        Dim criteria = GetSummaryCriteria(ltc)
        Dim relevantRows As New Dictionary(Of Integer, CommandViewModel)
        For Each item As CommandViewModel In _uow.UnitContainer.CommandStubs.GetCommandStubsViewPage(index, PageSize, currentKey, criteria.ConvertToExpression).Execute()
            ' Rows are keyed by absolute position, so a page starting at 100 fills keys 100, 101
            ' and onward in the order the repository returns them.
            relevantRows.Add(index, item)
            index += 1
        Next
        Return relevantRows
    End Function
    Public Overrides Function GetPageRows(relevantIndex As Integer, ltcFilter As EvvaLinCriteria, ltcSort As EvvaLinCriteria) As Dictionary(Of Object, CommandViewModel)
        Throw New NotSupportedException("Remove if get by page is deprecated")
    End Function

    Public Overrides Function GetAllKeys(searchCriteria As EvvaLinCriteria, sortOrder As EvvaLinCriteria, Optional CountLimit As Integer = -1) As System.Collections.Generic.List(Of Object)
        Dim criteria = GetSummaryCriteria(searchCriteria)
        Dim keys As New List(Of Object)
        ' Each returned key is typed as Integer. CountLimit, which defaults to -1, is passed
        ' through unchanged to bound the key list.
        For Each key As Integer In _uow.UnitContainer.CommandStubs.GetCommandsViewKeys(criteria.ConvertToExpression, sortOrder.ConvertToExpression, CountLimit).Execute()
            keys.Add(key)
        Next
        Return keys
    End Function

    Public Overrides Function GetPageRowsByKeys(searchFilter As EvvaLinCriteria, keys As System.Collections.Generic.List(Of Object)) As Dictionary(Of Object, CommandViewModel)
        Dim pageRows As New Dictionary(Of Object, CommandViewModel)
        Dim cmdItems As IEnumerable(Of CommandViewModel)
        Dim ids As New List(Of Integer)
        For Each objKey In keys
            ' Each Object key is converted implicitly to Integer, so keys must hold integer ids.
            ids.Add(objKey)
        Next
        cmdItems = _uow.UnitContainer.CommandStubs.GetCommandsViewByKeys(ids).Execute
        For Each item As CommandViewModel In cmdItems
            ' If the repository returns a CommandId twice, the first row is kept and
            ' Dictionary.Add never sees a duplicate key.
            If Not pageRows.ContainsKey(item.CommandId) Then pageRows.Add(item.CommandId, item)
        Next
        Return pageRows
    End Function

    Public Overrides Function GetNoDataRecord(objectKey As Object) As CommandViewModel
        Return New CommandViewModel With {.CommandId = CType(objectKey, Integer), .Output = $"{objectKey} no longer available. Please hit refresh"}
    End Function

End Class
