' Serves pages of event log rows for a single computer to a list control built on
' EvvaLinListServerBaseClass. The constructor fixes a ComputerId equality filter.
' GetSummaryCriteria ANDs that filter with whatever filter the control sends, so every count, key
' and row query is limited to that computer. Rows are matched to keys through the Md5Key that
' GetItemKey returns. GetPageRowsByKeys loads rows for keys obtained from GetAllKeys, and
' GetNoDataRecord stands in for a key whose row is gone.
Imports EvvaLin.Data.Access.ViewModels
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Default.ExtensionMethods
Imports Automate.HttpClients
Public Class ComputerEventsListSource
    Inherits EvvaLinListServerBaseClass(Of EventLogViewModel)
#Region "private fields"
    Private _uow As IUnitOfWork
    ''' <summary>
    ''' Fixed ComputerId equality filter, built once in the constructor and merged into every query.
    ''' </summary>
    Private _computerCriteria As EvvaLinCriteria
    Private _computerId As Integer
#Region "control properties"
    Public ReadOnly Property ComputerId As Integer
        Get
            Return _computerId
        End Get
    End Property
#End Region
    Public Sub New(workUnit As IUnitOfWork, id As Integer)
        _uow = workUnit
        _computerId = id
        ' Rows are fetched 50 at a time, and GetPageRows aligns its start index to multiples of
        ' this value.
        Me.PageSize = 50
        _computerCriteria = EvvaLinCriteria.CreateCriteriaEquals("ComputerId", id.ToString)
        ' Adds an alias entry pairing the grid path RowData.Row.BlackListId with BlackListId.
        AliasDictionary.Add("RowData.Row.BlackListId", "BlackListId")
    End Sub

#End Region


    ''' <summary>
    ''' Returns the computer filter alone when the control sends none, and the control filter alone
    ''' when the computer filter is empty; otherwise it joins both with AND.
    ''' </summary>
    Private Function GetSummaryCriteria(filterCriteria As EvvaLinCriteria) As EvvaLinCriteria
        If EvvaLinCriteria.IsNullOrEmpty(filterCriteria) Then
            Return _computerCriteria
        Else
            If EvvaLinCriteria.IsNullOrEmpty(_computerCriteria) Then
                Return filterCriteria
            Else
                Return EvvaLinCriteria.CreateCriteriaCriteriaAnd({_computerCriteria, filterCriteria})
            End If
        End If
    End Function
    Public Overrides Function GetCriteriaInformation(ltc As EvvaLinCriteria) As ViewModelSummaryInformation
        Dim Criteria = GetSummaryCriteria(ltc)
        ' The merged criteria are converted to an expression and evaluated at once, giving summary
        ' information for the filtered event rows.
        Return _uow.UnitContainer.EventLogStubs.GetEventLogStubsCriteriaInformation(Criteria.ConvertToExpression).GetValue

    End Function
    Public Overrides Function GetPageRows(relevantIndex As Integer, currentKey As String, ltc As EvvaLinCriteria) As System.Collections.Generic.Dictionary(Of Integer, EventLogViewModel)
        Dim results As New Dictionary(Of Integer, EventLogViewModel)
        ' Integer division rounds down to the page boundary: relevantIndex 137 with PageSize 50
        ' gives 137 \ 50 = 2, times 50 = 100, so the page starts at row 100.
        Dim pageStart = relevantIndex \ Me.PageSize * Me.PageSize
        Dim resultlist As IEnumerable(Of EventLogViewModel)
        Dim ltcSummary = GetSummaryCriteria(ltc)
        Dim criteria = ltcSummary.ConvertToExpression
        resultlist = _uow.UnitContainer.EventLogStubs.GetEventLogStubsEventViewPage(pageStart, Me.PageSize, currentKey, criteria).Execute

        ' Each returned row is keyed by its absolute index, counting up from the page start, so
        ' the page above yields keys 100, 101 and so on; how many rows there are depends on what
        ' the query returns.
        For Each eventView In resultlist

            results.Add(pageStart, eventView)
            pageStart += 1
        Next

        Return results
    End Function
    Public Overrides Function GetItemKey(item As EventLogViewModel) As Object
        If item IsNot Nothing Then
            ' Md5Key is also the identity that GetPageRowsByKeys and GetNoDataRecord use, so all
            ' three must agree.
            Return item.Md5Key
        End If

        Return Nothing
    End Function

    Public Overrides Function GetAllKeys(searchCriteria As EvvaLinCriteria, sortOrder As EvvaLinCriteria, Optional CountLimit As Integer = -1) As List(Of Object)
        Dim Criteria = GetSummaryCriteria(searchCriteria)
        Dim results = New List(Of Object)
        ' The query's keys are copied into a List(Of Object) in the order returned; the sort order
        ' and CountLimit, which defaults to -1, are passed through unchanged.
        Dim keyResults = _uow.UnitContainer.EventLogStubs.GetEventLogStubsEventKeys(Criteria.ConvertToExpression, sortOrder.ConvertToExpression(), CountLimit).Execute()
        For Each key In keyResults
            results.Add(key)
        Next
        Return results
    End Function

    Public Overrides Function GetPageRows(relevantIndex As Integer, searchFilter As EvvaLinCriteria, ltcSort As EvvaLinCriteria) As System.Collections.Generic.Dictionary(Of Object, EventLogViewModel)
        Throw New NotSupportedException("Legacy call - remove if page approach is not used")
    End Function

    Public Overrides Function GetPageRowsByKeys(searchFilter As EvvaLinCriteria, keys As List(Of Object)) As System.Collections.Generic.Dictionary(Of Object, EventLogViewModel)
        Dim Criteria = GetSummaryCriteria(searchFilter)
        Dim results As New Dictionary(Of Object, EventLogViewModel)
        Dim resultlist As IEnumerable(Of EventLogViewModel)
        Dim listKeys As New List(Of String)
        Dim w As New Stopwatch
        w.Start()
        ' Keys arrive as objects and are sent to the query in their string form.
        For Each key In keys
            listKeys.Add(key.ToString)
        Next
        ' The merged filter is applied here as well, so a requested key whose row no longer
        ' matches the filter is left out of the result.
        resultlist = _uow.UnitContainer.EventLogStubs.GetEventLogStubsEventViewByKeys(listKeys, Criteria.ConvertToExpression).Execute
        For Each item As EventLogViewModel In resultlist
            ' If the query returns the same Md5Key twice, the first row is kept and later ones are
            ' skipped, which avoids the exception Dictionary.Add raises on a duplicate key.
            If Not results.ContainsKey(item.Md5Key) Then
                results.Add(item.Md5Key, item)
            End If
        Next
        w.ToString()
        Return results
    End Function

    Public Overrides Function GetNoDataRecord(objectKey As Object) As EventLogViewModel
        ' The placeholder carries the requested key as its Md5Key, so GetItemKey on it returns the
        ' same key the control asked for.
        Return New EventLogViewModel With {.Message = "Record not found - Please hit refresh", .Md5Key = objectKey.ToString}
    End Function

End Class
