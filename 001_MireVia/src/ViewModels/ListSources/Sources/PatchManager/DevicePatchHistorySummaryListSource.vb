Imports System.Linq.Expressions
Imports EvvaLin.Data.Access.ViewModels
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Default

Namespace ViewModels.ListSources.Sources.PatchManager
    ''' <summary>
    ''' Pages patch history rows for the grid. A row has no single key field, so its key is built
    ''' from ComputerID, UpdateID and ActionDate; see GetItemKey.
    ''' </summary>
    Public Class DevicePatchHistorySummaryListSource
        Inherits EvvaLinListServerBaseClass(Of PMPatchHistoryViewModel)
        Private _uow As IUnitOfWork

        Private _PageSize As Integer
        Public Property PageSize As Integer
            Get
                Return _PageSize
            End Get
            Set(ByVal value As Integer)
                _PageSize = value
            End Set
        End Property

        Private _filterCriteria As EvvaLinCriteria
        Public ReadOnly Property FilterCriteria As EvvaLinCriteria
            Get
                Return _filterCriteria
            End Get
        End Property

        Private _computerId As Integer
        Public ReadOnly Property ComputerId As Integer
            Get
                Return _computerId
            End Get
        End Property

        ''' <summary>
        ''' Initializes a new instance of the <see cref="DevicePatchHistorySummaryListSource"/> class.
        ''' </summary>
        ''' <param name="unitOfWork">The unit of work.</param>
        ''' <param name="filterCriteria">The additional filter criteria to be applied for every query.</param>
        Public Sub New(ByVal unitOfWork As IUnitOfWork, filterCriteria As EvvaLinCriteria, Optional computerId As Integer = 0)
            MyBase.New()

            _uow = unitOfWork
            _filterCriteria = filterCriteria
            _computerId = computerId

            PageSize = 50
            EmptyCacheOnDisplayChangeAction = False
        End Sub

        ''' <summary>
        ''' Gets the criteria information with client-side criteria decomposed into server and client portions.
        ''' </summary>
        ''' <param name="ltc">The LTC.</param>
        ''' <returns></returns>
        ''' <exception cref="System.NotSupportedException">Remove if get by page is deprecated</exception>
        Public Overrides Function GetCriteriaInformation(ltc As EvvaLinCriteria) As ViewModelSummaryInformation
            ' Only key-based loading is supported here. Every page-index entry point throws, and
            ' rows come only through GetAllKeys and GetPageRowsByKeys.
            Throw New NotSupportedException("Remove if get by page is deprecated")
        End Function

        ''' <summary>
        ''' Gets the page rows starting from the page with the identified index. Criteria is passed without pre-processing.
        ''' </summary>
        ''' <param name="relevantIndex">Index of the relevant.</param>
        ''' <param name="currentKey">The current key.</param>
        ''' <param name="ltc">The LTC.</param>
        ''' <returns></returns>
        ''' <exception cref="System.NotSupportedException">Remove if get by page is deprecated</exception>
        Public Overrides Function GetPageRows(relevantIndex As Integer, currentKey As String, ltc As EvvaLinCriteria) As Dictionary(Of Integer, PMPatchHistoryViewModel)
            Throw New NotSupportedException("Remove if get by page is deprecated")
        End Function

        ''' <summary>
        ''' Gets the page rows starting from the page with the identified index. Criteria is pre-processed in to server and client portions.
        ''' </summary>
        ''' <param name="relevantIndex">Index of the relevant.</param>
        ''' <param name="ltcFilter">The LTC filter.</param>
        ''' <param name="ltcSort">The LTC sort.</param>
        ''' <returns></returns>
        ''' <exception cref="System.NotSupportedException">Remove if get by page is deprecated</exception>
        Public Overrides Function GetPageRows(relevantIndex As Integer, ltcFilter As EvvaLinCriteria, ltcSort As EvvaLinCriteria) As Dictionary(Of Object, PMPatchHistoryViewModel)
            Throw New NotSupportedException("Remove if get by page is deprecated")
        End Function

        ''' <summary>
        ''' Returns the unique key identifying the row in the appropriate datasource
        ''' </summary>
        ''' <param name="item"></param>
        ''' <returns>Object Key</returns>
        ''' <remarks></remarks>
        Public Overrides Function GetItemKey(ByVal item As PMPatchHistoryViewModel) As Object
            ' Key layout is "ComputerID,UpdateID,ActionDate" with the date cut to whole seconds.
            ' For example, ComputerID 12 and UpdateID "U1" give "12,U1," followed by the date. Two
            ' actions on the same computer and update within one second share a key.
            ' GetNoDataRecord splits on commas, so it relies on UpdateID holding no comma.
            Return If(item Is Nothing, Nothing, $"{item.ComputerID},{item.UpdateID},{item.ActionDate.ToString("yyyy-MM-dd HH:mm:ss")}")
        End Function

        Public Overrides Function GetAllKeys(searchCriteria As EvvaLinCriteria, sortOrder As EvvaLinCriteria, Optional CountLimit As Integer = -1) As List(Of Object)
            Dim allKeysList As List(Of Object) = New List(Of Object)()
            Dim keyEnumeration As IEnumerable(Of String) = Enumerable.Empty(Of String)

            Dim criteriaString As String = GetSummaryCriteria(searchCriteria).ConvertToExpression()
            Dim orderString As String = sortOrder.ConvertToExpression()
            ' Criteria and sort that name ActionDateLocal are rewritten to ActionDate before they
            ' reach the server query. Both strings are rewritten so filtering and sorting name the
            ' same field.
            orderString = orderString.Replace("ActionDateLocal", "ActionDate")
            criteriaString = criteriaString.Replace("ActionDateLocal", "ActionDate")

            ' CountLimit is passed through unchanged; -1 is what callers get when they give no
            ' limit.
            keyEnumeration = _uow.UnitContainer.Hotfixes.GetPatchHistoryKeys(criteriaString, orderString, CountLimit).Execute()
            For Each key As String In keyEnumeration
                allKeysList.Add(key)
            Next key

            Return allKeysList
        End Function

        Public Overrides Function GetPageRowsByKeys(ltcFilter As EvvaLinCriteria, keys As List(Of Object)) As Dictionary(Of Object, PMPatchHistoryViewModel)
            Dim output As New Dictionary(Of Object, PMPatchHistoryViewModel)
            Dim items As IEnumerable(Of PMPatchHistoryViewModel)

            Dim keyList As New List(Of String)
            For Each objectValue In keys
                keyList.Add(Convert.ToString(objectValue))
            Next objectValue
            items = _uow.UnitContainer.Hotfixes.GetPatchHistoryByKeys(keyList).Execute()

            For Each item As PMPatchHistoryViewModel In items
                ' Rows are indexed by the same string key GetAllKeys handed out. If the server
                ' returns a key twice, the first row wins.
                Dim key As String = Convert.ToString(GetItemKey(item))
                If output.ContainsKey(key) = False Then
                    output.Add(key, item)
                End If
            Next item

            Return output
        End Function

        ''' <summary>
        ''' Builds a placeholder for a key whose row is gone. The title is set before parsing, so a
        ''' key that doesn't split into three parts still yields a row with the message. Fields
        ''' after the failing one keep their defaults.
        ''' </summary>
        Public Overrides Function GetNoDataRecord(objectKey As Object) As PMPatchHistoryViewModel
            Dim result As PMPatchHistoryViewModel = New PMPatchHistoryViewModel()

            Try
                'As PatchHistory rows do not have a key field. It is comprised of 3 fields.
                Dim keyItems As String() = Convert.ToString(objectKey).Split(","c)
                result.Title = $"The patch history record with key ({objectKey}) is no longer available. Please click refresh."
                result.ComputerID = Convert.ToInt32(keyItems(0))
                result.UpdateID = Convert.ToString(keyItems(1))
                result.ActionDate = Convert.ToDateTime(keyItems(2))
            Catch ex As Exception

            End Try

            Return result
        End Function

        ''' <summary>
        ''' The constructor's filter is ANDed with the caller's criteria. When either is empty the
        ''' other is used alone, and when both are empty the constructor's filter is returned as
        ''' given.
        ''' </summary>
        Private Function GetSummaryCriteria(criteria As EvvaLinCriteria) As EvvaLinCriteria
            If EvvaLinCriteria.IsNullOrEmpty(criteria) Then
                Return _filterCriteria
            Else
                If EvvaLinCriteria.IsNullOrEmpty(_filterCriteria) Then
                    Return criteria
                Else
                    Return EvvaLinCriteria.CreateCriteriaCriteriaAnd(_filterCriteria, criteria)
                End If
            End If
        End Function

    End Class
End Namespace
