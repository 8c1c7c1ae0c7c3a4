' Gates, authorizes and dispatches remote commands according to the kind of object a command is
' given. MayExecute and CanExecute decide whether the command is available, using global
' permissions and per-target send-command rights. Execute and ExecuteWithParameters pick a branch
' by the parameter's runtime type and hand the targets to HelperMethods or to
' ComputerPerformCommand. Searches, clients, locations and groups are always dispatched as
' collections, so single items and TargetedObject values are first wrapped into one-element lists.
' The SingleSelect flag, read by all of these methods, switches every path to one resolved
' computer, and PreExecuteVerify lets a subclass stop execution before any dispatch.
Imports EvvaLin.Interfaces
Imports EvvaLin.Models
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor.Classes
Imports IxbeDor.Classes.Constants
Imports EvvaLinCommon.PermissionsManager
Imports MireVia.Helpers
Imports MireVia.MessagingService

Namespace Commands.Computer
    Partial Public MustInherit Class RemoteCommandBase
        Inherits CommandBase

        ''' <summary>
        ''' Keeps the data-access object that this class passes into every HelperMethods call for
        ''' permission checks, target resolution, dispatch and auditing.
        ''' </summary>
        Public Sub New(ByVal dal As IControlCenterDAL)
            Me.dal = dal
        End Sub
        ''' <summary>
        ''' Subclasses return True to restrict the command to exactly one computer. Search targets
        ''' are then refused in MayExecute, CanExecute uses the single-computer check, and both
        ''' execute paths resolve a single computer id.
        ''' </summary>
        Protected Overridable ReadOnly Property SingleSelect As Boolean
            Get
                Return False
            End Get
        End Property
        ''' <summary>
        ''' Search targets need three things on top of the command-level check: the command must not
        ''' be single-select, and the user needs both the send-commands and the dynamic-search
        ''' system rights. Any other parameter, including Nothing, is judged on the command level
        ''' alone.
        ''' </summary>
        Public Overrides Function MayExecute(ByVal parameter As Object) As Boolean
            If TypeOf parameter Is IEnumerable(Of Search) OrElse TypeOf parameter Is Search Then
                Return (Not SingleSelect) _
                    AndAlso g_Permissions.SystemAccess(UserPermissions.ComputerSendCommands) _
                    AndAlso g_Permissions.SystemAccess(UserPermissions.DynamicSearch) _
                    AndAlso HelperMethods.CheckCommandLevel(CommandId)
            Else
                Return HelperMethods.CheckCommandLevel(CommandId)
            End If
        End Function

        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            ' This test runs before any type test, so a single-select command skips all of the
            ' per-type rules below, even for clients, locations or groups.
            If SingleSelect Then
                Return HelperMethods.UserHasSingleComputerSendCommandsPermission(parameter, CommandName, dal)
            ElseIf TypeOf parameter Is IEnumerable(Of Search) OrElse TypeOf parameter Is Search Then
                ' Search targets pass here because their rights are already enforced in
                ' MayExecute.
                Return True
            ElseIf TypeOf parameter Is TargetedObject Then
                Dim T = DirectCast(parameter, TargetedObject)
                ' TargetId must be a boxed Integer; a Long 5 or the string "5" fails this test,
                ' and the command is unavailable.
                If TypeOf T.TargetId IsNot Integer Then Return False

                Dim targetId = CInt(T.TargetId)

                If targetId < 1 Then Return False

                ' If TargetType is none of the four handled here, the If ends without returning,
                ' and control falls through to the generic check at the end of the method.
                If T.TargetType = ManagedType.Computer Then
                    Return g_Permissions.ComputerAccess(ComputerPermissions.SendCommand, targetId)

                ElseIf T.TargetType = ManagedType.Client Then
                    Return g_Permissions.ClientAccess(ClientPermissions.SendCommand, targetId)

                ElseIf T.TargetType = ManagedType.Location Then
                    ' The location id is mapped to its owning client through the cached lookup,
                    ' and that client's rights decide. A location id missing from the cache means
                    ' no access.
                    Return objCache.LocationClientID.ContainsKey(targetId) AndAlso
                           g_Permissions.ClientAccess(ClientPermissions.SendCommand, objCache.LocationClientID.Item(targetId))

                ElseIf T.TargetType = ManagedType.Group Then
                    If TypeOf (T.TargetId) Is Integer Then
                        Return g_Permissions.GroupAccess(ComputerPermissions.SendCommand, targetId)
                    End If
                End If

            ElseIf TypeOf parameter Is EvvaLin.Models.Client Then
                Return CheckClientSendCommmandPermissions(DirectCast(parameter, EvvaLin.Models.Client))
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Client) Then
                Dim clients = DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Client))
                ' Every item must pass. An empty collection returns False, and a single client
                ' whose Id does not parse, for example "abc", makes the whole selection
                ' unavailable.
                Return clients.Any AndAlso
                       Not clients.Where(Function(item) Not CheckClientSendCommmandPermissions(item)).Any
            ElseIf TypeOf parameter Is EvvaLin.Models.Computer Then
                Return CheckComputerSendCommandPermissions(DirectCast(parameter, EvvaLin.Models.Computer))
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then

                Dim computers = DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer))
                Return computers.Any AndAlso
                       Not computers.Where(Function(item) Not CheckComputerSendCommandPermissions(item)).Any
            ElseIf TypeOf parameter Is EvvaLin.Models.Location Then
                Return CheckLocationSendCommandPermissions(DirectCast(parameter, EvvaLin.Models.Location))
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Location) Then
                Dim locations = DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Location))

                Return locations.Any AndAlso
                       Not locations.Where(Function(item) Not CheckLocationSendCommandPermissions(item)).Any
            ElseIf TypeOf parameter Is Group Then
                Return CheckGroupSendCommandPermissions(DirectCast(parameter, Group))
            ElseIf TypeOf parameter Is IEnumerable(Of Group) Then
                Dim groups = DirectCast(parameter, IEnumerable(Of Group))
                Return groups.Any AndAlso
                       Not groups.Where(Function(item) Not CheckGroupSendCommandPermissions(item)).Any
            End If

            ' Reached for parameter types not matched above, such as computer ids, and for a
            ' TargetedObject with an unhandled TargetType.
            Return HelperMethods.UserHasSendCommandsPermission(parameter, CommandName, dal)
        End Function

        Public Function CheckClientSendCommmandPermissions(ByVal model As EvvaLin.Models.Client) As Boolean
            Dim clientID As Integer = -1
            ' The Id must parse to a positive integer before the permission manager is asked; "0",
            ' "-3" or "" all return False.
            If Not Integer.TryParse(model.Id, clientID) OrElse clientID < 1 Then Return False
            Return g_Permissions.ClientAccess(ClientPermissions.SendCommand, clientID)
        End Function

        Public Function CheckComputerSendCommandPermissions(ByVal model As EvvaLin.Models.Computer) As Boolean
            Dim computerId = -1
            If Not Integer.TryParse(model.Id, computerId) OrElse computerId < 1 Then Return False
            Return g_Permissions.ComputerAccess(ComputerPermissions.SendCommand, computerId)
        End Function

        ''' <summary>
        ''' The client attached to the location is preferred: with Client.Id "7" the check is for
        ''' client 7. With no client, or a client id of "0" or a non-numeric one, the check falls
        ''' back to the cached location-to-client map, and a location id absent from that map
        ''' returns False.
        ''' </summary>
        Public Function CheckLocationSendCommandPermissions(ByVal model As EvvaLin.Models.Location) As Boolean
            If model.Id < 1 Then Return False
            Dim clientId = -1
            If model.Client IsNot Nothing AndAlso Integer.TryParse(model.Client.Id, clientId) AndAlso clientId > 0 Then
                Return g_Permissions.ClientAccess(ClientPermissions.SendCommand, Convert.ToInt32(model.Client.Id))
            Else
                Return objCache.LocationClientID.ContainsKey(model.Id) AndAlso
                       g_Permissions.ClientAccess(ClientPermissions.SendCommand, objCache.LocationClientID.Item(model.Id))
            End If
        End Function

        Public Function CheckGroupSendCommandPermissions(ByVal model As Group) As Boolean
            Dim groupId = -1
            If Not Integer.TryParse(model.Id, groupId) OrElse groupId < 1 Then Return False
            Return g_Permissions.GroupAccess(ComputerPermissions.SendCommand, groupId)
        End Function

        ''' <summary>
        ''' Runs the command against whatever the parameter resolves to, taking the first matching
        ''' branch. Collection types are tested before their single-item forms, and each single item
        ''' or TargetedObject is wrapped into a one-element list, so the overridable PerformCommand
        ''' hooks only ever receive collections.
        ''' </summary>
        Public Overrides Sub Execute(ByVal parameter As Object)
            If PreExecuteVerify() Then
                ' Only the single-select, search and computer-id branches set this flag, so only
                ' those paths reach the audit call at the end.
                Dim performedCommand = False
                If SingleSelect Then
                    Dim computerid = HelperMethods.GetComputerId(parameter, CommandName, dal)

                    ' An id below 1 means no computer was resolved; the method returns without
                    ' running the command or auditing.
                    If computerid < 1 Then Return
                    ComputerPerformCommand(computerid)
                    performedCommand = True

                ElseIf TypeOf parameter Is IEnumerable(Of Search) Then
                    SearchPerformCommand(DirectCast(parameter, IEnumerable(Of Search)))
                    performedCommand = True
                ElseIf TypeOf parameter Is Search Then
                    SearchPerformCommand(New List(Of Search) From {DirectCast(parameter, Search)})
                    performedCommand = True
                ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Client) Then
                    ClientPerformCommand(DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Client)))
                ElseIf TypeOf parameter Is EvvaLin.Models.Client Then
                    ClientPerformCommand(New List(Of EvvaLin.Models.Client) From {DirectCast(parameter, EvvaLin.Models.Client)})
                ElseIf TypeOf parameter Is TargetedObject AndAlso
                       DirectCast(parameter, TargetedObject).TargetType = ManagedType.Client Then
                    Dim T = DirectCast(parameter, TargetedObject)
                    ' A Client model is built from the target id, with its Name looked up by that
                    ' id. A TargetId that does not convert to Int32 makes Convert.ToInt32 throw.
                    Dim targetClient = New EvvaLin.Models.Client() With {.Id = T.TargetId.ToString(),
                                                         .Name = getClientName(Convert.ToInt32(T.TargetId.ToString()), "Not Selected")}
                    ClientPerformCommand(New List(Of EvvaLin.Models.Client) From {targetClient})
                ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Location) Then
                    LocationPerformCommand(DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Location)))
                ElseIf TypeOf parameter Is EvvaLin.Models.Location Then
                    LocationPerformCommand(New List(Of EvvaLin.Models.Location) From {DirectCast(parameter, EvvaLin.Models.Location)})
                ElseIf TypeOf parameter Is TargetedObject AndAlso
                       DirectCast(parameter, TargetedObject).TargetType = ManagedType.Location Then
                    Dim T = DirectCast(parameter, TargetedObject)
                    Dim targetLocation = New EvvaLin.Models.Location() With {.Id = Convert.ToInt32(T.TargetId),
                                                             .Name = getLocationName(Convert.ToInt32(T.TargetId), "Not Selected")}
                    LocationPerformCommand(New List(Of EvvaLin.Models.Location) From {targetLocation})
                ElseIf TypeOf parameter Is IEnumerable(Of Group) Then
                    GroupPerformCommand(DirectCast(parameter, IEnumerable(Of Group)))
                ElseIf TypeOf parameter Is Group Then
                    GroupPerformCommand(New List(Of Group) From {DirectCast(parameter, Group)})
                ElseIf TypeOf parameter Is TargetedObject AndAlso
                       DirectCast(parameter, TargetedObject).TargetType = ManagedType.Group Then
                    Dim T = DirectCast(parameter, TargetedObject)
                    Dim targetGroup = New Group() With {.Id = T.TargetId.ToString(),
                                                       .Name = getGroupName(Convert.ToInt32(T.TargetId.ToString()))}
                    GroupPerformCommand(New List(Of Group) From {targetGroup})

                Else
                    'parameter is list of computerids
                    For Each computerid In HelperMethods.GetComputersList(parameter, CommandName, dal)
                        ' Ids below 1 from GetComputersList are skipped, so the audit runs only if
                        ' at least one computer received the command. A TargetedObject whose
                        ' TargetType is Computer also lands in this branch, since no earlier
                        ' branch tests for it.
                        If computerid >= 1 Then
                            ComputerPerformCommand(computerid)
                            performedCommand = True
                        End If
                    Next

                End If
                ' The audit receives the original parameter, not the resolved targets.
                If performedCommand Then HelperMethods.PerformCommandAuditAfterAction(parameter, CommandName, dal)
            End If
        End Sub

        ''' <summary>
        ''' The default hooks pass an empty command-parameter string. Overrides change how Execute
        ''' dispatches, but ExecuteWithParameters calls HelperMethods directly and does not go
        ''' through them.
        ''' </summary>
        Protected Overridable Sub SearchPerformCommand(ByVal searches As IEnumerable(Of Search))
            HelperMethods.PerformCommandOnSearches(searches, CommandId, dal, "")
        End Sub

        Protected Overridable Sub GroupPerformCommand(ByVal groups As IEnumerable(Of Group))
            HelperMethods.PerformCommandOnGroups(groups, CommandId, dal, "")
        End Sub

        Protected Overridable Sub ClientPerformCommand(ByVal clients As IEnumerable(Of EvvaLin.Models.Client))
            HelperMethods.PerformCommandOnClients(clients, CommandId, dal, "")
        End Sub

        Protected Overridable Sub LocationPerformCommand(ByVal locations As IEnumerable(Of EvvaLin.Models.Location))
            HelperMethods.PerformCommandOnLocations(locations, CommandId, dal, "")
        End Sub

        ''' <summary>
        ''' The default lets execution proceed; an override returning False stops both Execute and
        ''' ExecuteWithParameters before any dispatch or audit.
        ''' </summary>
        Protected Overridable Function PreExecuteVerify() As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Exposes the protected SingleSelect value to callers outside the class hierarchy.
        ''' </summary>
        Public Function IsSingleSelect() As Boolean
            Return SingleSelect
        End Function

        ''' <summary>
        ''' Follows the same branch order as Execute but forwards commandParameters to each
        ''' HelperMethods call. Computer ids still go through ComputerPerformCommand, which takes no
        ''' parameter string.
        ''' </summary>
        Public Overridable Sub ExecuteWithParameters(ByVal parameter As Object, ByVal commandParameters As String)
            If PreExecuteVerify() Then
                ' Here only the single-select and computer-id branches set the flag, so search,
                ' client, location and group dispatches are not followed by the audit call.
                Dim performedCommand = False
                If SingleSelect Then
                    Dim computerid = HelperMethods.GetComputerId(parameter, CommandName, dal)

                    If computerid < 1 Then Return
                    ComputerPerformCommand(computerid)
                    performedCommand = True

                ElseIf TypeOf parameter Is IEnumerable(Of Search) Then
                    HelperMethods.PerformCommandOnSearches(DirectCast(parameter, IEnumerable(Of Search)), CommandId, dal,
                                                           commandParameters)
                ElseIf TypeOf parameter Is Search Then
                    HelperMethods.PerformCommandOnSearches(New List(Of Search) From {DirectCast(parameter, Search)},
                                                           CommandId, dal, commandParameters)
                ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Client) Then
                    HelperMethods.PerformCommandOnClients(DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Client)), CommandId, dal,
                                                          commandParameters)
                ElseIf TypeOf parameter Is EvvaLin.Models.Client Then
                    HelperMethods.PerformCommandOnClients(New List(Of EvvaLin.Models.Client) From {DirectCast(parameter, EvvaLin.Models.Client)},
                                                          CommandId, dal, commandParameters)
                ElseIf TypeOf parameter Is TargetedObject AndAlso
                       DirectCast(parameter, TargetedObject).TargetType = ManagedType.Client Then
                    Dim T = DirectCast(parameter, TargetedObject)
                    Dim targetClient = New EvvaLin.Models.Client() With {.Id = T.TargetId.ToString(),
                                                         .Name = getClientName(Convert.ToInt32(T.TargetId.ToString()), "Not Selected")}
                    HelperMethods.PerformCommandOnClients(New List(Of EvvaLin.Models.Client) From {targetClient}, CommandId, dal,
                                                          commandParameters)
                ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Location) Then
                    HelperMethods.PerformCommandOnLocations(DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Location)), CommandId, dal,
                                                            commandParameters)
                ElseIf TypeOf parameter Is EvvaLin.Models.Location Then
                    HelperMethods.PerformCommandOnLocations(New List(Of EvvaLin.Models.Location) From {DirectCast(parameter, EvvaLin.Models.Location)},
                                                            CommandId, dal, commandParameters)
                ElseIf TypeOf parameter Is TargetedObject AndAlso
                       DirectCast(parameter, TargetedObject).TargetType = ManagedType.Location Then
                    Dim T = DirectCast(parameter, TargetedObject)
                    Dim targetLocation = New EvvaLin.Models.Location() With {.Id = Convert.ToInt32(T.TargetId),
                                                             .Name = getLocationName(Convert.ToInt32(T.TargetId), "Not Selected")}
                    HelperMethods.PerformCommandOnLocations(New List(Of EvvaLin.Models.Location) From {targetLocation}, CommandId, dal,
                                                            commandParameters)
                ElseIf TypeOf parameter Is IEnumerable(Of Group) Then
                    HelperMethods.PerformCommandOnGroups(DirectCast(parameter, IEnumerable(Of Group)), CommandId, dal,
                                                         commandParameters)
                ElseIf TypeOf parameter Is Group Then
                    HelperMethods.PerformCommandOnGroups(New List(Of Group) From {DirectCast(parameter, Group)}, CommandId,
                                                         dal, commandParameters)
                ElseIf TypeOf parameter Is TargetedObject AndAlso
                       DirectCast(parameter, TargetedObject).TargetType = ManagedType.Group Then
                    Dim T = DirectCast(parameter, TargetedObject)
                    Dim targetGroup = New Group() With {.Id = T.TargetId.ToString(),
                                                       .Name = getGroupName(Convert.ToInt32(T.TargetId.ToString()))}
                    HelperMethods.PerformCommandOnGroups(New List(Of Group) From {targetGroup}, CommandId, dal, commandParameters)
                Else
                    'parameter is list of computerids
                    For Each computerid In HelperMethods.GetComputersList(parameter, CommandName, dal)
                        ' As in Execute, ids below 1 are skipped and do not count toward the
                        ' audit.
                        If computerid >= 1 Then
                            ComputerPerformCommand(computerid)

                            performedCommand = True
                        End If
                    Next

                End If
                If performedCommand Then HelperMethods.PerformCommandAuditAfterAction(parameter, CommandName, dal)
            End If
        End Sub
    End Class
End Namespace
