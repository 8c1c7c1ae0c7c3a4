' Supplies script state rows for one computer to a keyed list control. Each row is identified by a
' pair of integers, the script state and a relevant identifier, carried as KeyValuePair(Of
' Integer, Integer). GetAllKeys, GetItemKey, GetPageRowsByKeys and GetNoDataRecord each build or
' unpack that same pair. Counts and key lists are limited to the computer by ANDing a fixed
' ComputerID filter with the control's filter. Both index-based GetPageRows overloads throw
' NotSupportedException, so rows are loaded here only by key.
Imports EvvaLin.Data.Access.ViewModels
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Default.ExtensionMethods
Imports Automate.HttpClients
Public Class ComputerScriptsListSource
    Inherits EvvaLinListServerBaseClass(Of ScriptStateViewModel)
#Region "private fields"
    Private _uow As IUnitOfWork
    Private _computerId As Integer
    ''' <summary>
    ''' ComputerID equality filter, set in the constructor and exposed read-only through
    ''' ComputerCriteria.
    ''' </summary>
    Private _computerCriteria As EvvaLinCriteria
#Region "control properties"
    Public ReadOnly Property ComputerId As Integer
        Get
            Return _computerId
        End Get
    End Property
    Public ReadOnly Property ComputerCriteria As EvvaLinCriteria
        Get
            Return _computerCriteria
        End Get
    End Property
#End Region
    Public Sub New(unitOfWork As IUnitOfWork, id As Integer)
        _uow = unitOfWork
        _computerId = id
        _computerCriteria = EvvaLinCriteria.CreateCriteriaEquals("ComputerID", id.ToString)
        Me.PageSize = 50
    End Sub
#End Region
    ''' <summary>
    ''' An empty control filter gives the computer filter, and an empty computer filter gives the
    ''' control filter; otherwise the two are ANDed.
    ''' </summary>
    Private Function GetSummaryCriteria(criteria As EvvaLinCriteria) As EvvaLinCriteria
        If EvvaLinCriteria.IsNullOrEmpty(criteria) Then
            Return _computerCriteria
        Else
            If EvvaLinCriteria.IsNullOrEmpty(_computerCriteria) Then
                Return criteria
            Else
                Return EvvaLinCriteria.CreateCriteriaCriteriaAnd({_computerCriteria, criteria})
            End If
        End If
    End Function
    Public Overrides Function GetCriteriaInformation(ltc As EvvaLinCriteria) As ViewModelSummaryInformation
        Dim Criteria = GetSummaryCriteria(ltc)

        Return _uow.UnitContainer.ScriptStubs.GetScriptStubsCriteriaInformation(Criteria.ConvertToExpression()).GetValue()
    End Function

    Public Overrides Function GetItemKey(item As ScriptStateViewModel) As Object
        If item Is Nothing Then
            Return Nothing
        Else
            ' KeyValuePair is a structure, so two pairs with equal parts compare equal as
            ' dictionary keys. For example, state value 2 with identifier 15 gives the key (2,
            ' 15).
            Return New KeyValuePair(Of Integer, Integer)(item.ScriptState, item.RelevantIdentifier)
        End If
    End Function

    Public Overrides Function GetPageRows(relevantIndex As Integer, currentKey As String, ltc As EvvaLinCriteria) As System.Collections.Generic.Dictionary(Of Integer, ScriptStateViewModel)
        Throw New NotSupportedException("Not Implemented")
    End Function

    Public Overrides Function GetPageRows(relevantIndex As Integer, ltcFilter As EvvaLinCriteria, ltcSort As EvvaLinCriteria) As System.Collections.Generic.Dictionary(Of Object, ScriptStateViewModel)
        Throw New NotSupportedException("Remove if get by page is deprecated")
    End Function

    Public Overrides Function GetAllKeys(searchCriteria As EvvaLinCriteria, sortOrder As EvvaLinCriteria, Optional CountLimit As Integer = -1) As List(Of Object)
        Dim criteria = GetSummaryCriteria(searchCriteria).ConvertToExpression()
        Dim results = New List(Of Object)
        Dim keyResults = _uow.UnitContainer.ScriptStubs.GetScriptStateViewKeys(criteria, sortOrder.ConvertToExpression(), CountLimit).Execute()
        For Each key In keyResults
            ' Each query key holds the two integers in IntA and IntB, which are repackaged in the
            ' same order as GetItemKey, with the state first.
            results.Add(New KeyValuePair(Of Integer, Integer)(key.IntA, key.IntB))
        Next
        Return results
    End Function

    Public Overrides Function GetPageRowsByKeys(searchFilter As EvvaLinCriteria, keys As List(Of Object)) As Dictionary(Of Object, ScriptStateViewModel)
        Dim results As New Dictionary(Of Object, ScriptStateViewModel)
        Dim resultlist As IEnumerable(Of ScriptStateViewModel)
        Dim listScriptkeys As New List(Of KeyHolderViewModel)
        For Each key In keys
            ' Every key must be a KeyValuePair(Of Integer, Integer); any other object makes CType
            ' throw.
            Dim currentKey = CType(key, KeyValuePair(Of Integer, Integer))
            Dim currentScriptKey = New KeyHolderViewModel With {.IntA = currentKey.Key, .IntB = currentKey.Value}
            listScriptkeys.Add(currentScriptKey)
        Next
        ' Only the keys are sent; the search filter is not applied to this lookup.
        resultlist = _uow.UnitContainer.ScriptStubs.GetScriptStateViewsByKeys(listScriptkeys).Execute
        For Each item As ScriptStateViewModel In resultlist
            ' The dictionary key is rebuilt from each returned row so that it equals the key the
            ' control asked for; if a pair repeats, the first row is kept.
            Dim currentKey = New KeyValuePair(Of Integer, Integer)(item.ScriptState, item.RelevantIdentifier)
            If Not results.ContainsKey(currentKey) Then
                results.Add(currentKey, item)
            End If
        Next
        Return results
    End Function

    Public Overrides Function GetNoDataRecord(objectKey As Object) As ScriptStateViewModel
        Dim returnValue = New ScriptStateViewModel()
        ' The key is unpacked back into the state, cast to ScriptStates, and the identifier, so
        ' GetItemKey on the placeholder yields the same pair as the missing row.
        Dim key = CType(objectKey, KeyValuePair(Of Integer, Integer))
        returnValue.ScriptState = CType(key.Key, ScriptStates)
        returnValue.RelevantIdentifier = key.Value
        returnValue.SupportText = String.Format("Record no longer available. Please hit refresh")
        Return returnValue
    End Function

End Class
