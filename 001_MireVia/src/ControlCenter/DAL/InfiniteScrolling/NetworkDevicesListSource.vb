' Feeds network devices into an infinite-scrolling grid by querying a device repository and a
' group-membership repository. GetAllKeys returns the ordered device ids for the current
' TargetType and TargetId. GetPageRowsByKeys loads display models for a set of those ids, and
' GetNoDataRecord builds a placeholder row for an id. GetTotalCountAsync counts the target without
' search criteria, and group targets pass a permission gate and are resolved to member device ids
' before devices are fetched.
Imports EvvaLin.Interfaces
Imports EvvaLin.Models
Imports EvvaLin.Repositories
Imports EvvaLin.Repositories.REST
Imports EvvaLinCommon
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports MireVia.ControlCenter.DAL.InfiniteScrolling.Helpers

Namespace ControlCenter.DAL.InfiniteScrolling
    Public Class NetworkDevicesListSource
        Inherits EvvaLinListServerBaseClass(Of NetworkDeviceModel)

        Private _deviceRepo As NetworkDeviceRepository
        Private _groupDeviceRepo As GroupNetworkDeviceRepository

        ''' <summary>
        ''' The parameters are typed as IRepository but stored in concrete repository fields, so the
        ''' instances passed must be NetworkDeviceRepository and GroupNetworkDeviceRepository, or
        ''' the assignment fails at run time.
        ''' </summary>
        Public Sub New(ByVal deviceRepo As IRepository(Of NetworkDevice), ByVal groupDeviceRepo As IRepository(Of GroupNetworkDevice))

            _deviceRepo = deviceRepo
            _groupDeviceRepo = groupDeviceRepo

            ' Registers the aliases DeviceName to Name and DeviceType.DeviceType to
            ' DeviceType.Name in the base class alias dictionary.
            AliasDictionary.Add("DeviceName", "Name")
            AliasDictionary.Add("DeviceType.DeviceType", "DeviceType.Name")

            EmptyCacheOnDisplayChangeAction = True
        End Sub

        Public Overrides Function GetCriteriaInformation(ltc As EvvaLinCriteria) As EvvaLin.Data.Access.ViewModels.ViewModelSummaryInformation
            Throw New NotImplementedException()
        End Function

        Public Overrides Function GetPageRows(relevantIndex As Integer, currentKey As String, ltc As EvvaLinCriteria) As Dictionary(Of Integer, NetworkDeviceModel)
            Throw New NotImplementedException()
        End Function

        Public Overrides Function GetPageRows(relevantIndex As Integer, ltcFilter As EvvaLinCriteria, ltcSort As EvvaLinCriteria) As Dictionary(Of Object, NetworkDeviceModel)
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The device Id is the row key; a Nothing item gives a Nothing key.
        ''' </summary>
        Public Overrides Function GetItemKey(ByVal item As NetworkDeviceModel) As Object
            If item Is Nothing Then Return Nothing
            Return item.Id
        End Function

        Public Overrides Function GetAllKeys(ByVal searchCriteria As EvvaLinCriteria, ByVal sortOrder As EvvaLinCriteria, Optional ByVal CountLimit As Integer = -1) As List(Of Object)
            Dim result As New List(Of Object)
            Dim options As New RepositoryQueryOptions() With {.PageSize = -1}

            Dim orderby As OptionOrderBy
            ' With no usable sort (no criteria, no values, or an operator whose numeric value is
            ' 0), rows are ordered by Name ascending; otherwise ConvertSortOrder reads the first
            ' sort entry.
            If sortOrder Is Nothing OrElse sortOrder.Values Is Nothing OrElse sortOrder.Values.Count = 0 OrElse CInt(sortOrder.CriteriaOperator) = 0 Then
                orderby = New OptionOrderBy("Name", OptionOrderBy.OrderType.Ascending)
            Else
                orderby = CriteriaConverter.ConvertSortOrder(sortOrder)
            End If

            Select Case TargetType
                ' Computer and Location targets query devices directly and request only ids; the
                ' repository order is kept, and a repeated id is kept once, at its first position.
                Case ManagedType.Computer, ManagedType.Location
                    options.Condition = CreateContextualExpression(searchCriteria)
                    options.OrderBy = orderby
                    options.IncludeField("id")
                    For Each pc In _deviceRepo.GetAll(options)
                        If Not result.Contains(pc.Id) Then _
                            result.Add(pc.Id)
                    Next
                Case ManagedType.Group
                    ' Group id 0 returns an empty list before any query is run.
                    If TargetId = 0 Then
                        Return result
                    End If
                    ' Without the EditGroups permission, a user only gets a group whose id is in
                    ' AccessGroupIDList, and a blank AccessGroups string denies every group.
                    If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditGroups) Then
                        If String.IsNullOrWhiteSpace(g_Permissions.AccessGroups) OrElse Not g_Permissions.AccessGroupIDList.Contains(TargetId) Then
                            'if we're not an administrator and we really aren't in this group, don't run the inverse query
                            Return result
                        End If
                    End If
                    ' Membership rows with groupid equal to TargetId give the member device ids;
                    ' with no members, the method returns without querying devices.
                    Dim deviceOptions As New RepositoryQueryOptions() With {.PageSize = -1, .Condition = Expression.Create("groupid eq {0}", TargetId)}
                    Dim deviceList = _groupDeviceRepo.GetAll(deviceOptions.Include("deviceid")).Select(Function(d) d.DeviceId)
                    If deviceList.Count = 0 Then Return result
                    Dim groupId = TargetId
                    ' TargetId is zeroed while the condition is built and restored right after, so
                    ' CreateContextualExpression sees no target id; the group scope comes instead
                    ' from passing the member ids to GetByIds.
                    TargetId = 0
                    options.Condition = CreateContextualExpression(searchCriteria)
                    TargetId = groupId
                    options.IncludeField("id")
                    options.OrderBy = orderby
                    ' Unlike the branch above, ids are added as returned, with no duplicate check.
                    result.AddRange(_deviceRepo.GetByIds(deviceList, options).Select(Function(d) d.Id))
                Case Else
                    Throw New InvalidOperationException("Invalid target type")
            End Select

            Return result
        End Function

        Public Overrides Function GetPageRowsByKeys(ltcFilter As EvvaLinCriteria, keys As List(Of Object)) As Dictionary(Of Object, NetworkDeviceModel)
            Dim result = New Dictionary(Of Object, NetworkDeviceModel)

            ' These included fields apply only to the expanded location, because this object is
            ' passed to Expand alone; the device query itself sets no included fields.
            Dim options = New RepositoryQueryOptions With {
             .IncludedFields = New List(Of String) From {"id", "name", "client"}
            }
            Dim filterOptions = New RepositoryQueryOptions With {
             .Condition = CriteriaConverter.ConvertEvvaLinCriteriaToExpression(ltcFilter)
            }.Expand("location", options)

            ' Keys must already be String values, since Cast(Of String) does not convert other
            ' types and throws on enumeration. A device returned twice is stored once, from its
            ' first occurrence.
            For Each pc In _deviceRepo.GetByIds(keys.Cast(Of String)(), filterOptions).Select(Function(d) New NetworkDeviceModel(d))
                If Not result.ContainsKey(pc.Id) Then
                    result.Add(pc.Id, pc)
                End If
            Next
            Return result
        End Function

        Public Overrides Function GetNoDataRecord(objectKey As Object) As NetworkDeviceModel
            ' The placeholder is built on an empty NetworkDevice and carries the key as its Id and
            ' a refresh message as its Name.
            Return New NetworkDeviceModel(New NetworkDevice) With {.Id = objectKey.ToString(), .Name = $"{objectKey} no longer available. Please hit refresh"}
        End Function

        ''' <summary>
        ''' For TargetId 12, a Location target gives "client.id eq 12" and a Group target gives "id
        ''' eq 12"; other types use the base class expression.
        ''' </summary>
        Protected Overrides Function GetExpressionForManagedType(targetType As ManagedType) As EvvaLin.Repositories.Expression
            Select Case targetType
                Case ManagedType.Location
                    Return Expression.Create($"client.id eq {TargetId}")
                Case ManagedType.Group
                    Return Expression.Create($"id eq {TargetId}")
                Case Else
                    Return MyBase.GetExpressionForManagedType(targetType)
            End Select
        End Function

        Public Overrides Async Function GetTotalCountAsync() As Task(Of Integer)
            ' The condition is built with no search criteria, so the total covers the whole target
            ' scope.
            Dim options = New RepositoryQueryOptions() With {.Condition = CreateContextualExpression(Nothing), .PageSize = -1}
            Select Case TargetType
                Case ManagedType.Computer, ManagedType.Location
                    options.IncludeField("id")
                    Dim c = Await _deviceRepo.GetAllAsync(options)
                    Return c.Count
                Case ManagedType.Group
                    If TargetId = 0 Then
                        Return 0
                    End If
                    If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditGroups) Then
                        If String.IsNullOrWhiteSpace(g_Permissions.AccessGroups) OrElse Not g_Permissions.AccessGroupIDList.Contains(TargetId) Then
                            'if we're not an administrator and we really aren't in this group, don't run the inverse query
                            Return 0
                        End If
                    End If
                    ' After the same zero-id and permission checks as GetAllKeys, the contextual
                    ' condition is replaced and group membership rows are counted instead of
                    ' devices.
                    options.Condition = Expression.Create("groupId eq {0}", TargetId)
                    options.IncludeField("id")
                    Dim c = Await _groupDeviceRepo.GetAllAsync(options)
                    Return c.Count
                Case Else
                    Throw New Exceptions.InvalidTargetTypeException(TargetType)
            End Select
        End Function

    End Class
End Namespace
