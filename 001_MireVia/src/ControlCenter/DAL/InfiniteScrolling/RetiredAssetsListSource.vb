' Serves retired-asset rows to an infinite-scrolling list by querying a REST repository of retired
' assets and wrapping each result in a RetiredAssetsModel. GetAllKeys produces the sorted list of
' asset ids that match the search criteria, and GetPageRowsByKeys turns a batch of those ids into
' view models keyed by the same id, so GetItemKey must return that id too. Both queries, and the
' total count, take their condition from the base class's CreateContextualExpression and use
' PageSize -1.
Imports EvvaLin.Data.Access
Imports EvvaLin.Models
Imports MireVia.ControlCenter.DAL.InfiniteScrolling.Helpers
Imports EvvaLin.Repositories

Namespace ControlCenter.DAL.InfiniteScrolling
    Public Class RetiredAssetsListSource
        Inherits EvvaLinListServerBaseClass(Of MireVia.ControlCenter.ViewModels.Dataviews.RetiredAssetsModel)

        ''' <summary>
        ''' Holds the concrete REST repository; the constructor casts to it, so passing any other
        ''' IRepository implementation fails with InvalidCastException.
        ''' </summary>
        Private _repo As EvvaLin.Repositories.REST.RetiredAssetRepository

        Public Sub New(repo As EvvaLin.Repositories.IRepository(Of EvvaLin.Models.RetiredAsset))
            MyBase.New
            _repo = DirectCast(repo, EvvaLin.Repositories.REST.RetiredAssetRepository)
            ' Registers "Name" as an alias of "ComputerName", the field that is also the default
            ' sort.
            Me.AliasDictionary.Add("Name", "ComputerName")
            Me.EmptyCacheOnDisplayChangeAction = True
        End Sub

        Public Overrides Function GetCriteriaInformation(ltc As EvvaLinCriteria) As EvvaLin.Data.Access.ViewModels.ViewModelSummaryInformation
            Throw New NotImplementedException
        End Function

        Public Overrides Function GetPageRows(relevantIndex As Integer, currentKey As String, ltc As EvvaLinCriteria) As Dictionary(Of Integer, MireVia.ControlCenter.ViewModels.Dataviews.RetiredAssetsModel)
            Throw New NotImplementedException
        End Function

        Public Overrides Function GetPageRows(relevantIndex As Integer, ltcFilter As EvvaLinCriteria, ltcSort As EvvaLinCriteria) As Dictionary(Of Object, MireVia.ControlCenter.ViewModels.Dataviews.RetiredAssetsModel)
            Throw New NotImplementedException
        End Function

        Public Overrides Function GetItemKey(item As MireVia.ControlCenter.ViewModels.Dataviews.RetiredAssetsModel) As Object
            ' A Nothing item yields a Nothing key; otherwise the boxed Id, matching the dictionary
            ' keys built in GetPageRowsByKeys.
            Return If(item Is Nothing, Nothing, DirectCast(item.Id, Object))
        End Function

        Public Overrides Function GetAllKeys(searchCriteria As EvvaLinCriteria, sortOrder As EvvaLinCriteria, Optional CountLimit As Integer = -1) As List(Of Object)
            Dim sortorderby As OptionOrderBy

            ' Any of a null sort, null values, zero values or the Empty operator counts as "no
            ' sort" and falls back to ascending ComputerName.
            If sortOrder Is Nothing OrElse sortOrder.Values Is Nothing OrElse sortOrder.Values.Count = 0 OrElse (sortOrder.CriteriaOperator = EvvaLinCriteria.CriteriaOperators.Empty) Then
                sortorderby = New OptionOrderBy("ComputerName", OptionOrderBy.OrderType.Ascending)
            Else
                sortorderby = CriteriaConverter.ConvertSortOrder(sortOrder)
            End If

            Dim ro As New RepositoryQueryOptions() With {.Condition = Me.CreateContextualExpression(searchCriteria), .PageSize = -1, .OrderBy = sortorderby}
            ' Only the id field is requested because only keys are returned; Include's result is
            ' assigned back and used from here on.
            ro = ro.Include("id")

            Dim computers = _repo.GetAll(ro)
            ' Distinct keeps each id once, so ids A, B, A give two keys.
            Return New List(Of Object)(computers.[Select](Function(c) c.Id).Distinct)
        End Function

        Public Overrides Function GetPageRowsByKeys(ltcFilter As EvvaLinCriteria, keys As List(Of Object)) As Dictionary(Of Object, MireVia.ControlCenter.ViewModels.Dataviews.RetiredAssetsModel)
            Dim ro As New RepositoryQueryOptions() With {.Condition = Me.CreateContextualExpression(ltcFilter), .PageSize = -1}

            ' Keys are cast to String, so a key of another type throws InvalidCastException when
            ' the sequence is enumerated.
            Dim computers = _repo.GetByIds(keys.Cast(Of String), ro)

            ' Each asset becomes a view model under its Id; two results with the same Id make
            ' ToDictionary throw ArgumentException.
            Return computers.ToDictionary(Of Object, MireVia.ControlCenter.ViewModels.Dataviews.RetiredAssetsModel)(Function(c) c.Id, Function(c) New MireVia.ControlCenter.ViewModels.Dataviews.RetiredAssetsModel(c))
        End Function

        Public Overrides Function GetNoDataRecord(objectKey As Object) As MireVia.ControlCenter.ViewModels.Dataviews.RetiredAssetsModel
            ' Placeholder row whose Id is the key's string form and whose name is generated from
            ' the key; a Nothing key throws NullReferenceException.
            Return New MireVia.ControlCenter.ViewModels.Dataviews.RetiredAssetsModel() With {.Id = objectKey.ToString(), .ComputerName = GenerateDummyRecordName(objectKey)}
        End Function

        Public Overrides Async Function GetTotalCountAsync() As Task(Of Integer)
            ' Passing Nothing gives a condition built from no search criteria, and only ids are
            ' fetched.
            Dim ro As New RepositoryQueryOptions() With {.Condition = Me.CreateContextualExpression(Nothing), .PageSize = -1}
            ro = ro.Include("id")

            Dim allAssets = Await _repo.GetAllAsync(ro)

            Return allAssets.Count
        End Function


    End Class
End Namespace
