' Counts contacts, retired assets and users, and fetches user records, all through repository
' queries. Each count method builds a RepositoryQueryOptions with page size -1 and asks only for
' an id field, then counts the records that come back in memory. GetAllUsersAsync hands paging to
' RetrieveAllModelsAsync in pages of 50. GetAllUsersByIdsAsync starts one request per 50 ids, runs
' them concurrently and merges the results.
Imports EvvaLin.Repositories

Partial Public Class ControlCenterREST
    Implements IControlCenterDAL

#Region "Queries"

#Region "Contacts"
    Public Async Function GetSystemContactsCountAsync() As Task(Of Integer) Implements IControlCenterDAL.GetSystemContactsCountAsync
        ' A system contact is one whose location id and client id are both 0; the two conditions
        ' are joined with And, so a contact must match both.
        Dim getContactsOptions = New RepositoryQueryOptions With {.Condition = New BinaryExpression(Expression.Create("location.id eq 0"), Expression.Create("client.id eq 0"), Expression.OperationType.And), .PageSize = -1}
        ' Only the id field is requested because the method uses nothing but the number of
        ' returned records.
        getContactsOptions.IncludeField("id")

        Dim getContacts = Await SystemContactRepo.GetAllAsync(getContactsOptions)

        Return getContacts.Count()
    End Function

    Public Async Function GetContactsForGroupCountAsync(groupId As Integer) As Task(Of Integer) Implements IControlCenterDAL.GetContactsForGroupCountAsync
        Try

            Dim getGroupContactsOptions = New RepositoryQueryOptions With {
                .Condition = Expression.Create($"GroupId eq {groupId}"),
                .PageSize = -1
            }

            getGroupContactsOptions.IncludeField("id")

            Dim groupContacts = Await GroupContactRepository.GetAllAsync(getGroupContactsOptions)

            Return groupContacts.Count()

        Catch ex As Exception
            ' Any failure is logged and then rethrown, so callers can tell an error from an
            ' empty group. The other count methods let exceptions propagate.
            g_Logger.LogEvent($"Unable to perform GetContactsForGroupCountAsync with REST-API call. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
            Throw
        End Try
    End Function
#End Region

#Region "Retired Assets"

    Public Async Function GetAllRetiredAssetsCountAsync() As Task(Of Integer) Implements IControlCenterDAL.GetAllRetiredAssetsCountAsync
        Dim listOptions As RepositoryQueryOptions = New RepositoryQueryOptions With {
            .PageSize = -1
        }
        listOptions.IncludeField("id")
        ' The count is taken over the fetched records, so every matching asset is retrieved before
        ' it is counted.
        Return (Await RetiredAssetsRepo.GetAllAsync(listOptions)).Count()
    End Function

    Public Async Function GetRetiredAssetsForClientCountAsync(clientId As Integer) As Task(Of Integer) Implements IControlCenterDAL.GetRetiredAssetsForClientCountAsync
        Dim listOptions As RepositoryQueryOptions = New RepositoryQueryOptions With {
            .Condition = Expression.Create($"client.id eq {clientId}"),
            .PageSize = -1
        }
        listOptions.IncludeField("id")
        Return (Await RetiredAssetsRepo.GetAllAsync(listOptions)).Count()
    End Function

    Public Async Function GetRetiredAssetsForLocationCountAsync(locationId As Integer) As Task(Of Integer) Implements IControlCenterDAL.GetRetiredAssetsForLocationCountAsync
        Dim listOptions As RepositoryQueryOptions = New RepositoryQueryOptions With {
            .Condition = Expression.Create($"location.id eq {locationId}"),
            .PageSize = -1
        }
        listOptions.IncludeField("id")
        Return (Await RetiredAssetsRepo.GetAllAsync(listOptions)).Count()
    End Function

#End Region

#Region "Users"
    Public Async Function GetAllUsersAsync() As Task(Of IEnumerable(Of EvvaLin.Models.User)) Implements IControlCenterDAL.GetAllUsersAsync
        Return Await RetrieveAllModelsAsync(Of EvvaLin.Models.User)(UserRepo, Function(x) x.Id, 50, Nothing, Nothing)
    End Function

    Public Async Function GetAllUsersCountAsync() As Task(Of Integer) Implements IControlCenterDAL.GetAllUsersCountAsync
        ' Unlike the other count methods, this one names the field "userid" through IncludedFields
        ' rather than calling IncludeField("id").
        Dim itemList As IEnumerable(Of EvvaLin.Models.User) = Await UserRepo.GetAllAsync(New RepositoryQueryOptions With {
            .PageSize = -1,
            .IncludedFields = New List(Of String) From {
                "userid"
            }
        })
        Dim count = 0
        ' A Nothing result from the repository is reported as 0 instead of raising an error.
        If Not itemList Is Nothing Then count = itemList.Count()
        Return count
    End Function

    Public Async Function GetAllUsersByIdsAsync(ids As IEnumerable(Of String)) As Task(Of IEnumerable(Of EvvaLin.Models.User)) Implements IControlCenterDAL.GetAllUsersByIdsAsync
        Dim taskList = New List(Of Task(Of IEnumerable(Of EvvaLin.Models.User)))()
        ' The page count rounds up: 120 ids give 120 / 50 = 2.4, so 3 pages. With no ids the
        ' result is 0, the loop never runs and an empty sequence is returned.
        Dim taskPages = Convert.ToInt32(Math.Ceiling(ids.Count() / 50))
        For page As Integer = 1 To taskPages
            ' Each request passes the full id list with a different page number. All tasks start
            ' before any is awaited, so the pages are fetched concurrently.
            taskList.Add(UserRepo.GetByIdsAsync(ids, New RepositoryQueryOptions With {.PageSize = 50, .Page = page}))
        Next
        Dim resultList = Await Task.WhenAll(taskList)
        ' The pages are flattened into one sequence and sorted by Id, so the output order does not
        ' follow the order of the ids passed in.
        Return resultList.SelectMany(Function(x) x).OrderBy(Function(order) order.Id)
    End Function
#End Region

#End Region

End Class
