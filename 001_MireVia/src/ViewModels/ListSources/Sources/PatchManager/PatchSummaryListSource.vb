Imports System.Linq.Expressions
Imports EvvaLin.Data.Access.ViewModels
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Default
Imports System.Globalization

Namespace ViewModels.ListSources.Sources.PatchManager
    ''' <summary>
    ''' Pages one row per PatchGUID and OS pair. Counts and compliance are copied into the Visible
    ''' fields on the client after each load.
    ''' </summary>
    Public Class PatchSummaryListSource
        Inherits EvvaLinListServerBaseClass(Of PMPatchSummaryViewModel)
        Private _uow As IUnitOfWork
        ''' <summary>
        ''' This is DateTime.MinValue formatted with the invariant culture, so the text sent to the
        ''' server is the same whatever the user's regional settings. It is passed for both date
        ''' arguments of the key query and the row query.
        ''' </summary>
        Private _legacyDateValue As String = New DateTime(1, 1, 1).ToString(CultureInfo.InvariantCulture)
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
        ''' Initializes a new instance of the <see cref="PatchSummaryListSource"/> class.
        ''' </summary>
        ''' <param name="unitOfWork">The unit of work.</param>
        ''' <param name="filterCriteria">The additional filter criteria to be applied for every query.</param>
        Public Sub New(ByVal unitOfWork As IUnitOfWork, filterCriteria As EvvaLinCriteria)
            MyBase.New()

            _uow = unitOfWork
            _filterCriteria = filterCriteria

            ' VisiblePatchCompliance is only filled on the client, from PatchesCurrentCompliance.
            ' This entry ties that grid column to its source field.
            AliasDictionary.Add("VisiblePatchCompliance", "PatchesCurrentCompliance")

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
        Public Overrides Function GetItemKey(ByVal item As PMPatchSummaryViewModel) As Object
            ' PatchGUID and OS together form the key. Rows with the same GUID and a different OS
            ' are separate entries.
            Return If(item Is Nothing, Nothing, $"{item.PatchGUID},{item.OS}")
        End Function

        ''' <summary>
        ''' Gets the page rows starting from the page with the identified index. Criteria is passed without pre-processing.
        ''' </summary>
        ''' <param name="relevantIndex">Index of the relevant.</param>
        ''' <param name="currentKey">The current key.</param>
        ''' <param name="ltc">The LTC.</param>
        ''' <returns></returns>
        ''' <exception cref="System.NotSupportedException">Remove if get by page is deprecated</exception>
        Public Overrides Function GetPageRows(ByVal relevantIndex As Integer, ByVal currentKey As String, ByVal ltc As EvvaLinCriteria) As Dictionary(Of Integer, PMPatchSummaryViewModel)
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
        Public Overrides Function GetPageRows(ByVal relevantIndex As Integer, ByVal ltcFilter As EvvaLinCriteria, ByVal ltcSort As EvvaLinCriteria) As Dictionary(Of Object, PMPatchSummaryViewModel)
            Throw New NotSupportedException("Remove if get by page is deprecated")
        End Function


        Public Overrides Function GetAllKeys(searchCriteria As EvvaLinCriteria, sortOrder As EvvaLinCriteria, Optional CountLimit As Integer = -1) As List(Of Object)
            Dim criteriaString As String = GetSummaryCriteria(searchCriteria).ConvertToExpression()
            Dim allKeysList As List(Of Object) = New List(Of Object)()
            Dim keyEnumeration As IEnumerable(Of String) = _uow.UnitContainer.Hotfixes.GetPatchSummaryKeys(criteriaString, sortOrder.ConvertToExpression, CountLimit, _legacyDateValue, _legacyDateValue).Execute()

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
        Public Overrides Function GetPageRowsByKeys(searchFilter As EvvaLinCriteria, keys As List(Of Object)) As Dictionary(Of Object, PMPatchSummaryViewModel)
            Dim output As New Dictionary(Of Object, PMPatchSummaryViewModel)
            Dim items As IEnumerable(Of PMPatchSummaryViewModel)

            Dim keyList As New List(Of String)
            For Each objectValue In keys
                keyList.Add(Convert.ToString(objectValue))
            Next objectValue
            ' Uses the same date arguments as GetAllKeys.
            items = _uow.UnitContainer.Hotfixes.GetPatchSummariesByKeys(keyList, _legacyDateValue, _legacyDateValue).Execute()

            For Each item As PMPatchSummaryViewModel In items
                SetPMPatchSummaryVisibleDeploymentAndComplianceScores(item)
                Dim key As String = Convert.ToString(GetItemKey(item))
                ' If the server returns a key twice, the first row wins.
                If output.ContainsKey(key) = False Then
                    output.Add(key, item)
                End If
            Next item

            Return output
        End Function

        Private Sub SetPMPatchSummaryVisibleDeploymentAndComplianceScores(ByVal patchSummary As PMPatchSummaryViewModel)
            patchSummary.VisiblePatchFailedCount = patchSummary.PatchesStatCurrentFailed
            patchSummary.VisiblePatchSuccessCount = patchSummary.PatchesStatCurrentSuccess
            patchSummary.VisiblePatchUnattemptedCount = patchSummary.PatchesStatCurrentUnattempted
            ' Convert.ToInt32 rounds a fractional compliance to the nearest integer, with halves
            ' going to the even one: 98.5 gives 98, 99.5 gives 100.
            patchSummary.VisiblePatchCompliance = Convert.ToInt32(patchSummary.PatchesCurrentCompliance)
        End Sub


        ''' <summary>
        ''' The title is set before the key is parsed, so the message shows even when parsing fails.
        ''' If the GUID part of the key doesn't parse, PatchGUID and OS keep their defaults.
        ''' </summary>
        Public Overrides Function GetNoDataRecord(ByVal objectKey As Object) As PMPatchSummaryViewModel
            Dim result As New PMPatchSummaryViewModel
            Try
                Dim keyParts As String() = Convert.ToString(objectKey).Split(New Char() {","c}, 2)
                Dim patchGuid As String = keyParts(0)
                result.Title = $"The patch summary with key ({objectKey}) is no longer available. Please hit refresh"
                result.PatchGUID = New Guid(patchGuid)
                If keyParts.Length > 1 Then result.OS = keyParts(1)
            Catch ex As Exception

            End Try
            Return result
        End Function
    End Class
End Namespace
