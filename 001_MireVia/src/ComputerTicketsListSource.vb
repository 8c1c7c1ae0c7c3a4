' Provides ticket rows for one computer to a keyed list control, identifying each row by its
' integer TicketId. GetAllKeys and GetCriteriaInformation merge a fixed tickets.ComputerID filter
' with the control's filter. GetPageRowsByKeys then loads the rows for the chosen keys and maps
' them by TicketId. The class declares its own PageSize property, backed by _PageSize and set to
' 50 in the constructor. Of the index-based GetPageRows overloads, one throws
' NotSupportedException and the other returns Nothing.
Imports EvvaLin.Data.Access.ViewModels
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Default.ExtensionMethods
Imports Automate.HttpClients
Public Class ComputerTicketsListSource
    Inherits EvvaLinListServerBaseClass(Of TicketExtendedViewModel)
#Region "private fields"
    Private _uow As IUnitOfWork

    Private _PageSize As Integer
    Private _computerId As Integer
    ''' <summary>
    ''' Equality filter on tickets.ComputerID for this computer, built once and combined into key
    ''' and summary queries.
    ''' </summary>
    Private _computerCriteria As EvvaLinCriteria
    ''' <summary>
    ''' Merge the control filter with the browse context 
    ''' </summary>
    ''' <param name="criteria">Filter sent by the control</param>
    ''' <returns>Merged filter with browser context</returns>
    Private Function GetSummaryCriteria(criteria As EvvaLinCriteria) As EvvaLinCriteria
        ' When the control sends no filter, the computer filter stands alone; otherwise it is
        ' ANDed with the control filter, unless the computer filter is itself empty.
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
#Region "control properties"
    Public Property PageSize As Integer
        Get
            Return _PageSize
        End Get
        Set(value As Integer)

            _PageSize = value

        End Set
    End Property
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
        _computerCriteria = EvvaLinCriteria.CreateCriteriaEquals("tickets.ComputerID", id.ToString)
        ' Me.PageSize here is the property declared in this class, so the value lands in
        ' _PageSize.
        Me.PageSize = 50
    End Sub
#End Region

    Public Overrides Function GetAllKeys(searchCriteria As EvvaLinCriteria, sortOrder As EvvaLinCriteria, Optional CountLimit As Integer = -1) As List(Of Object)
        Dim Criteria = GetSummaryCriteria(searchCriteria).ConvertToExpression
        Dim results = New List(Of Object)
        ' Keys come back in the query's order, honouring the sort expression and the CountLimit
        ' (-1 by default), and are copied as they are.
        Dim keyResults = _uow.UnitContainer.TicketStubs.GetTicketsViewKeys(Criteria, sortOrder.ConvertToExpression(), CountLimit).Execute()
        For Each key In keyResults
            results.Add(key)
        Next
        Return results
    End Function

    Public Overrides Function GetCriteriaInformation(ltc As EvvaLinCriteria) As ViewModelSummaryInformation
        Dim Criteria = GetSummaryCriteria(ltc)
        Return _uow.UnitContainer.TicketStubs.GetTicketStubsCriteriaInformation(Criteria.ConvertToExpression()).GetValue()
    End Function

    Public Overrides Function GetItemKey(item As TicketExtendedViewModel) As Object
        ' A missing item maps to the Integer 0, while real rows map to their TicketId.
        If item Is Nothing Then Return 0


        Return item.TicketId
    End Function

    Public Overrides Function GetNoDataRecord(objectKey As Object) As TicketExtendedViewModel
        Dim item As New TicketExtendedViewModel
        ' The key must convert to Int32; the placeholder keeps that id so GetItemKey returns the
        ' requested key, and all other fields stay at their defaults.
        item.TicketId = Convert.ToInt32(objectKey)
        Return item
    End Function

    Public Overrides Function GetPageRows(relevantIndex As Integer, ltcFilter As EvvaLinCriteria, ltcSort As EvvaLinCriteria) As Dictionary(Of Object, TicketExtendedViewModel)
        Throw New NotSupportedException("Remove if get by page is deprecated")
    End Function


    Public Overrides Function GetPageRows(relevantIndex As Integer, currentKey As String, ltc As EvvaLinCriteria) As System.Collections.Generic.Dictionary(Of Integer, TicketExtendedViewModel)
        Return Nothing
    End Function


    Public Overrides Function GetPageRowsByKeys(ltcFilter As EvvaLinCriteria, keys As List(Of Object)) As Dictionary(Of Object, TicketExtendedViewModel)
        Dim results As New Dictionary(Of Object, TicketExtendedViewModel)
        Dim resultlist As IEnumerable(Of TicketExtendedViewModel)
        Dim listKeys As New List(Of Integer)
        For Each key In keys
            ' Keys are converted to Int32 for the lookup, and a key that cannot convert throws
            ' here.
            listKeys.Add(Convert.ToInt32(key))
        Next
        ' Only the key list is passed, so rows are fetched by id without the filter.
        resultlist = _uow.UnitContainer.TicketStubs.GetTicketsViewByKeys(listKeys).Execute
        For Each item As TicketExtendedViewModel In resultlist
            ' TicketId, boxed as Object, is the dictionary key and matches the value GetItemKey
            ' returns; if an id repeats, the first row is kept.
            If Not results.ContainsKey(item.TicketId) Then
                results.Add(item.TicketId, item)
            End If
        Next
        Return results
    End Function

End Class
