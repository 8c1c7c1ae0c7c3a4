' Feeds set patch rows to a keyed list control, restricted by a filter passed in at construction
' and combined with the control's own filter. Rows are identified by the text form of PatchGUID.
' GetAllKeys lists keys from the patch query, and GetPageRowsByKeys fetches rows for them and
' indexes them by the same text from GetItemKey. GetNoDataRecord builds a placeholder for a key
' that returned nothing. The class keeps its own PageSize in _PageSize, gives no summary
' information, and throws from both index-based GetPageRows overloads.
Imports EvvaLin.Data.Access.ViewModels
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Default.ExtensionMethods
Imports Automate.HttpClients
Public Class SetPatchesListSource
    Inherits EvvaLinListServerBaseClass(Of SetPatchViewModel)
#Region "private fields"
    Private _uow As IUnitOfWork

    Private _PageSize As Integer

    ''' <summary>
    ''' Caller-supplied filter, kept for the list's lifetime and ANDed with each control filter.
    ''' </summary>
    Private _filterCriteria As EvvaLinCriteria


#Region "control properties"
    Public Property PageSize As Integer
        Get
            Return _PageSize
        End Get
        Set(value As Integer)

            _PageSize = value

        End Set
    End Property
    Public ReadOnly Property FilterCriteria As EvvaLinCriteria
        Get
            Return _filterCriteria
        End Get
    End Property
#End Region
    Public Sub New(unitOfWork As IUnitOfWork, filterCriteria As EvvaLinCriteria)
        _uow = unitOfWork

        _filterCriteria = filterCriteria
        Me.PageSize = 50
        Me.EmptyCacheOnDisplayChangeAction = False
    End Sub
#End Region

    ''' <summary>
    ''' Returns the stored filter when the control sends none, and the control filter when the
    ''' stored one is empty; otherwise it returns both ANDed.
    ''' </summary>
    Private Function GetSummaryCriteria(criteria As EvvaLinCriteria) As EvvaLinCriteria
        If EvvaLinCriteria.IsNullOrEmpty(criteria) Then
            Return _filterCriteria
        Else
            If EvvaLinCriteria.IsNullOrEmpty(_filterCriteria) Then
                Return criteria
            Else
                Return EvvaLinCriteria.CreateCriteriaCriteriaAnd({_filterCriteria, criteria})
            End If
        End If

    End Function

    Public Overrides Function GetCriteriaInformation(ltc As EvvaLinCriteria) As ViewModelSummaryInformation
        ' No summary information is computed here, so callers receive Nothing.
        Return Nothing
    End Function

    Public Overrides Function GetItemKey(item As SetPatchViewModel) As Object
        If item Is Nothing Then Return Nothing


        ' Formatting with {0} produces the same text as Guid.ToString, and GetNoDataRecord parses
        ' that text back into a Guid.
        Return String.Format("{0}", item.PatchGUID)
    End Function

    Public Overrides Function GetPageRows(relevantIndex As Integer, currentKey As String, ltc As EvvaLinCriteria) As Dictionary(Of Integer, SetPatchViewModel)
        Throw New NotSupportedException("Remove if get by page is deprecated")
    End Function


    Public Overrides Function GetPageRows(relevantIndex As Integer, ltcFilter As EvvaLinCriteria, ltcSort As EvvaLinCriteria) As Dictionary(Of Object, SetPatchViewModel)
        Throw New NotSupportedException("Remove if get by page is deprecated")
    End Function

    Public Overrides Function GetAllKeys(searchCriteria As EvvaLinCriteria, sortOrder As EvvaLinCriteria, Optional CountLimit As Integer = -1) As List(Of Object)
        Dim Criteria = GetSummaryCriteria(searchCriteria).ConvertToExpression()
        Dim results = New List(Of Object)
        ' Returned keys are copied in query order, with the sort expression and CountLimit passed
        ' through.
        Dim keyResults = _uow.UnitContainer.Hotfixes.GetSetPatchesKeys(Criteria, sortOrder.ConvertToExpression(), CountLimit).Execute()
        For Each key In keyResults
            results.Add(key)
        Next
        Return results
    End Function


    Public Overrides Function GetPageRowsByKeys(searchFilter As EvvaLinCriteria, keys As List(Of Object)) As Dictionary(Of Object, SetPatchViewModel)
        Dim results As New Dictionary(Of Object, SetPatchViewModel)
        Dim resultlist As IEnumerable(Of SetPatchViewModel)
        Dim listKeys As New List(Of String)
        For Each key In keys
            listKeys.Add(Convert.ToString(key))
        Next
        ' Only the text keys go to the query; the search filter is not passed.
        resultlist = _uow.UnitContainer.Hotfixes.GetSetPatchesByKeys(listKeys).Execute
        For Each item As SetPatchViewModel In resultlist
            ' Each row is indexed by the text from GetItemKey; if a PatchGUID repeats, the first
            ' row is kept.
            Dim value = Convert.ToString(GetItemKey(item))
            If Not results.ContainsKey(value) Then
                results.Add(value, item)
            End If
        Next
        Return results
    End Function

    Public Overrides Function GetNoDataRecord(objectKey As Object) As SetPatchViewModel
        Dim item As New SetPatchViewModel
        Try
            item.Title = String.Format("The set patch with key ({0}) is no longer available. Please hit refresh", objectKey)
            ' For a key produced by GetItemKey the text parses back to the Guid; if parsing
            ' throws, the Catch discards the error and only Title is set.
            item.PatchGUID = New Guid(Convert.ToString(objectKey))
        Catch ex As Exception

        End Try
        Return item
    End Function

End Class
