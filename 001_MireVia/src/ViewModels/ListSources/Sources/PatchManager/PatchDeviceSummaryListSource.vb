Imports System.Linq.Expressions
Imports EvvaLin.Data.Access.ViewModels
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Default

Namespace ViewModels.ListSources.Sources.PatchManager
    ''' <summary>
    ''' Pages one row per device and patch, keyed by "ComputerID,PatchGUID".
    ''' </summary>
    Public Class PatchDeviceSummaryListSource
        Inherits EvvaLinListServerBaseClass(Of PMPatchDeviceSummaryViewModel)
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

        ''' <summary>
        ''' Initializes a new instance of the <see cref="PatchDeviceSummaryListSource"/> class.
        ''' </summary>
        ''' <param name="unitOfWork">The unit of work.</param>
        ''' <param name="filterCriteria">The additional filter criteria to be applied for every query.</param>
        Public Sub New(ByVal unitOfWork As IUnitOfWork, filterCriteria As EvvaLinCriteria)
            MyBase.New()

            _uow = unitOfWork
            _filterCriteria = filterCriteria

            PageSize = 50
            EmptyCacheOnDisplayChangeAction = False
        End Sub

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

        ''' <summary>
        ''' Gets the criteria information with client-side criteria decomposed into server and client portions.
        ''' </summary>
        ''' <param name="ltc">The LTC.</param>
        ''' <returns></returns>
        Public Overrides Function GetCriteriaInformation(ByVal ltc As EvvaLinCriteria) As ViewModelSummaryInformation
            Return Nothing
        End Function


        ''' <summary>
        ''' Returns the unique key identifying the row in the appropriate datasource
        ''' </summary>
        ''' <param name="item"></param>
        ''' <returns>Object Key</returns>
        Public Overrides Function GetItemKey(ByVal item As PMPatchDeviceSummaryViewModel) As Object
            ' For example, ComputerID 7 gives "7," followed by the GUID in its default hyphenated
            ' form. GetNoDataRecord splits this on the comma, so the order of the two parts must
            ' match in both places.
            Return If(item Is Nothing, Nothing, $"{item.ComputerID},{item.PatchGUID}")
        End Function

        ''' <summary>
        ''' Gets the page rows starting from the page with the identified index. Criteria is passed without pre-processing.
        ''' </summary>
        ''' <param name="relevantIndex">Index of the relevant.</param>
        ''' <param name="currentKey">The current key.</param>
        ''' <param name="ltc">The LTC.</param>
        ''' <returns></returns>
        ''' <exception cref="System.NotSupportedException">Remove if get by page is deprecated</exception>
        Public Overrides Function GetPageRows(ByVal relevantIndex As Integer, ByVal currentKey As String, ByVal ltc As EvvaLinCriteria) As Dictionary(Of Integer, PMPatchDeviceSummaryViewModel)
            ' Only key-based loading is supported. Both page-index overloads throw, and rows come
            ' through GetAllKeys and GetPageRowsByKeys.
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
        Public Overrides Function GetPageRows(ByVal relevantIndex As Integer, ByVal ltcFilter As EvvaLinCriteria, ByVal ltcSort As EvvaLinCriteria) As Dictionary(Of Object, PMPatchDeviceSummaryViewModel)
            Throw New NotSupportedException("Remove if get by page is deprecated")
        End Function

        Public Overrides Function GetAllKeys(searchCriteria As EvvaLinCriteria, sortOrder As EvvaLinCriteria, Optional CountLimit As Integer = -1) As List(Of Object)
            Dim criteriaString As String = GetSummaryCriteria(searchCriteria).ConvertToExpression()
            Dim allKeysList As List(Of Object) = New List(Of Object)()
            Dim keyEnumeration As IEnumerable(Of String) = _uow.UnitContainer.Hotfixes.GetPatchDeviceSummaryKeys(criteriaString, sortOrder.ConvertToExpression, CountLimit).Execute()

            ' Keys already arrive as strings, and the list keeps the order the server returns them
            ' in.
            For Each key As String In keyEnumeration
                allKeysList.Add(key)
            Next key

            Return allKeysList
        End Function

        ''' <summary>
        ''' Gets row items by element IDs
        ''' </summary>
        ''' <param name="searchFilter">Filter criteria</param>
        ''' <param name="keys">List of ITEMS IDs</param>
        ''' <returns>Dictionary(of item ID, Item object)</returns>
        Public Overrides Function GetPageRowsByKeys(searchFilter As EvvaLinCriteria, keys As List(Of Object)) As Dictionary(Of Object, PMPatchDeviceSummaryViewModel)
            Dim output As New Dictionary(Of Object, PMPatchDeviceSummaryViewModel)
            Dim items As IEnumerable(Of PMPatchDeviceSummaryViewModel)

            Dim keyList As New List(Of String)
            For Each objectValue In keys
                keyList.Add(Convert.ToString(objectValue))
            Next objectValue
            items = _uow.UnitContainer.Hotfixes.GetPatchDeviceSummariesByKeys(keyList).Execute()

            For Each item As PMPatchDeviceSummaryViewModel In items
                Dim key As String = Convert.ToString(GetItemKey(item))
                ' If the server returns a key twice, the first row wins.
                If output.ContainsKey(key) = False Then
                    output.Add(key, item)
                End If
            Next item

            Return output
        End Function


        ''' <summary>
        ''' Rebuilds ComputerID and PatchGUID from the key, so GetItemKey on the placeholder gives
        ''' the same key back. The message is set first, so it is kept even when the key fails to
        ''' parse. Any part after the failure keeps its default.
        ''' </summary>
        Public Overrides Function GetNoDataRecord(ByVal objectKey As Object) As PMPatchDeviceSummaryViewModel
            Dim result As New PMPatchDeviceSummaryViewModel
            Try
                'As PatchDevice (compound) key does not consist of 1 field only
                Dim keyItems As String() = Convert.ToString(objectKey).Split(","c)
                result.ComputerName = $"The patch device summary with key ({objectKey}) is no longer available. Please hit refresh"
                result.ComputerID = Convert.ToInt32(keyItems(0))
                result.PatchGUID = New Guid(keyItems(1))
            Catch ex As Exception

            End Try
            Return result
        End Function
    End Class
End Namespace
