' Implements the "Send to Group" command. It first decides, from the parameter's runtime type,
' whether the user may run it and whether it can run, and then asks for target groups. Depending
' on the parameter, it adds computers, network devices, contacts or monitors to those groups,
' creates a child group for a client or location, or moves one group under another. MayExecute
' checks permissions and CanExecute checks ids for broadly the same parameter shapes, and Execute
' dispatches on those shapes in its own If chain. Computers, devices and contacts go through the
' REST DAL, with each success published on the messaging service. Client and location groups are
' written with SQL through _db and objCache and then announced, group moves use the group
' repository, and monitors are batch-inserted into groupagents.
#Region " Imports "

Imports System.Text
Imports EvvaLin.Models
Imports EvvaLin.Repositories
Imports IxbeDor.Classes
Imports IxbeDor.Controls.SearchableTree.Interfaces
Imports IxbeDor.Services.WindowService.Enums
Imports EvvaLin.Interfaces
Imports EvvaLinCommon

Imports MireVia.ComputerScreen.Interfaces.Models
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.MessagingService.Interfaces

#End Region

Namespace Commands.SendTo

    Public Class SendToGroup
        Inherits CommandBase

        ''' <summary>
        ''' Composite format for the body of one VALUES tuple in SendRemoteMonitorsToGroups, with
        ''' the group id first and the monitor id second. Group 5 and monitor 9 give "5,9", which
        ''' that method wraps as "(5,9)".
        ''' </summary>
        Private Shared ReadOnly GROUPAGENTS_INSERT_SELECT_FORMATTED As String = "{0},{1}"
        ''' <summary>
        ''' Statement prefix repeated once per target group. INSERT IGNORE lets MySQL skip rows
        ''' rejected by key constraints instead of aborting the whole statement.
        ''' </summary>
        Private Shared ReadOnly GROUPAGENTS_INSERT As String = "INSERT IGNORE INTO groupagents (GroupID, AgentID) VALUES "

        ''' <summary>
        ''' Every dependency is injected, and only the messaging service is optional. The computer,
        ''' device and contact methods later require _restDal to be a ControlCenterREST and throw
        ''' otherwise.
        ''' </summary>
        Public Sub New(ByVal db As IDb, ByVal windowOpener As ControlCenter.IOpenWindow, ByVal restDal As IControlCenterDAL, ByVal groupRepo As IGroupRepository, Optional ByVal messagingService As IMessagingService = Nothing)
            ' Lookup table handed to CommandHelpers.IsParameterAnAcceptableModel in CanExecute's
            ' fallback. Computer, NetworkDevice and Contact are marked True, and Client and
            ' Location are marked False. How each flag is read is decided inside that helper.
            _acceptableModels = New Dictionary(Of CommandHelpers.ModelType, Boolean) From {
                {CommandHelpers.ModelType.Computer, True},
                {CommandHelpers.ModelType.NetworkDevice, True},
                {CommandHelpers.ModelType.Contact, True},
                {CommandHelpers.ModelType.Client, False},
                {CommandHelpers.ModelType.Location, False}
                }

            _db = db
            _windowOpener = windowOpener
            _restDal = restDal
            _groupRepo = groupRepo

            ' A caller that passes no service gets the process-wide MessagingService.Instance.
            ' Every Publish in this class goes through this field via the MessageService property.
            _messagingService = If(messagingService, MireVia.MessagingService.MessagingService.Instance)
        End Sub

        Public Overrides ReadOnly Property CommandName() As String
            Get
                ' This name also appears in the log messages written by the two Publish methods at
                ' the end of the class.
                Return "Send to Group"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.SendToGroup
            End Get
        End Property

        Private ReadOnly Property MessageService As IMessagingService
            Get
                Return _messagingService
            End Get
        End Property

        ''' <summary>
        ''' Permission gate, kept separate from CanExecute's id checks. The order of the ElseIf
        ''' tests matters: IEnumerable(Of T) is covariant for reference-type items. A typed model
        ''' list placed after the IEnumerable(Of Object) test would be caught there and checked
        ''' against ManageGroups instead of its own permission.
        ''' </summary>
        Public Overloads Overrides Function MayExecute(ByVal parameter As Object) As Boolean
            If TypeOf parameter Is TargetedObject Then
                Dim targetedObject = DirectCast(parameter, TargetedObject)
                Select Case targetedObject.TargetType
                    Case ManagedType.Client, ManagedType.Location
                        ' Client and Location targets pass only when the user holds all three
                        ' permissions. For these targets, Execute creates a new group and fills it
                        ' with that client's or location's computers.
                        Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageComputers) AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageGroups) AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AccessAllFolders)
                    Case ManagedType.Computer
                        Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageComputers)
                    Case ManagedType.NetworkDevice
                        Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageNetworkDevices)
                    Case ManagedType.Contact
                        Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageContacts)
                    Case Else
                        Return False
                End Select
            ElseIf TypeOf parameter Is IEnumerable(Of ComputerModel) OrElse
                TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) OrElse
                TypeOf parameter Is EvvaLin.Models.Computer Then

                Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageComputers)
            ElseIf TypeOf parameter Is IEnumerable(Of NetworkDeviceModel) OrElse
                TypeOf parameter Is IEnumerable(Of EvvaLin.Models.NetworkDevice) OrElse
                TypeOf parameter Is EvvaLin.Models.NetworkDevice Then

                Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageNetworkDevices)
            ElseIf TypeOf parameter Is IEnumerable(Of ContactModel) OrElse
                TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Contact) OrElse
                TypeOf parameter Is EvvaLin.Models.Contact Then

                Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageContacts)
            ElseIf TypeOf parameter Is EvvaLin.Models.Group OrElse
                TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Group) Then

                Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageGroups)
            ElseIf TypeOf parameter Is IEnumerable(Of Object) Then
                Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageGroups)
            End If

            ' Any parameter matching none of the tests above is refused, including Nothing, since
            ' TypeOf on Nothing is False for every type.
            Return False
        End Function

        ''' <summary>
        ''' Returns True for every parameter, so permission decisions rest on MayExecute alone.
        ''' </summary>
        Public Overrides ReadOnly Property MayExecuteChanges As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Validates ids so that Execute receives usable values. A list passes only if every item
        ''' has an id of at least 1. An empty list passes because its loop never runs; Execute then
        ''' still shows the group picker but sends nothing.
        ''' </summary>
        Public Overloads Overrides Function CanExecute(ByVal parameter As Object) As Boolean

            If TypeOf parameter Is TargetedObject Then
                Dim targetedObject = DirectCast(parameter, TargetedObject)
                Select Case targetedObject.TargetType
                    Case ManagedType.Client, ManagedType.Location, ManagedType.Computer, ManagedType.NetworkDevice, ManagedType.Contact
                        ' TargetId must be a boxed Integer above zero. A boxed Long 5 fails
                        ' because TypeOf tests the exact boxed type. This check is what keeps the
                        ' DirectCast to Integer in Execute from throwing.
                        Return TypeOf targetedObject.TargetId Is Integer AndAlso DirectCast(targetedObject.TargetId, Integer) > 0
                    Case Else
                        Return False
                End Select
            ElseIf TypeOf parameter Is IEnumerable(Of ComputerModel) Then
                Dim computerModels = DirectCast(parameter, IEnumerable(Of ComputerModel))

                For Each computerModel In computerModels
                    ' Example: AgentIds 4 and 0 return False at the second item. AgentId is the
                    ' value Execute later passes as the computer id.
                    If computerModel.AgentId < 1 Then
                        Return False
                    End If
                Next

                Return True
            ElseIf TypeOf parameter Is IEnumerable(Of NetworkDeviceModel) Then
                Dim deviceModels = DirectCast(parameter, IEnumerable(Of NetworkDeviceModel))

                For Each deviceModel In deviceModels
                    If deviceModel.DeviceId < 1 Then
                        Return False
                    End If
                Next

                Return True
            ElseIf TypeOf parameter Is IEnumerable(Of ContactModel) Then
                Dim contactModels = DirectCast(parameter, IEnumerable(Of ContactModel))

                For Each contactModel In contactModels
                    If contactModel.ContactId < 1 Then
                        Return False
                    End If
                Next

                Return True
            ElseIf TypeOf parameter Is EvvaLin.Models.Group Then
                Dim groupModel = DirectCast(parameter, EvvaLin.Models.Group)

                ' Convert.ToInt32 turns a null Id into 0, which fails the test, so a group with no
                ' id cannot be moved.
                Return Convert.ToInt32(groupModel.Id) > 0
            ElseIf TypeOf parameter Is IEnumerable(Of Object) AndAlso Not (TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) OrElse TypeOf parameter Is IEnumerable(Of EvvaLin.Models.NetworkDevice) OrElse TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Contact)) Then
                Dim monitorsList As List(Of IMonitor) = New List(Of IMonitor)()

                For Each item As Object In CType(parameter, IEnumerable(Of Object))
                    Dim monitor As IMonitor = TryCast(item, IMonitor)
                    If monitor IsNot Nothing Then
                        monitorsList.Add(monitor)
                    End If
                Next

                ' Items that are not IMonitor are ignored. A list with monitors 7 and 12 plus a
                ' string passes, and monitors 7 and 0 fail. A list with no monitors at all fails,
                ' matching Execute, which returns without prompting in that case.
                Return If(monitorsList.Count > 0, monitorsList.All(Function(x) x.MonitorId > 0), False)
            End If

            ' Fallback for single models, lists of computer, device or contact models and any other
            ' parameter. The decision is left to CommandHelpers with the _acceptableModels table.
            Return CommandHelpers.IsParameterAnAcceptableModel(parameter, CommandName, _acceptableModels)
        End Function

        ''' <summary>
        ''' Async Sub: callers cannot await it, so every failure inside the Try is logged by the
        ''' catch at the end instead of reaching the caller. Each branch asks for target groups
        ''' itself. A cancelled picker yields no group ids, and the branch then does nothing.
        ''' </summary>
        Public Overloads Overrides Async Sub Execute(ByVal parameter As Object)
            Try
                If TypeOf parameter Is TargetedObject Then
                    Dim targetedObject = DirectCast(parameter, TargetedObject)
                    ' CanExecute has already checked that TargetId is a positive boxed Integer.
                    ' Any other boxed type makes this DirectCast throw, and the catch logs it.
                    Dim targetId = DirectCast(targetedObject.TargetId, Integer)

                    Select Case targetedObject.TargetType
                        Case ManagedType.Computer
                            ' The Boolean from each send is ignored, and a failed REST call is
                            ' only logged inside the send method. An ArgumentException from the
                            ' send method's id checks instead ends the whole loop through the
                            ' catch below.
                            For Each groupId In PromptGroupSelection()
                                Await SendComputerToGroupAsync(targetId, groupId)
                            Next
                        Case ManagedType.NetworkDevice
                            For Each groupId In PromptGroupSelection()
                                Await SendDeviceToGroupAsync(targetId, groupId)
                            Next
                        Case ManagedType.Contact
                            For Each groupId In PromptGroupSelection()
                                Await SendContactToGroupAsync(targetId, groupId)
                            Next
                        Case ManagedType.Client
                            For Each groupId In PromptGroupSelection()
                                ' Each chosen group receives its own new child group for the
                                ' client, so choosing two groups creates two new groups.
                                SendClientToGroup(targetId, groupId)
                            Next
                        Case ManagedType.Location
                            For Each groupId In PromptGroupSelection()
                                SendLocationToGroup(targetId, groupId)
                            Next
                    End Select
                ElseIf TypeOf parameter Is IEnumerable(Of ComputerModel) Then
                    Dim computerModels = DirectCast(parameter, IEnumerable(Of ComputerModel))

                    For Each groupId In PromptGroupSelection()
                        ' PromptGroupSelection is evaluated once, before the outer loop starts.
                        ' The outer loop runs over groups, so every item goes to the first group
                        ' before any goes to the second. Repeated ids in these lists are sent
                        ' again; only the EvvaLin.Models list branches below apply Distinct.
                        For Each computerModel In computerModels
                            Await SendComputerToGroupAsync(computerModel.AgentId, groupId)
                        Next
                    Next
                ElseIf TypeOf parameter Is IEnumerable(Of NetworkDeviceModel) Then
                    Dim deviceModels = DirectCast(parameter, IEnumerable(Of NetworkDeviceModel))

                    For Each groupId In PromptGroupSelection()
                        For Each deviceModel In deviceModels
                            Await SendDeviceToGroupAsync(deviceModel.DeviceId, groupId)
                        Next
                    Next
                ElseIf TypeOf parameter Is IEnumerable(Of ContactModel) Then
                    Dim contactModels = DirectCast(parameter, IEnumerable(Of ContactModel))

                    For Each groupId In PromptGroupSelection()
                        For Each contactModel In contactModels
                            Await SendContactToGroupAsync(contactModel.ContactId, groupId)
                        Next
                    Next
                ElseIf TypeOf parameter Is EvvaLin.Models.Computer Then
                    Dim computer = DirectCast(parameter, EvvaLin.Models.Computer)

                    For Each groupId In PromptGroupSelection()
                        ' The model's Id goes through Convert.ToInt32, so a null Id becomes 0.
                        ' SendComputerToGroupAsync rejects 0 with an ArgumentException, which ends
                        ' this command in the catch.
                        Await SendComputerToGroupAsync(Convert.ToInt32(computer.Id), groupId)
                    Next
                ElseIf TypeOf parameter Is EvvaLin.Models.NetworkDevice Then
                    Dim device = DirectCast(parameter, EvvaLin.Models.NetworkDevice)

                    For Each groupId In PromptGroupSelection()
                        Await SendDeviceToGroupAsync(Convert.ToInt32(device.Id), groupId)
                    Next
                ElseIf TypeOf parameter Is EvvaLin.Models.Contact Then
                    Dim contact = DirectCast(parameter, EvvaLin.Models.Contact)

                    For Each groupId In PromptGroupSelection()
                        Await SendContactToGroupAsync(Convert.ToInt32(contact.Id), groupId)
                    Next
                ElseIf TypeOf parameter Is EvvaLin.Models.Client Then
                    Dim client = DirectCast(parameter, EvvaLin.Models.Client)

                    For Each groupId In PromptGroupSelection()
                        SendClientToGroup(Convert.ToInt32(client.Id), groupId)
                    Next
                ElseIf TypeOf parameter Is EvvaLin.Models.Location Then
                    Dim location = DirectCast(parameter, EvvaLin.Models.Location)

                    For Each groupId In PromptGroupSelection()
                        SendLocationToGroup(Convert.ToInt32(location.Id), groupId)
                    Next
                ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
                    Dim computers = DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer))

                    For Each groupId In PromptGroupSelection()
                        ' Ids are de-duplicated within each group pass. Computers with Ids 5, 5
                        ' and 8 produce one send for 5 and one for 8 in each chosen group.
                        For Each computerId In computers.Select(Function(computer) Convert.ToInt32(computer.Id)).Distinct()
                            Await SendComputerToGroupAsync(computerId, groupId)
                        Next
                    Next
                ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.NetworkDevice) Then
                    Dim devices = DirectCast(parameter, IEnumerable(Of EvvaLin.Models.NetworkDevice))

                    For Each groupId In PromptGroupSelection()
                        For Each deviceId In devices.Select(Function(device) Convert.ToInt32(device.Id)).Distinct()
                            Await SendDeviceToGroupAsync(deviceId, groupId)
                        Next
                    Next
                ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Contact) Then
                    Dim contacts = DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Contact))

                    For Each groupId In PromptGroupSelection()
                        For Each contactId In contacts.Select(Function(contact) Convert.ToInt32(contact.Id)).Distinct()
                            Await SendContactToGroupAsync(contactId, groupId)
                        Next
                    Next
                ElseIf TypeOf parameter Is EvvaLin.Models.Group Then
                    Dim groupModel = DirectCast(parameter, EvvaLin.Models.Group)
                    ' A group moves under a single parent, so the single-selection picker is used
                    ' here instead of PromptGroupSelection.
                    Dim selectedGroupNode = _windowOpener.PromptSingleGroupTreeSelector("Send To Group", "Select which group to send to", True)
                    Dim originalGroupId = Convert.ToInt32(groupModel.Id)

                    ' A Nothing result from the picker leads to no action at all. Choosing the
                    ' group itself is handled by the ElseIf below, which shows an error.
                    If selectedGroupNode IsNot Nothing AndAlso Not selectedGroupNode.Key = originalGroupId Then
                        If Await SendGroupToGroup(originalGroupId, selectedGroupNode.Key) Then
                            ' Published only after the repository update has succeeded. It names
                            ' the four group properties that subscribers are told have changed for
                            ' this group id.
                            MessageService.Publish(New ModifyGroupEventMessage(
                                                    ModifyGroupEventMessage.ActionType.Update,
                                                    originalGroupId,
                                                    New List(Of ModifyGroupEventMessage.PropertyName) From
                                                        {
                                                            ModifyGroupEventMessage.PropertyName.ParentId, ModifyGroupEventMessage.PropertyName.Parents, ModifyGroupEventMessage.PropertyName.FullName, ModifyGroupEventMessage.PropertyName.Depth
                                                        }
                                                    ))
                        Else
                            ' SendGroupToGroup returns False after logging any exception, so the
                            ' details exist only in the log.
                            g_WindowService.ShowDialog("There was an error moving the group. Please see the logs for more info.", "Error", DialogButtons.OK)
                        End If
                    ElseIf selectedGroupNode IsNot Nothing AndAlso selectedGroupNode.Key = originalGroupId Then
                        g_WindowService.ShowDialog("Cannot send group to itself.", "Error", DialogButtons.OK)
                    End If
                ElseIf TypeOf parameter Is IEnumerable(Of Object) Then
                    ' Only IMonitor items are collected, and other objects in the list are skipped
                    ' without notice.
                    Dim monitorIds As New List(Of Integer)

                    For Each obj In CType(parameter, IEnumerable(Of Object))
                        Dim monitor As IMonitor = TryCast(obj, IMonitor)
                        If monitor IsNot Nothing Then
                            monitorIds.Add(monitor.MonitorId)
                        End If
                    Next

                    ' Returning before PromptGroupSelection means the user is not asked for groups
                    ' when the list holds no monitors.
                    If monitorIds.Count < 1 Then
                        Return
                    End If

                    ' The picker is shown once. All monitors then go to all chosen groups in a
                    ' single SendRemoteMonitorsToGroups call rather than one call per pair.
                    Dim groupIds As List(Of Integer) = PromptGroupSelection()

                    If groupIds.Count < 1 Then
                        Return
                    End If

                    ' No message is published for monitors.
                    If Not SendRemoteMonitorsToGroups(monitorIds, groupIds) Then
                        g_WindowService.ShowDialog("There was an error adding the monitors to the group. Please see the logs for more info.", "Error", DialogButtons.OK)
                    End If
                Else
                    ' Reached by any parameter that matches none of the branches above, including
                    ' Nothing. The catch below logs this exception rather than letting it escape
                    ' the Async Sub.
                    Throw New ArgumentException("Unhandled argument type", "parameter")
                End If
            Catch ex As Exception
                ' Only the exception message is logged. Items and groups not yet reached in the
                ' loop that failed are not processed.
                g_Logger.LogEvent($"Error in SendToGroup Execute: {ex.Message}", EventLogEntryType.Error, 1, False)
            End Try
        End Sub

        ''' <summary>
        ''' These fields are assigned only in the constructor and are read afterwards.
        ''' </summary>
        Private _acceptableModels As Dictionary(Of CommandHelpers.ModelType, Boolean)
        Private _db As IDb
        Private _windowOpener As ControlCenter.IOpenWindow
        Private _restDal As IControlCenterDAL
        Private _groupRepo As IGroupRepository
        Private _messagingService As IMessagingService

        ''' <summary>
        ''' Returns the Keys of the tree items chosen in the multi-select picker, in the order the
        ''' picker returns them. A Nothing result gives an empty list, so each For Each over it in
        ''' Execute runs zero times.
        ''' </summary>
        Private Function PromptGroupSelection() As List(Of Integer)
            Dim groupTreeItems As IEnumerable(Of ISearchableTreeItem)
            Dim groupIds As New List(Of Integer)

            groupTreeItems = _windowOpener.PromptMultipleGroupTreeSelector(
                        "Send To Group",
                        "Select which group(s) to send to")

            If groupTreeItems IsNot Nothing Then
                For Each treeItem In groupTreeItems
                    groupIds.Add(treeItem.Key)
                Next
            End If

            Return groupIds
        End Function

        ''' <summary>
        ''' Adds a <see cref="Client"/> to a <see cref="Group"/>.
        ''' </summary>
        ''' <param name="clientId"></param>
        ''' <param name="groupId"></param>
        ''' <returns></returns>
        Public Function SendClientToGroup(clientId As Integer, groupId As Integer) As Boolean
            ' Creates a group named after the client under groupId and links it to the client. It
            ' then records the group in its ancestors' Children lists, fills it with the client's
            ' computers and announces it. Returns True whenever no exception is thrown; failures
            ' surface only as exceptions, which Execute's catch logs.
            If clientId < 1 OrElse groupId < 1 Then Throw New ArgumentException("Arguments must be positive values.")
            Dim clientName As String = String.Empty

            ' The client name comes from objCache, not from the database. An unknown id throws,
            ' which in Execute stops the remaining groups.
            If Not objCache.Clients.TryGetValue(clientId, clientName) Then
                Throw New InvalidOperationException($"No Client found in memory with ClientID: {clientId}")
            End If

            ' INSERT ... SELECT copies from the parent row: ParentID is the parent's GroupID and
            ' Parents is the parent's Parents plus its id and a comma. Depth is one more, Fullname
            ' gets "." and the name appended, GroupType is inherited and Master is 2. Example:
            ' parent 12 with Parents "1,4," and Depth 2 gives Parents "1,4,12," and Depth 3. If
            ' groupId has no row, nothing is inserted. The return value is used as the new
            ' GroupID.
            Dim result As Integer = _db.ExecuteSQLL(
                $"INSERT INTO `MasterGroups`(`ParentID`,`Parents`,`Name`,`Depth`,`Fullname`,`GroupType`,`Master`,`guid`) " &
                $"(SELECT `GroupID`,CONVERT(CONCAT(`Parents`,`GroupID`,',') USING latin1),'{CheckString(clientName, "", True)}',`Depth`+1,CONVERT(CONCAT(`Fullname`,'.{CheckString(clientName, "", True)}') USING latin1),`GroupType`,2,uuid() FROM `MasterGroups` WHERE `GroupID`={groupId});", False)

            ' A result of 0 or less skips every follow-up step, so the cache and the other tables
            ' stay unchanged.
            If result > 0 Then
                ' The tree node and the group name are registered in memory before the remaining
                ' SQL runs, both keyed by the new GroupID.
                objCache.AddNode(result, clsCache.NodeType.Groups, New TreeNode() With {.Tag = result})
                objCache.Groups.Add(result, CheckString(clientName, "", True))
                ' Control 1 together with ControlID ties the group to this client.
                ' SendLocationToGroup writes 2 with a location id instead.
                _db.Execute($"UPDATE `MasterGroups` SET `Control`=1,`ControlID`={clientId} WHERE `GroupID`={result};", False)
                ' Appends the new id and a comma to Children on each ancestor. The inner GetValue
                ' reads the new row's Parents list, and FIND_IN_SET matches each GroupID in that
                ' list. With Parents "1,4,12," and new id 57, groups 1, 4 and 12 each get "57,"
                ' appended.
                _db.Execute($"UPDATE `MasterGroups` SET `Children`=CONCAT(`Children`,'{result},') WHERE FIND_IN_SET(`GroupID`,'{_db.GetValue($"SELECT `Parents` FROM `MasterGroups` WHERE `GroupID`={result};".TrimStart(","c).TrimEnd(","c), "-9999", False)}');", False)
                ' Copies each computer whose ClientID matches into the new group, and INSERT
                ' IGNORE skips pairs rejected by key constraints. A row with Command 16 is queued
                ' in dbaseagentcontrol only when this insert does not report a negative result.
                If _db.Execute($"INSERT IGNORE INTO `SubGroups`(`GroupID`,`ComputerID`) (SELECT {result},`Computers`.`ComputerID` FROM `Computers` WHERE `ClientID`={clientId});", False) > -1 Then
                    _db.Execute("INSERT IGNORE INTO `dbaseagentcontrol`(`Command`,`Parameters`) VALUES(16, '');", False)
                End If
            End If
            ' Runs even when no group was inserted. It passes the new GroupID held in result.
            PublishGroupCreatedEventMessage(result.ToString())

            Return True
        End Function

        ''' <summary>
        ''' Adds a <see cref="Location"/> to a <see cref="Group"/>.
        ''' </summary>
        ''' <param name="locationId"></param>
        ''' <param name="groupId"></param>
        ''' <returns></returns>
        Public Function SendLocationToGroup(locationId As Integer, groupId As Integer) As Boolean
            ' Mirrors SendClientToGroup step for step. See the comments there for the column
            ' values, the Children update and how the result is used.
            If locationId < 1 OrElse groupId < 1 Then Throw New ArgumentException("Arguments must be positive values.")
            Dim locationName As String = String.Empty

            If Not objCache.Locations.TryGetValue(locationId, locationName) Then
                Throw New InvalidOperationException($"Command failed to Complete. No Location found in memory with LocationID: {locationId}")
            End If

            ' Same steps as SendClientToGroup, but keyed on LocationID and the location's name, and
            ' Control is 2 (a location's group), as the tree's drag and drop and frmGroupPicker read it.
            Dim result As Integer = _db.ExecuteSQLL(
                $"INSERT INTO `MasterGroups`(`ParentID`,`Parents`,`Name`,`Depth`,`Fullname`,`GroupType`,`Master`,`guid`) " &
                $"(SELECT `GroupID`,CONVERT(CONCAT(`Parents`,`GroupID`,',') USING latin1),'{CheckString(locationName, "", True)}',`Depth`+1,CONVERT(CONCAT(`Fullname`,'.{CheckString(locationName, "", True)}') USING latin1),`GroupType`,2,uuid() FROM `MasterGroups` WHERE `GroupID`={groupId});", False)

            If result > 0 Then
                objCache.AddNode(result, clsCache.NodeType.Groups, New TreeNode() With {.Tag = result})
                objCache.Groups.Add(result, CheckString(locationName, "", True))
                _db.Execute($"UPDATE `MasterGroups` SET `Control`=2,`ControlID`={locationId} WHERE `GroupID`={result};", False)
                _db.Execute($"UPDATE `MasterGroups` SET `Children`=CONCAT(`Children`,'{result},') WHERE FIND_IN_SET(`GroupID`,'{_db.GetValue($"SELECT `Parents` FROM `MasterGroups` WHERE `GroupID`={result};".TrimStart(","c).TrimEnd(","c), "-9999", False)}');", False)
                ' Fills the new group with computers whose LocationID matches, rather than their
                ' ClientID.
                If _db.Execute($"INSERT IGNORE INTO `SubGroups`(`GroupID`,`ComputerID`) (SELECT {result},`Computers`.`ComputerID` FROM `Computers` WHERE `LocationID`={locationId});", False) > -1 Then
                    _db.Execute("INSERT IGNORE INTO `dbaseagentcontrol`(`Command`,`Parameters`) VALUES(16, '');", False)
                End If
            End If
            PublishGroupCreatedEventMessage(result.ToString())

            Return True
        End Function

        ''' <summary>
        ''' Adds a <see cref="Computer"/> to a <see cref="Group"/>.
        ''' </summary>
        ''' <param name="computerId"></param>
        ''' <param name="groupId"></param>
        ''' <returns></returns>
        Public Async Function SendComputerToGroupAsync(computerId As Integer, groupId As Integer) As Task(Of Boolean)
            ' The id and DAL checks sit outside the Try, so they throw to the caller, and inside
            ' Execute that stops all remaining sends. A failing REST call inside the Try is only
            ' logged and returns False, and Execute moves on to the next item.
            If computerId < 1 OrElse groupId < 1 Then Throw New ArgumentException("Arguments must be positive values.")
            If Not (TypeOf _restDal Is ControlCenterREST) Then Throw New Exception("Unable to send computer to group. DAL is not of type ControlCenterREST.")
            Dim createdModel As GroupComputer

            Try
                'Create group computer.
                createdModel = Await _restDal.CreateGroupComputerAsync(groupId.ToString, computerId.ToString)

                ' Published only after the REST call has returned, with the GroupComputer it
                ' returned as the payload.
                MessageService.Publish(New ObjectCreatedEventMessage(Of GroupComputer)(createdModel, Nothing))
            Catch ex As Exception
                LogEvent($"Unable to send computer {computerId} to group {groupId}. Message: {ex.Message}")
                Return False
            End Try

            Return True
        End Function

        ''' <summary>
        ''' Adds a <see cref="NetworkDevice"/> to a <see cref="Group"/>.
        ''' </summary>
        ''' <param name="networkDeviceId"></param>
        ''' <param name="groupId"></param>
        ''' <returns></returns>
        Public Async Function SendDeviceToGroupAsync(networkDeviceId As Integer, groupId As Integer) As Task(Of Boolean)
            ' Same pattern as SendComputerToGroupAsync. The checks outside the Try throw, REST
            ' failures are logged and return False, and a success publishes the created
            ' GroupNetworkDevice.
            If networkDeviceId < 1 OrElse groupId < 1 Then Throw New ArgumentException("Arguments must be positive values.")
            If Not (TypeOf _restDal Is ControlCenterREST) Then Throw New Exception("Unable to send network device to group. DAL is not of type ControlCenterREST.")
            Dim createdModel As GroupNetworkDevice

            Try
                'Create group network device.
                createdModel = Await _restDal.CreateGroupNetworkDeviceAsync(groupId.ToString, networkDeviceId.ToString)

                MessageService.Publish(New ObjectCreatedEventMessage(Of GroupNetworkDevice)(createdModel, Nothing))
            Catch ex As Exception
                LogEvent($"Unable to send network device {networkDeviceId} to group {groupId}. Message: {ex.Message}")
                Return False
            End Try

            Return True
        End Function

        ''' <summary>
        ''' Adds a <see cref="Contact"/> to a <see cref="Group"/>.
        ''' </summary>
        ''' <param name="contactId"></param>
        ''' <param name="groupId"></param>
        ''' <returns></returns>
        Public Async Function SendContactToGroupAsync(contactId As Integer, groupId As Integer) As Task(Of Boolean)
            ' Contact counterpart of SendDeviceToGroupAsync, creating and publishing a
            ' GroupContact under the same throw-or-return-False rules.
            If contactId < 1 OrElse groupId < 1 Then Throw New ArgumentException("Arguments must be positive values.")
            If Not (TypeOf _restDal Is ControlCenterREST) Then Throw New Exception("Unable to send contact to group. DAL is not of type ControlCenterREST.")
            Dim createdModel As GroupContact

            Try
                'Create group contact.
                createdModel = Await _restDal.CreateGroupContactAsync(groupId.ToString, contactId.ToString)

                MessageService.Publish(New ObjectCreatedEventMessage(Of GroupContact)(createdModel, Nothing))
            Catch ex As Exception
                LogEvent($"Unable to send contact {contactId} to group {groupId}. Message: {ex.Message}")
                Return False
            End Try

            Return True
        End Function

        ''' <summary>
        ''' Moves a group within the Control Center tree structure. This will change the group's parents and group hierarchy.
        ''' </summary>
        ''' <param name="groupId"></param>
        ''' <param name="parentGroupId">Use a value of zero to send the group to the root of the Control Center tree.</param>
        ''' <returns></returns>
        Public Async Function SendGroupToGroup(groupId As Integer, parentGroupId As Integer) As Task(Of Boolean)
            ' A parentGroupId of 0 is accepted by this check. The method reads the group through
            ' the repository, sets only ParentId and writes the group back. Any exception is
            ' logged and turned into False, which Execute shows as an error dialog.
            If groupId < 1 OrElse parentGroupId < 0 Then Throw New ArgumentException("Group ID must be positive, and parent ID must be non-negative")
            Dim groupModel As Group

            Try
                groupModel = Await _groupRepo.GetByIdAsync(groupId.ToString, New RepositoryQueryOptions(), Nothing)
                groupModel.ParentId = parentGroupId.ToString()
                Await _groupRepo.UpdateAsync(groupModel, New RepositoryUpdateOptions(), Nothing)
            Catch ex As Exception
                LogEvent($"SendGroupToGroup: Exception thrown: {ex.Message}")
                Return False
            End Try

            Return True
        End Function

        ''' <summary>
        ''' Adds both <see cref="Monitor"/>s/<see cref="Computer"/>s and <see cref="RemoteMonitor"/>s to a <see cref="Group"/>.
        ''' </summary>
        ''' <param name="monitorIds"></param>
        ''' <param name="groupIds"></param>
        ''' <returns></returns>
        Public Function SendRemoteMonitorsToGroups(monitorIds As IEnumerable(Of Integer), groupIds As IEnumerable(Of Integer)) As Boolean
            ' Builds one INSERT IGNORE statement per group and sends them all in one
            ' ExecuteNonQuery call. Example: monitors 3 and 9 with groups 2 and 5 give "... VALUES
            ' (2,3),(2,9);... VALUES (5,3),(5,9);". monitorIds is enumerated once per group.
            ' Execute calls this only with at least one monitor and one group.
            Try
                Dim command As New StringBuilder()

                For Each groupId In groupIds
                    command.Append(GROUPAGENTS_INSERT)
                    command.Append(String.Join(",", monitorIds.Select(Function(m) "(" & String.Format(GROUPAGENTS_INSERT_SELECT_FORMATTED, groupId, m) & ")")))
                    command.Append(";")
                Next

                ' A negative count from ExecuteNonQuery counts as failure, and an exception is
                ' logged and also returns False.
                If _db.ExecuteNonQuery(command.ToString) < 0 Then Return False

                Return True
            Catch ex As Exception
                LogEvent($"SendRemoteMonitorsToGroups: Exception thrown: {ex.Message}")
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Publishes a <see cref="ObjectModifiedEventMessage{Group}"/> with a group that has been modified via a sendTo command.
        ''' </summary>
        ''' <param name="groupId">The Id of the Group.</param>
        ''' <param name="expandFieldName">The property that is expanded in the Group.</param>
        Private Sub PublishGroupModifiedEventMessage(ByVal groupId As String, ByVal expandFieldName As String)
            ' Looks up the group with only Id, Name and the given expanded field, then publishes
            ' it as modified. If the DAL is not a ControlCenterREST, nothing is published. If the
            ' lookup fails, the published model carries only the Id.
            If String.IsNullOrWhiteSpace(groupId) Then
                g_Logger.LogEvent($"Unable to perform method {NameOf(PublishGroupModifiedEventMessage)} in {CommandName} command. GroupId is empty.", EventLogEntryType.Information, 1, False)
                Return
            End If

            If String.IsNullOrWhiteSpace(expandFieldName) Then
                g_Logger.LogEvent($"Unable to perform method {NameOf(PublishGroupModifiedEventMessage)} in {CommandName} command. ExpandFieldName is empty.", EventLogEntryType.Information, 1, False)
                Return
            End If

            If TypeOf _restDal Is ControlCenterREST Then
                Dim cnDal = DirectCast(_restDal, ControlCenterREST)
                Dim modifiedModel As New EvvaLin.Models.Group() With {.Id = groupId.ToString()}
                Dim removeExpandOptions As New EvvaLin.Repositories.RepositoryQueryOptions()
                ' IncludedFields limits the returned fields to Id, Name and the expanded field.
                ' Expands expands that one field with default, empty query options.
                Dim addExpandOptions As New EvvaLin.Repositories.RepositoryQueryOptions() With {
                    .IncludedFields = New List(Of String) From {
                            NameOf(Group.Id),
                            expandFieldName,
                            NameOf(Group.Name)
                            },
                    .Expands = New Dictionary(Of String, EvvaLin.Repositories.RepositoryQueryOptions)() From {
                            {expandFieldName, removeExpandOptions}
                            }
                    }

                Try
                    modifiedModel = cnDal.GroupRepository.GetById(groupId.ToString(), addExpandOptions)
                Catch ex As Exception
                    g_Logger.LogEvent($"Error in {CommandName} command during method {NameOf(PublishGroupModifiedEventMessage)}. Unable to get Group from REST-API. GroupId: {groupId}. Expand value: {expandFieldName}. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
                End Try

                'Set to nothing because it will be populated by SendToGroup command.
                modifiedModel.ParentId = Nothing
                MessageService.Publish(New ObjectModifiedEventMessage(Of EvvaLin.Models.Group)(modifiedModel, Nothing))
            End If
        End Sub

        ''' <summary>
        ''' Publishes a <see cref="ObjectCreatedEventMessage{Group}"/> with a group that has been modified via a sendTo command.
        ''' </summary>
        ''' <param name="groupId">The Id of the Group.</param>
        Private Sub PublishGroupCreatedEventMessage(ByVal groupId As String)
            ' Looks up the new group through the REST DAL's GroupRepository and publishes it as
            ' created. Only a ControlCenterREST DAL leads to a publish. A failed lookup is logged,
            ' and the Id-only model built below is published in its place.
            If String.IsNullOrWhiteSpace(groupId) Then
                g_Logger.LogEvent($"Unable to perform method {NameOf(PublishGroupCreatedEventMessage)} in {CommandName} command. GroupId is empty.", EventLogEntryType.Information, 1, False)
                Return
            End If

            If TypeOf _restDal Is ControlCenterREST Then
                Dim cnDal = DirectCast(_restDal, ControlCenterREST)
                Dim createdModel As New EvvaLin.Models.Group() With {.Id = groupId.ToString()}

                Try
                    createdModel = cnDal.GroupRepository.GetById(groupId.ToString(), New EvvaLin.Repositories.RepositoryQueryOptions())
                Catch ex As Exception
                    g_Logger.LogEvent($"Error in {CommandName} command during method {NameOf(PublishGroupCreatedEventMessage)}. Unable to get Group from REST-API. GroupId: {groupId}. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
                End Try

                MessageService.Publish(New ObjectCreatedEventMessage(Of EvvaLin.Models.Group)(createdModel, Nothing))
            End If
        End Sub

    End Class

End Namespace
