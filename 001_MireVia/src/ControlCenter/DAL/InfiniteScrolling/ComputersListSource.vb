' Supplies an infinite-scrolling list of computers by first fetching only the ordered ids that
' match the current filter and sort, then loading full rows for batches of those ids, and also
' counting the matching records. GetAllKeys and GetTotalCountAsync branch on the inherited
' TargetType and TargetId state. When the target is a computer group, both apply the same rule: a
' TargetId of 0 gives no results, and a user without account-management permission must have that
' group in their access list. Ids that later fail to load are shown through GetNoDataRecord.
Imports EvvaLin.Business
Imports EvvaLin.Interfaces
Imports EvvaLin.Library
Imports EvvaLin.Library.DAL.Framework
Imports EvvaLin.Library.Helpers
Imports EvvaLin.Repositories
Imports EvvaLin.Repositories.REST
Imports EvvaLin.Settings
Imports EvvaLinCommon
Imports MireVia.ControlCenter.DAL.InfiniteScrolling.Helpers
Imports MireVia.ControlCenter.DAL.Services
Imports MireVia.ControlCenter.ViewModels.Dataviews

Namespace ControlCenter.DAL.InfiniteScrolling
    ''' <summary>
    ''' Reads computers through the computer repository and reads group membership records through
    ''' the group repository.
    ''' </summary>
    Public Class ComputersListSource
        Inherits EvvaLinListServerBaseClass(Of ComputerModel)

        Private _computerRepo As ComputerRepository
        Private _groupRepo As GroupComputerRepository

        ''' <summary>
        ''' Column names shown on screen are mapped to repository field names here, so "Name"
        ''' filters and sorts on ComputerName, for example.
        ''' </summary>
        Public Sub New(computerRepo As IRepository(Of EvvaLin.Models.Computer), groupRepo As IRepository(Of EvvaLin.Models.GroupComputer))
            PageSize = 50

            _computerRepo = computerRepo
            _groupRepo = groupRepo

            AliasDictionary.Add("Name", "ComputerName")
            AliasDictionary.Add("SystemType", "IsServer")
            AliasDictionary.Add("AgentStatus", "IsOnline")
            SecretDictionary.Add("Name", "FriendlyName")
            EmptyCacheOnDisplayChangeAction = True
        End Sub
        ''' <summary>
        ''' Both GetPageRows overloads return Nothing, so rows for this source come from GetAllKeys
        ''' followed by GetPageRowsByKeys.
        ''' </summary>
        Public Overrides Function GetPageRows(relevantIndex As Integer, currentKey As String, ltc As EvvaLinCriteria) As Dictionary(Of Integer, ComputerModel)
            Return Nothing
        End Function

        Public Overrides Function GetPageRows(relevantIndex As Integer, ltcFilter As EvvaLinCriteria, ltcSort As EvvaLinCriteria) As Dictionary(Of Object, ComputerModel)
            Return Nothing
        End Function

        Public Overrides Function GetCriteriaInformation(ltc As EvvaLinCriteria) As EvvaLin.Data.Access.ViewModels.ViewModelSummaryInformation
            Return Nothing
        End Function

        ''' <summary>
        ''' Returns Nothing for a null item, so a null item has no key.
        ''' </summary>
        Public Overrides Function GetItemKey(item As ComputerModel) As Object
            If item IsNot Nothing Then Return item.Id
            Return Nothing
        End Function

        Public Overrides Function GetAllKeys(searchCriteria As EvvaLinCriteria, sortOrder As EvvaLinCriteria, Optional CountLimit As Integer = -1) As List(Of Object)
            Dim keys As New List(Of Object)
            Dim opt As OptionOrderBy
            ' With no usable sort (null, no values, or the Empty operator), keys are ordered by
            ' ComputerName ascending.
            If sortOrder Is Nothing OrElse sortOrder.Values Is Nothing OrElse sortOrder.Values.Count = 0 OrElse sortOrder.CriteriaOperator = EvvaLinCriteria.CriteriaOperators.Empty Then
                opt = New OptionOrderBy("ComputerName", OptionOrderBy.OrderType.Ascending)
            Else
                opt = CriteriaConverter.ConvertSortOrder(sortOrder)
            End If
            If TargetType = ManagedType.ComputerGroup Then
                ' A group target with id 0 yields an empty key list rather than every computer.
                If TargetId = 0 Then
                    'TargetId= 0 for all computers
                    Return keys
                Else
                    ' Example: for a user without account-management permission whose access list
                    ' lacks group 7, TargetId 7 returns no keys. This also happens when
                    ' AccessGroups is blank.
                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ControlCenterAccountManagement) = False Then
                        'User must have access to the associated group to pass this point
                        If String.IsNullOrWhiteSpace(g_Permissions.AccessGroups) OrElse g_Permissions.AccessGroupIDList.Contains(TargetId) = False Then
                            Return keys
                        End If
                    End If
                    ' TargetId is set to 0 while the contextual expression is built, and the group
                    ' is filtered explicitly through groups.id instead. The Finally block restores
                    ' the value even if the query throws, so later calls still see the group
                    ' target.
                    Dim grpID = TargetId
                    TargetId = 0
                    Try

                    ' PageSize -1 together with an "id"-only field fetches every matching id in
                    ' the chosen order without loading whole records.
                    Dim ltc As New RepositoryQueryOptions() With {.PageSize = -1, .OrderBy = opt}
                    ltc.IncludeField("id")
                    'We need to change the Target Id condition and the Target Type conditon into an expression
                    Dim cExpression = CreateContextualExpression(searchCriteria)
                    'Since we are querying a sub-entity, we'll have to do this manually
                    Dim groupCriteria As Expression = Expression.Create("groups.id eq {0}", grpID)

                    ' The search condition and the group condition are joined with And. If there
                    ' is no search condition, only the group condition is used.
                    If cExpression IsNot Nothing Then
                        'Set the condition
                        ltc.Condition = New BinaryExpression(cExpression, groupCriteria, Expression.OperationType.And)
                    Else
                        'Set the condition
                        ltc.Condition = groupCriteria
                    End If

                    'Fetch the results
                    Dim infoOnly = _computerRepo.GetAll(ltc)

                    keys.AddRange(infoOnly.Select(Function(c) c.Id))
                    Finally
                    TargetId = grpID
                    End Try
                End If

            Else
                ' For targets other than a group, the contextual expression alone limits the ids.
                Dim ltc As RepositoryQueryOptions = New RepositoryQueryOptions() With {.PageSize = -1, .OrderBy = opt, .Condition = CreateContextualExpression(searchCriteria)}.Include("id")

                'Fetch the results
                For Each c As EvvaLin.Models.Computer In _computerRepo.GetAll(ltc)
                    keys.Add(c.Id)
                Next
            End If

            Return keys
        End Function

        ''' <summary>
        ''' The filter is applied again at load time, so an id that no longer matches is simply left
        ''' out of the result.
        ''' </summary>
        Public Overrides Function GetPageRowsByKeys(ltcFilter As EvvaLinCriteria, keys As List(Of Object)) As Dictionary(Of Object, ComputerModel)
            Dim output = New Dictionary(Of Object, ComputerModel)
            Dim listKeys As New List(Of String)

            Dim ltc As New RepositoryQueryOptions() With {
                .Condition = CriteriaConverter.ConvertEvvaLinCriteriaToExpression(ltcFilter),
                .PageSize = -1
            }

            ' Each key is converted to a string because GetByIds takes string ids.
            For Each key As String In keys
                listKeys.Add(key)
            Next

            Dim c As IEnumerable(Of EvvaLin.Models.Computer) = _computerRepo.GetByIds(listKeys, ltc)

            For Each computer As ComputerModel In c.Select(Function(item) New ComputerModel(item))
                ' If the repository returns the same id more than once, only the first copy is
                ' kept.
                If Not output.ContainsKey(computer.Id) Then output.Add(computer.Id, computer)
            Next

            Return output
        End Function

        Public Overrides Function GetNoDataRecord(objectKey As Object) As ComputerModel
            ' Example: key 42 gives a row whose Id is "42" and whose name reads "42 no longer
            ' available. Please hit refresh".
            Return New ComputerModel(New EvvaLin.Models.Computer) With {.Id = objectKey.ToString(), .ComputerName = $"{objectKey} no longer available. Please hit refresh"}
        End Function

        Protected Overrides Function CreateContextualExpression(ltc As EvvaLinCriteria) As Expression
            Return MyBase.CreateContextualExpression(ltc)
        End Function

        Public Overrides Async Function GetTotalCountAsync() As Task(Of Integer)
            Dim returnedCount As Integer
            ' Only ids are fetched, and the count is the number of records returned.
            Dim ltc As RepositoryQueryOptions = New RepositoryQueryOptions() With {.PageSize = -1}.Include("id")

            Select Case TargetType
                Case ManagedType.All, ManagedType.Computer
                    ltc.Condition = CreateContextualExpression(Nothing)
                    returnedCount = (Await _computerRepo.GetAllAsync(ltc)).Count()
                ' A group count is taken from membership records with the matching groupid. Unlike
                ' GetAllKeys, it does not apply search criteria.
                Case ManagedType.ComputerGroup
                    If TargetId = 0 Then
                        'TargetId= 0 for all computers
                        returnedCount = 0
                    Else
                        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ControlCenterAccountManagement) = False Then
                            'User must have access to the associated group to pass this point
                            If String.IsNullOrWhiteSpace(g_Permissions.AccessGroups) OrElse g_Permissions.AccessGroupIDList.Contains(TargetId) = False Then
                                Return 0
                            End If
                        End If
                        ltc.Condition = Expression.Create($"groupid eq {TargetId}")
                        returnedCount = (Await _groupRepo.GetAllAsync(ltc)).Count()
                    End If
                ' Target types other than All, Computer and ComputerGroup throw an exception
                ' instead of returning a count.
                Case Else
                    Throw New Exceptions.InvalidTargetTypeException(TargetType)
            End Select


            Return returnedCount
        End Function
    End Class
End Namespace
