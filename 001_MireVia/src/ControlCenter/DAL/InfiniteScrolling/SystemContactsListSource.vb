' Supplies system-contact rows to an infinite-scrolling list through a REST contact repository.
' GetAllKeys returns the sorted, de-duplicated contact ids that match the search criteria,
' fetching only the id field. GetPageRowsByKeys loads the contacts for a batch of those ids,
' expanding their associated computers, and wraps each in a SystemContactModel keyed by its Id,
' the same key GetItemKey returns. GetNoDataRecord builds a placeholder for a key with no data,
' and GetTotalCountAsync counts contacts with a minimal field set.
Imports EvvaLin.Data.Access


Namespace ControlCenter.DAL.InfiniteScrolling

    Public Class SystemContactsListSource
        Inherits EvvaLinListServerBaseClass(Of MireVia.ControlCenter.ViewModels.Dataviews.SystemContactModel)

        Private _contactRepo As EvvaLin.Repositories.REST.SystemContactRepository
        Private _computerRepo As EvvaLin.Repositories.REST.ComputerRepository
        ''' <summary>
        ''' A new connection factory is created with every list source and read only through the
        ''' private property below.
        ''' </summary>
        Private _evvaLinConnectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory = New MireVia.EvvaLinConnection.EvvaLinConnectionFactory

        Private ReadOnly Property EvvaLinConnectionFactory() As EvvaLinCommon.IEvvaLinConnectionFactory
            Get
                Return _evvaLinConnectionFactory
            End Get
        End Property

        ''' <summary>
        ''' The contact repository arrives already typed; the computer repository is cast, so a
        ''' non-REST implementation throws InvalidCastException here.
        ''' </summary>
        Public Sub New(contactRepo As EvvaLin.Repositories.REST.SystemContactRepository, computerRepo As EvvaLin.Repositories.IRepository(Of EvvaLin.Models.Computer))
            MyBase.New()
            _contactRepo = contactRepo
            _computerRepo = DirectCast(computerRepo, EvvaLin.Repositories.REST.ComputerRepository)
            ' Sets the same base-class flag as the other list sources.
            Me.EmptyCacheOnDisplayChangeAction = True
        End Sub

        Public Overrides Function GetCriteriaInformation(ltc As EvvaLinCriteria) As EvvaLin.Data.Access.ViewModels.ViewModelSummaryInformation
            Throw New NotImplementedException
        End Function

        Public Overrides Function GetPageRows(relevantIndex As Integer, currentKey As String, ltc As EvvaLinCriteria) As Dictionary(Of Integer, ViewModels.Dataviews.SystemContactModel)
            Throw New NotImplementedException
        End Function

        Public Overrides Function GetPageRows(relevantIndex As Integer, ltcFilter As EvvaLinCriteria, ltcSort As EvvaLinCriteria) As Dictionary(Of Object, ViewModels.Dataviews.SystemContactModel)
            Throw New NotImplementedException
        End Function

        Public Overrides Function GetItemKey(item As ViewModels.Dataviews.SystemContactModel) As Object
            ' A Nothing item gives a Nothing key; otherwise the boxed Id.
            Return If(item Is Nothing, Nothing, DirectCast(item.Id, Object))
        End Function

        Public Overrides Function GetAllKeys(searchCriteria As EvvaLinCriteria, sortOrder As EvvaLinCriteria, Optional CountLimit As Integer = -1) As List(Of Object)

            Dim sortorderby As EvvaLin.Repositories.OptionOrderBy

            ' A null sort, null or empty values, or the Empty operator all fall back to ascending
            ' LastName.
            If sortOrder Is Nothing OrElse sortOrder.Values Is Nothing OrElse sortOrder.Values.Count = 0 OrElse (sortOrder.CriteriaOperator = EvvaLinCriteria.CriteriaOperators.Empty) Then
                sortorderby = New EvvaLin.Repositories.OptionOrderBy("LastName", EvvaLin.Repositories.OptionOrderBy.OrderType.Ascending)
            Else
                sortorderby = MireVia.ControlCenter.DAL.InfiniteScrolling.Helpers.CriteriaConverter.ConvertSortOrder(sortOrder)
            End If

            Dim ro As New EvvaLin.Repositories.RepositoryQueryOptions
            ro.Condition = Me.CreateContextualExpression(searchCriteria)
            ro.PageSize = -1
            ' Only ids are needed for the key list.
            ro.IncludeField("id")
            ro.OrderBy = sortorderby

            Dim contacts = _contactRepo.GetAll(ro)
            ' Distinct keeps each contact id once.
            Return New List(Of Object)(contacts.[Select](Function(c) c.Id).Distinct())

        End Function

        Public Overrides Function GetPageRowsByKeys(ltcFilter As EvvaLinCriteria, keys As List(Of Object)) As Dictionary(Of Object, MireVia.ControlCenter.ViewModels.Dataviews.SystemContactModel)
            Dim repoquery As New EvvaLin.Repositories.RepositoryQueryOptions
            ' The filter criteria are converted directly into the repository condition.
            repoquery.Condition = MireVia.ControlCenter.DAL.InfiniteScrolling.Helpers.CriteriaConverter.ConvertEvvaLinCriteriaToExpression(ltcFilter)
            ' Expanding associatedcomputers loads each contact's AssociatedComputers, which the
            ' view model constructor receives below.
            repoquery.Expands.Add("associatedcomputers", Nothing)
            repoquery.PageSize = -1

            Dim contacts = _contactRepo.GetByIds(keys.Cast(Of String), repoquery)
            ' A Nothing or empty result gives an empty dictionary, so callers never receive
            ' Nothing.
            If contacts Is Nothing OrElse contacts.Count = 0 Then
                Return New Dictionary(Of Object, MireVia.ControlCenter.ViewModels.Dataviews.SystemContactModel)
            Else
                With New Dictionary(Of Object, MireVia.ControlCenter.ViewModels.Dataviews.SystemContactModel)
                    For Each contact In contacts
                        ' Null entries in the result are skipped instead of failing on contact.Id.
                        If contact Is Nothing Then Continue For
                        ' Add throws ArgumentException if two returned contacts share an Id.
                        .Add(contact.Id, New MireVia.ControlCenter.ViewModels.Dataviews.SystemContactModel(contact, contact.AssociatedComputers))
                    Next
                    ' Returns a new dictionary with the same key/value pairs as the one built in
                    ' the loop.
                    Return .ToDictionary(Of Object, MireVia.ControlCenter.ViewModels.Dataviews.SystemContactModel)(Function(k) k.Key, Function(k) k.Value)
                End With
            End If
        End Function

        Public Overrides Function GetNoDataRecord(objectKey As Object) As MireVia.ControlCenter.ViewModels.Dataviews.SystemContactModel
            ' Placeholder contact whose Id is the key's string form and whose FirstName is
            ' generated from the key; a Nothing key throws NullReferenceException.
            Return New MireVia.ControlCenter.ViewModels.Dataviews.SystemContactModel(New EvvaLin.Models.Contact() With {.Id = objectKey.ToString(), .FirstName = GenerateDummyRecordName(objectKey)})
        End Function

        Public Overrides Async Function GetTotalCountAsync() As Task(Of Integer)
            Dim ro As New EvvaLin.Repositories.RepositoryQueryOptions
            ' Only id and client are requested because just the number of contacts is used.
            ro.IncludedFields = New List(Of String)({"id", "client"})
            ro.PageSize = -1

            ' No Condition is set, so the count covers every contact the repository returns for
            ' these options.
            Dim allContacts = Await _contactRepo.GetAllAsync(ro)

            Return allContacts.Count
        End Function

    End Class

End Namespace
