Imports System.Linq.Expressions
Imports EvvaLin.Data.Access.ViewModels
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Default

Namespace ViewModels.ListSources.Sources.PatchManager
    ''' <summary>
    ''' Pages one summary row per device, keyed by ComputerID. The compliance shown is capped below
    ''' 100 unless the user's Patch Manager setting allows a full score.
    ''' </summary>
    Public Class DeviceSummaryListSource
        Inherits EvvaLinListServerBaseClass(Of PMDeviceSummaryViewModel)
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
                ' Never returns Nothing. When no filter was given, each call returns a new empty
                ' criteria.
                If _filterCriteria Is Nothing Then
                    Return New EvvaLinCriteria
                End If
                Return _filterCriteria
            End Get
        End Property

        ''' <summary>
        ''' Initializes a new instance of the <see cref="DeviceSummaryListSource"/> class.
        ''' </summary>
        ''' <param name="unitOfWork">The unit of work.</param>
        ''' <param name="filterCriteria">The additional filter criteria to be applied for every query.</param>
        Public Sub New(ByVal unitOfWork As IUnitOfWork, filterCriteria As EvvaLinCriteria)
            MyBase.New()

            _uow = unitOfWork
            _filterCriteria = filterCriteria

            'Stores an alias so that when we are grouping by vm.OverallCompliance the coulmn we are seeing should be visible is 
            AliasDictionary.Add("ComplianceScore", "OverallCompliance")


            PageSize = 50
            EmptyCacheOnDisplayChangeAction = False
        End Sub

        Private Function GetSummaryCriteria(criteria As EvvaLinCriteria) As EvvaLinCriteria
            If EvvaLinCriteria.IsNullOrEmpty(criteria) Then
                Return FilterCriteria
            Else
                If EvvaLinCriteria.IsNullOrEmpty(FilterCriteria) Then
                    Return criteria
                Else
                    ' Reaching this line means FilterCriteria is non-empty, so _filterCriteria
                    ' itself is set and can be used directly.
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
        Public Overrides Function GetItemKey(ByVal item As PMDeviceSummaryViewModel) As Object
            Return If(item Is Nothing, 0, item.ComputerID)
        End Function

        ''' <summary>
        ''' Gets the page rows starting from the page with the identified index. Criteria is passed without pre-processing.
        ''' </summary>
        ''' <param name="relevantIndex">Index of the relevant.</param>
        ''' <param name="currentKey">The current key.</param>
        ''' <param name="ltc">The LTC.</param>
        ''' <returns></returns>
        ''' <exception cref="System.NotSupportedException">Remove if get by page is deprecated</exception>
        Public Overrides Function GetPageRows(ByVal relevantIndex As Integer, ByVal currentKey As String, ByVal ltc As EvvaLinCriteria) As Dictionary(Of Integer, PMDeviceSummaryViewModel)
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
        Public Overrides Function GetPageRows(ByVal relevantIndex As Integer, ByVal ltcFilter As EvvaLinCriteria, ByVal ltcSort As EvvaLinCriteria) As Dictionary(Of Object, PMDeviceSummaryViewModel)
            Throw New NotSupportedException("Remove if get by page is deprecated")
        End Function
        Public Overrides Function GetAllKeys(searchCriteria As EvvaLinCriteria, sortOrder As EvvaLinCriteria, Optional CountLimit As Integer = -1) As List(Of Object)
            Dim criteriaString As String = GetSummaryCriteria(searchCriteria).ConvertToExpression()
            Dim allKeysList As List(Of Object) = New List(Of Object)()
            Dim keyEnumeration As IEnumerable(Of Integer) = _uow.UnitContainer.Hotfixes.GetDeviceSummaryKeys(criteriaString, sortOrder.ConvertToExpression, CountLimit).Execute()

            ' The server returns Integer IDs. Declaring the loop variable as String turns each one
            ' into text, so the keys handed out are strings like "42". These match the string keys
            ' GetPageRowsByKeys puts in its result.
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
        Public Overrides Function GetPageRowsByKeys(searchFilter As EvvaLinCriteria, keys As List(Of Object)) As Dictionary(Of Object, PMDeviceSummaryViewModel)
            Dim output As New Dictionary(Of Object, PMDeviceSummaryViewModel)
            Dim items As IEnumerable(Of PMDeviceSummaryViewModel)

            Dim keyList As New List(Of Integer)
            ' The user's "Compliance" setting is read once per page load, not once per row. Only
            ' "1" or "2" let a fractional score above 99 stand. Any other value, including the
            ' fallback passed here, triggers the cap below.
            Dim compliance As String = objdbMain.GetSQL("SELECT Value FROM PatchManagerSettings WHERE Name = 'Compliance' And userid=" & g_Permissions.User.UserID, "-9999")
            For Each objectValue In keys
                keyList.Add(Convert.ToInt32(objectValue))
            Next objectValue
            items = _uow.UnitContainer.Hotfixes.GetDeviceSummariesByKeys(keyList, 0, 0).Execute()

            For Each item As PMDeviceSummaryViewModel In items
                ' In case the user is not visible to see 100%, we should round it down to 99% to not display 100%.
                If item.OverallCompliance > 99 AndAlso item.OverallCompliance < 100 AndAlso compliance <> "1" AndAlso compliance <> "2" Then
                    item.OverallCompliance = 99
                End If
                SetPMDeviceSummaryVisibleDeploymentAndComplianceScores(item)
                ' GetItemKey yields an Integer. Converting it to String keeps the dictionary keys
                ' equal to the string keys from GetAllKeys. The first row for a repeated key wins.
                Dim key As String = Convert.ToString(GetItemKey(item))
                If output.ContainsKey(key) = False Then
                    output.Add(key, item)
                End If
            Next item

            Return output
        End Function

        ''' <summary>
        ''' Copies the current counts and score into the Visible fields. Convert.ToInt32 rounds a
        ''' fractional score to the nearest integer, with halves going to the even one: 98.5 gives
        ''' 98, 99.5 gives 100.
        ''' </summary>
        Private Sub SetPMDeviceSummaryVisibleDeploymentAndComplianceScores(ByVal deviceSummary As PMDeviceSummaryViewModel)
            deviceSummary.VisiblePatchFailedCount = deviceSummary.PatchesStatCurrentFailed
            deviceSummary.VisiblePatchSuccessCount = deviceSummary.PatchesStatCurrentSuccess
            deviceSummary.VisiblePatchUnattemptedCount = deviceSummary.PatchesStatCurrentUnattempted
            deviceSummary.VisiblePatchCompliance = Convert.ToInt32(deviceSummary.OverallCompliance)
        End Sub

        ''' <summary>
        ''' The message goes into ComputerName and the key back into ComputerID, so the placeholder
        ''' carries the same key as the missing row. A key that isn't an integer leaves ComputerID
        ''' at 0.
        ''' </summary>
        Public Overrides Function GetNoDataRecord(ByVal objectKey As Object) As PMDeviceSummaryViewModel
            Dim result As New PMDeviceSummaryViewModel
            Try
                Dim deviceID As Integer = Convert.ToInt32(objectKey)
                result.ComputerName = $"The device summary with key ({objectKey}) is no longer available. Please hit refresh"
                result.ComputerID = deviceID
            Catch ex As Exception

            End Try
            Return result
        End Function
    End Class
End Namespace
