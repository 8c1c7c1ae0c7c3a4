' Supplies contact rows to an infinite-scrolling list. GetAllKeys works out the ordered contact
' ids the current user may see for the base class's TargetType and TargetId, which select a
' client, location or group branch. GetPageRowsByKeys then loads full ContactModel objects for a
' page of those ids and attaches each contact's computers. It reads the computer ids with SQL over
' a connection built from objConfig and fetches names through the computer repository.
' GetTotalCountAsync repeats the permission checks of GetAllKeys to give a count without loading
' keys.
Imports System.Data
Imports EvvaLin.Data.Access
Imports EvvaLin.Models
Imports EvvaLin.Repositories
Imports EvvaLin.Repositories.REST
Imports MireVia.ControlCenter.DAL.InfiniteScrolling.Helpers
Imports MireVia.ControlCenter.DAL.InfiniteScrolling.Helpers.Exceptions
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports Expression = EvvaLin.Repositories.Expression
Imports EvvaLin.Interfaces
Imports EvvaLinCommon

Namespace ControlCenter.DAL.InfiniteScrolling
    Public Class ContactsListSource
        Inherits EvvaLinListServerBaseClass(Of ContactModel)

#Region "Constructors"

        Dim _contactRepo As ContactRepository
        Dim _computerRepo As ComputerRepository
        Dim _groupContactRepo As GroupContactRepository
        ''' <summary>
        ''' The injected interfaces are DirectCast to their concrete repository types, so passing
        ''' any other implementation of IRepository raises InvalidCastException here, at
        ''' construction.
        ''' </summary>
        Public Sub New(contactRepo As IRepository(Of Contact), computerRepo As IRepository(Of Computer), groupContactRepo As IRepository(Of GroupContact))
            _contactRepo = DirectCast(contactRepo, ContactRepository)
            _computerRepo = DirectCast(computerRepo, ComputerRepository)
            _groupContactRepo = DirectCast(groupContactRepo, GroupContactRepository)
            EmptyCacheOnDisplayChangeAction = True

        End Sub
        ''' <summary>
        ''' Created when the field is initialised; GetPageRowsByKeys uses it to open one connection
        ''' per contact.
        ''' </summary>
        Private _evvaLinConnectionFactory As IEvvaLinConnectionFactory = New EvvaLinConnection.EvvaLinConnectionFactory

        Private ReadOnly Property EvvaLinConnectionFactory As IEvvaLinConnectionFactory
            Get
                Return _evvaLinConnectionFactory
            End Get
        End Property
#End Region

#Region "Overrides"

        Public Overrides Function GetCriteriaInformation(ltc As EvvaLinCriteria) As EvvaLin.Data.Access.ViewModels.ViewModelSummaryInformation
            Throw New NotImplementedException
        End Function

        ''' <summary>
        ''' Gets a list of records - based on the criteria and the paging information
        ''' </summary>
        Public Overrides Function GetPageRows(relevantIndex As Integer, currentKey As String, ltc As EvvaLinCriteria) As Dictionary(Of Integer, ContactModel)
            Throw New NotImplementedException
        End Function

        Public Overrides Function GetPageRows(relevantIndex As Integer, ltcFilter As EvvaLinCriteria, ltcSort As EvvaLinCriteria) As Dictionary(Of Object, ContactModel)
            Throw New NotImplementedException
        End Function

        Public Overrides Function GetItemKey(item As ContactModel) As Object
            Return If(item IsNot Nothing, item.Id, Nothing)
        End Function

        ''' <summary>
        ''' Builds one repository query from the search criteria, the sort and a permission
        ''' expression, then returns only ids. Unknown target types throw rather than returning an
        ''' empty list.
        ''' </summary>
        Public Overrides Function GetAllKeys(searchCriteria As EvvaLinCriteria, sortOrder As EvvaLinCriteria, Optional CountLimit As Integer = -1) As List(Of Object)
            Dim retVal As New List(Of Object)

            Dim col As OptionOrderBy

            ' With no usable sort (Nothing, no values, or an Empty operator) keys come back
            ' ordered by LastName, so the list order stays stable.
            If sortOrder Is Nothing OrElse sortOrder.Values Is Nothing OrElse sortOrder.Values.Count = 0 OrElse sortOrder.CriteriaOperator = EvvaLinCriteria.CriteriaOperators.Empty Then
                col = New OptionOrderBy("LastName")
            Else
                col = CriteriaConverter.ConvertSortOrder(sortOrder)
            End If

            Dim repositoryQuery As New RepositoryQueryOptions() With {.Condition = CreateContextualExpression(searchCriteria), .PageSize = -1}

            Select Case TargetType
                Case ManagedType.Location, ManagedType.Client
                    ' A client target is refused when the user lacks LocationsContacts system
                    ' access and the client is not in their ClientIDList. For example,
                    ' ClientIDList {3, 7} with TargetId 5 returns an empty list, while TargetId 0
                    ' skips this check.
                    If TargetType = ManagedType.Client AndAlso Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.LocationsContacts) _
                            AndAlso Not g_Permissions.ClientIDList.Contains(TargetId) AndAlso TargetId <> 0 Then
                        Return retVal
                    End If

                    Dim contextExpression As Expression
                    ' Users without system access are limited to their own clients, and for a
                    ' location target also to their own locations. For example, clients {3, 7} and
                    ' locations {12} give "client.id in (3,7) and location.id in (12)". Full
                    ' access only requires a non-zero client.
                    If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.LocationsContacts) Then
                        Dim ClientIDs As String = String.Join(",", g_Permissions.ClientIDList.ToArray())
                        Dim LocationIDs As String = String.Join(",", g_Permissions.LocationIDList.ToArray())
                        Dim qs As String = $"client.id in ({ClientIDs})"
                        If TargetType = ManagedType.Location Then qs += $" and location.id in ({LocationIDs})"
                        contextExpression = Expression.Create(qs)
                    Else
                        contextExpression = Expression.Create($"client.id != 0")
                    End If

                    repositoryQuery.IncludeField("id")
                    repositoryQuery.OrderBy = col

                    ' The permission expression is ANDed onto any search condition so a search can
                    ' narrow the result but never widen it past what the user may see.
                    If repositoryQuery.Condition Is Nothing Then
                        repositoryQuery.Condition = contextExpression
                    Else
                        repositoryQuery.Condition = New BinaryExpression(repositoryQuery.Condition, contextExpression, Expression.OperationType.And)
                    End If

                    Dim tempList = _contactRepo.GetAll(repositoryQuery)
                    ' Distinct ensures each contact id appears once in the key list even if the
                    ' repository returns a contact more than once.
                    Return New List(Of Object)(tempList.Select(Function(c) c.Id).Distinct)
                Case ManagedType.Group
                    ' Group zero means no group is selected, and users without
                    ' GroupCenterEditGroups access see only groups listed in AccessGroupIDList.
                    If TargetId = 0 Then Return retVal
                    If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.GroupCenterEditGroups) Then
                        If String.IsNullOrWhiteSpace(g_Permissions.AccessGroups) OrElse Not g_Permissions.AccessGroupIDList.Contains(TargetId) Then Return retVal
                    End If
                    ' This replaces the contextual condition set above: the first lookup is only
                    ' the group's membership rows.
                    repositoryQuery.Condition = Expression.Create($"GroupId eq {TargetId}")

                    'Get all the contacts in the group (Application Sub Group) - basically if they are in this group give the total (or names for that matter).
                    'This cannot be the total for the entire organisation because if the group is the only area giving a userAccess to a contact then we should not show the full list of contacts. 
                    Dim groupContacts = _groupContactRepo.GetAll(repositoryQuery)
                    ' An empty group returns before any contact query is made.
                    If groupContacts.Count = 0 Then Return retVal
                    Dim currentgroupId = TargetId
                    ' TargetId is cleared while the contextual expression below is built and
                    ' restored straight after, so that expression is made without the group id.
                    ' Group membership is enforced instead by passing only the group's contact ids
                    ' to GetByIds.
                    TargetId = Nothing

                    'Grab the details of the contacts who both access this contact group, and are allowed to see.
                    Dim repositoryQuery2 = New RepositoryQueryOptions() With {.OrderBy = col, .PageSize = -1}.Include("id")
                    repositoryQuery2.Condition = CreateContextualExpression(searchCriteria)
                    TargetId = currentgroupId
                    'Will pare down the list of contacts that are linked to the current group to those who can be seen (access is set)
                    retVal.AddRange(_contactRepo.GetByIds((From item In groupContacts Select item.ContactId), repositoryQuery2).Select(Function(d) d.Id))
                Case Else
                    Throw New InvalidOperationException("Invalid target type")
            End Select

            Return retVal
        End Function

        ''' <summary>
        ''' Gets the page data for all the keys provided in the list
        ''' </summary>
        Public Overrides Function GetPageRowsByKeys(ltcFilter As EvvaLinCriteria, keys As List(Of Object)) As Dictionary(Of Object, ContactModel)
            ' Keys arrive as objects and are turned into strings for GetByIds; the filter is
            ' converted directly, with no permission expression added here.
            Dim repositoryQuery As New RepositoryQueryOptions() With {.Condition = CriteriaConverter.ConvertEvvaLinCriteriaToExpression(ltcFilter), .PageSize = -1}

            Dim contactResults = _contactRepo.GetByIds((From o In keys Select CStr(o)), repositoryQuery)

            If contactResults Is Nothing OrElse contactResults.Count = 0 Then Return New Dictionary(Of Object, ContactModel)()

            Dim rv As New Dictionary(Of Object, ContactModel)

            ' Without a configuration no connection can be made, so the models are built from the
            ' contact alone, without computers.
            If objConfig Is Nothing Then
                For Each item As Contact In contactResults
                    rv.Add(item.Id, New ContactModel(item))
                Next

                Return rv
            End If

            For Each contact In contactResults
                ' Each contact is fetched in its own Try. A failure is logged and that contact is
                ' returned without its computers.
                Try
                    ' Each contact gets its own connection, released by Using even when a query
                    ' inside fails.
                    Using conn = EvvaLinConnectionFactory.CreateConnection(objConfig)
                        Dim compIDs As New List(Of Integer)
                        ' A non-numeric contact Id makes Integer.Parse throw; the Catch logs it
                        ' and returns that contact without its computers.
                        Dim contactId As Integer = Integer.Parse(contact.Id)

                        ' First source of computers: rows in ContactComputers linking this contact
                        ' to computers.
                        Dim strSQL As String = $"SELECT DISTINCT `ComputerId` FROM `ContactComputers` WHERE `ContactId` = {contactId}"
                        Using tempDS As DataSet = conn.ExecuteQuery(strSQL)
                            If Not IsDataSetEmpty(tempDS) Then
                                For Each ComputerRow As DataRow In tempDS.Tables(0).Rows
                                    Dim intTemp As Integer = Convert.ToInt32(ComputerRow.Item(0))
                                    ' The Contains check keeps compIDs free of duplicates, so each
                                    ' computer is fetched once.
                                    If Not compIDs.Contains(intTemp) Then compIDs.Add(intTemp)
                                Next
                            End If
                        End Using

                        'Grab their associated computers for the count
                        If compIDs.Count > 0 Then
                            ' Second source: computers whose own ContactId is this contact. Ids
                            ' already found are excluded; for example, links to 5 and 9 give "NOT
                            ' IN (5,9)".
                            strSQL = $"SELECT DISTINCT `ComputerId` FROM `Computers` WHERE `ContactId` = {contactId} AND `ComputerId` NOT IN ({String.Join(",", compIDs.Select(Function(conversion) conversion.ToString()).ToArray())})"
                        Else
                            strSQL = $"SELECT DISTINCT `ComputerId` FROM `Computers` WHERE `ContactId` = {contactId}"
                        End If

                        Using tempDS As DataSet = conn.ExecuteQuery(strSQL)
                            If Not IsDataSetEmpty(tempDS) Then
                                For Each ComputerRow As DataRow In tempDS.Tables(0).Rows
                                    Dim intTemp As Integer = Convert.ToInt32(ComputerRow.Item(0))
                                    If Not compIDs.Contains(intTemp) Then compIDs.Add(intTemp)
                                Next
                            End If
                        End Using

                        ' A contact with no computers from either source is added without
                        ' computers, and the batching below is skipped.
                        If compIDs.Count = 0 Then
                            rv.Add(contact.Id, New ContactModel(contact))
                            Continue For
                        End If

                        ' Computer details are requested in batches of at most 100 ids, with only
                        ' Id and ComputerName. For example, 250 ids are fetched as 100, 100 and
                        ' 50, removing each batch from compIDs until it is empty.
                        Dim pageSize As Integer = 100
                        Dim cQuery As New RepositoryQueryOptions() With {.IncludedFields = New List(Of String) From {"Id", "ComputerName"}, .PageSize = -1}
                        Dim listComputers As New List(Of Computer)
                        Dim tempCount As Integer = 0

                        Do While compIDs.Any
                            If compIDs.Count > pageSize Then
                                tempCount = pageSize
                            Else
                                tempCount = compIDs.Count
                            End If

                            listComputers.AddRange(_computerRepo.GetByIds((From id In compIDs.GetRange(0, tempCount) Select idText = id.ToString()), cQuery))
                            compIDs.RemoveRange(0, tempCount)
                        Loop

                        rv.Add(contact.Id, New ContactModel(contact, listComputers))
                    End Using
                Catch ex As Exception
                    ' Any failure for this contact is logged and the contact is still returned,
                    ' just without computers. The ContainsKey guard stops a second Add if the
                    ' contact was already stored before the failure.
                    g_Logger.LogEvent($"Error getting contact associated computers for contact id: {contact.Id}. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
                    If Not rv.ContainsKey(contact.Id) Then rv.Add(contact.Id, New ContactModel(contact))
                End Try
            Next

            Return rv
        End Function

        Public Overrides Function GetNoDataRecord(objectKey As Object) As ContactModel
            ' Placeholder row for a key whose data is not loaded: it carries the key as Id and a
            ' generated FirstName.
            Return New ContactModel(New Contact() With {.Id = objectKey.ToString, .FirstName = GenerateDummyRecordName(objectKey)})
        End Function

        ''' <summary>
        ''' Counts rows with the same branch structure as GetAllKeys but no search criteria. The
        ''' location branch here filters by client only, and the client branch has no target-client
        ''' check.
        ''' </summary>
        Public Overrides Async Function GetTotalCountAsync() As Task(Of Integer)
            Dim repositoryQuery As New RepositoryQueryOptions() With {.Condition = CreateContextualExpression(Nothing), .PageSize = -1}
            Select Case TargetType
                Case ManagedType.Location, ManagedType.Client
                    Dim contextExpression As Expression
                    If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.LocationsContacts) Then
                        Dim ClientIDs As String = String.Join(",", g_Permissions.ClientIDList.ToArray())
                        contextExpression = Expression.Create($"client.id in ({ClientIDs})")
                    Else
                        contextExpression = Expression.Create($"client.id != 0")
                    End If
                    repositoryQuery.IncludeField("id")

                    If repositoryQuery.Condition Is Nothing Then
                        repositoryQuery.Condition = contextExpression
                    Else
                        repositoryQuery.Condition = New BinaryExpression(repositoryQuery.Condition, contextExpression, Expression.OperationType.And)
                    End If
                    Dim tempList = Await _contactRepo.GetAllAsync(repositoryQuery)
                    ' Only ids are requested, since the count is all that is used.
                    Return tempList.Count
                Case ManagedType.Group
                    If TargetId = 0 Then Return 0
                    If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.GroupCenterEditGroups) Then
                        If String.IsNullOrWhiteSpace(g_Permissions.AccessGroups) OrElse Not g_Permissions.AccessGroupIDList.Contains(TargetId) Then Return 0
                    End If

                    ' The group count is the number of GroupContact rows for the group. It is
                    ' taken before the contact-level filtering that GetAllKeys applies, so it can
                    ' differ from the number of keys returned there.
                    repositoryQuery.Condition = Expression.Create("groupId eq {0}", TargetId)
                    repositoryQuery.IncludeField("id")

                    'Get all the contacts in the group (Application Sub Group) - basically if they are in this group give the total (or names for that matter).
                    'This cannot be the total for the entire organisation because if the group is the only area giving a userAccess to a contact then we should not show the full list of contacts. 
                    Dim groupContacts = Await _groupContactRepo.GetAllAsync(repositoryQuery)
                    Return groupContacts.Count
                Case Else
                    ' Unlike GetAllKeys, which throws InvalidOperationException, an unknown target
                    ' type here raises InvalidTargetTypeException carrying the type.
                    Throw New InvalidTargetTypeException(TargetType)
            End Select
        End Function


#End Region

    End Class
End Namespace
