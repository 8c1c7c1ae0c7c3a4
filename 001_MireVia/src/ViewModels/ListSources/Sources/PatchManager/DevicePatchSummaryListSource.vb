' Supplies a paged list server with device patch summary rows, fetched through the unit of work's
' Hotfixes container. Rows load in two steps: GetAllKeys gets the ordered keys matching the fixed
' filter plus any search criteria, then GetPageRowsByKeys fetches the rows for a chosen subset of
' those keys. Both steps use one composite key text, the computer ID and patch GUID joined by a
' comma, which GetItemKey builds and GetNoDataRecord parses back.
Imports MireVia.ViewModels
Imports EvvaLin.Data.Access.ViewModels
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Default
Imports EvvaLin.Data.Access.Interfaces

Namespace ViewModels.ListSources.Sources.PatchManager
Public Class DevicePatchSummaryListSource
    Inherits EvvaLinListServerBaseClass(Of PMDevicePatchSummaryViewModel)
    Private _uow As IUnitOfWork
    Private _filterCriteria As EvvaLinCriteria
    Private _computerId As Integer

    Public Property PageSize As Integer

    Public ReadOnly Property FilterCriteria As EvvaLinCriteria
        Get
            Return _filterCriteria
        End Get
    End Property

    Public ReadOnly Property ComputerId As Integer
        Get
            Return _computerId
        End Get
    End Property

    Public Sub New(ByVal unitOfWork As IUnitOfWork, filterCriteria As EvvaLinCriteria, Optional computerId As Integer = 0)
        _uow = unitOfWork
        _filterCriteria = filterCriteria
        _computerId = computerId
        ' Default page size of 50 rows; the property stays writable, so callers may change it
        ' after construction.
        PageSize = 50
        EmptyCacheOnDisplayChangeAction = False
        AliasDictionary.Add("AgeText", "Age")
    End Sub

    ''' <summary>
    ''' Merges the fixed filter with per-call criteria: an empty side is dropped, two non-empty
    ''' sides are joined with AND, and when both are empty the fixed filter is returned as it is.
    ''' </summary>
    Private Function GetSummaryCriteria(ByVal criteria As EvvaLinCriteria) As EvvaLinCriteria
        If EvvaLinCriteria.IsNullOrEmpty(criteria) Then
            Return _filterCriteria
        ElseIf EvvaLinCriteria.IsNullOrEmpty(_filterCriteria) Then
            Return criteria
        Else
            Return EvvaLinCriteria.CreateCriteriaCriteriaAnd(_filterCriteria, criteria)
        End If
    End Function

    Public Overrides Function GetCriteriaInformation(ByVal ltc As EvvaLinCriteria) As ViewModelSummaryInformation
        Return Nothing
    End Function

    Public Overrides Function GetItemKey(item As PMDevicePatchSummaryViewModel) As Object
        If item IsNot Nothing Then
            ' For ComputerID 12 this gives "12," followed by the GUID's default string form;
            ' GetNoDataRecord depends on this exact comma layout.
            Return $"{item.ComputerID},{item.PatchGUID}"
        Else
            Return Nothing
        End If
    End Function

    Public Overrides Function GetPageRows(relevantIndex As Integer, currentKey As String, ltc As EvvaLinCriteria) As Dictionary(Of Integer, PMDevicePatchSummaryViewModel)
        Throw New NotSupportedException("Remove if get by page is deprecated")
    End Function

    Public Overrides Function GetPageRows(relevantIndex As Integer, ltcFilter As EvvaLinCriteria, ltcSort As EvvaLinCriteria) As Dictionary(Of Object, PMDevicePatchSummaryViewModel)
        Throw New NotSupportedException("Remove if get by page is deprecated")
    End Function

    Public Overrides Function GetAllKeys(searchCriteria As EvvaLinCriteria, sortOrder As EvvaLinCriteria, Optional CountLimit As Integer = -1) As List(Of Object)
        Dim criteria = GetSummaryCriteria(searchCriteria).ConvertToExpression()
        Dim newkeyList = New List(Of Object)
        ' CountLimit, -1 by default, is passed to the repository query unchanged, and the keys
        ' keep the order that sortOrder produced.
        Dim newKeys = _uow.UnitContainer.Hotfixes.GetDevicePatchSummaryKeys(criteria, sortOrder.ConvertToExpression(), CountLimit).Execute
        For Each key In newKeys
            newkeyList.Add(key)
        Next
        Return newkeyList
    End Function

    Public Overrides Function GetPageRowsByKeys(searchFilter As EvvaLinCriteria, keys As List(Of Object)) As Dictionary(Of Object, PMDevicePatchSummaryViewModel)
        Dim dic = New Dictionary(Of Object, PMDevicePatchSummaryViewModel)
        Dim data As IEnumerable(Of PMDevicePatchSummaryViewModel)
        ' Keys reach the repository as strings, so they must be in the text form that GetItemKey
        ' produces.
        Dim keyStrings As New List(Of String)
        For Each item As Object In keys
            keyStrings.Add(Convert.ToString(item))
        Next

        data = _uow.UnitContainer.Hotfixes.GetDevicePatchSummariesByKeys(keyStrings).Execute
        For Each item As PMDevicePatchSummaryViewModel In data
            Dim newKey = Convert.ToString(GetItemKey(item))
            ' The result is keyed by the rebuilt string key; if the query returns two rows with
            ' the same key, only the first one is kept.
            If Not dic.ContainsKey(newKey) Then
                dic.Add(newKey, item)
            End If
        Next
        Return dic
    End Function

    ''' <summary>
    ''' Builds a placeholder row for a key whose data was not returned, recovering ComputerID and
    ''' PatchGUID from the key text.
    ''' </summary>
    Public Overrides Function GetNoDataRecord(objectKey As Object) As PMDevicePatchSummaryViewModel
        Dim dp As New PMDevicePatchSummaryViewModel
        Try
            Dim split = Convert.ToString(objectKey).Split(","c)
            dp.Title = $"The device patch with key ({objectKey}) is no longer available. Please hit refresh"
            ' If the key has no comma, or its parts are not a number and a GUID, the exception is
            ' swallowed. The row then keeps its default ID and GUID, but its Title is already set.
            dp.ComputerID = Convert.ToInt32(split(0))
            dp.PatchGUID = New Guid(split(1))
        Catch ex As Exception
        End Try
        Return dp
    End Function
End Class
End Namespace
