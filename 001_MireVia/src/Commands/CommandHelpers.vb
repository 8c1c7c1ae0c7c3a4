' Looks up commands in the shared command service by GUID, adds custom-command entries to context
' menus, and checks whether a command parameter is an acceptable model before the command runs.
' Both lookup functions query CommandServiceSingleton.Instance and, on a miss, report it through
' LogUnableToFindCommand and return Nothing. Parameter validation walks a caller-supplied map of
' allowed model types. A matching collection must first pass GenericModelCollectionCheck, and then
' every item's id must be at least 1. Id failures are logged as warnings through the shared
' g_Logger, which is also the fallback logger for command lookups.
Imports EvvaLin.Models
Imports IxbeDor.Classes
Imports IxbeDor.Interfaces
Imports MireVia.Commands.CustomCommands
Namespace Commands
Friend Module CommandHelpers
    ''' <summary>
    ''' Returns the registered ICommand for the GUID, or Nothing when the service has no entry for
    ''' it. A miss is logged to the supplied logger if one is given, otherwise to g_Logger, and is
    ''' not logged at all when both are Nothing.
    ''' </summary>
    Friend Function GetCommand(guid As Guid, Optional logger As clsLogger = Nothing) As System.Windows.Input.ICommand
        Dim commandService = CommandServiceSingleton.Instance
        ' Exists is checked first so GetCommand is only asked for a GUID the service reports as
        ' registered.
        If commandService.Exists(guid) Then
            Return commandService.GetCommand(guid)
        End If
        ' An explicit logger takes precedence over the global one, so callers can send the miss to
        ' their own log.
        If logger IsNot Nothing Then
            LogUnableToFindCommand(logger, guid)
        Else
            If g_Logger IsNot Nothing Then LogUnableToFindCommand(g_Logger, guid)
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns Nothing in two cases: when the GUID is not registered, and when the registered
    ''' command does not implement IPermissionCommand. Only the first case is logged, and always to
    ''' g_Logger, so a Nothing result alone does not tell the caller which case happened.
    ''' </summary>
    Friend Function GetPermissionCommand(guid As Guid) As IPermissionCommand
        Dim commandService = CommandServiceSingleton.Instance
        If commandService.Exists(guid) Then
            ' TryCast gives Nothing instead of throwing when the registered command has a
            ' different type, and no log entry is written for that outcome.
            Return TryCast(commandService.GetCommand(guid), IPermissionCommand)
        End If
        If g_Logger IsNot Nothing Then LogUnableToFindCommand(g_Logger, guid)
        Return Nothing
    End Function

    ''' <summary>
    ''' Writes one Error-level event naming the missing GUID. A null logger makes the call a no-op,
    ''' so callers can pass g_Logger without checking it. With commandType "Permission" the message
    ''' reads "Unable to find Permission command (&lt;guid&gt;)..."; otherwise the type word is left
    ''' out.
    ''' </summary>
    Friend Sub LogUnableToFindCommand(logger As clsLogger, guid As Guid, Optional commandType As String = "")
        If logger Is Nothing Then Return
        ' Nothing, an empty string and whitespace all select the generic message, so a blank type
        ' never leaves a double space in the text.
        If commandType Is Nothing OrElse String.IsNullOrWhiteSpace(commandType) Then
            logger.LogEvent($"Unable to find command (" & guid.ToString() & "). Command not found in command service.", EventLogEntryType.Error, 1, False)
        Else
            logger.LogEvent($"Unable to find {commandType} command (" & guid.ToString() & "). Command not found in command service.", EventLogEntryType.Error, 1, False)
        End If
    End Sub

    ''' <summary>
    ''' Adds one menu item under parent for each custom command whose "Local" column equals the
    ''' given category, preceded by a separator. Each item wraps the row's ID, the data-access
    ''' object and the shared custom-command handler, so running the item executes that handler for
    ''' that specific custom command.
    ''' </summary>
    Friend Sub AppendCustomCommands(parent As IContextMenuItem, category As EvvaLinCommon.ManagedEnums.CustomCommandCategory, dal As IControlCenterDAL)
        ' The query is deferred. It is evaluated once by Count and again by the For Each, so the
        ' filter runs twice over ModelDepot's current CustomCommands. The "Local" value is
        ' converted to Integer and compared with the enum's underlying value.
        Dim commands = ComputerScreen.Classes.ModelDepot.Instance.CustomCommands.Values.Where(Function(r) Convert.ToInt32(r("Local")) = category)
        ' As a Static local in a module procedure, this lookup runs on the first call only. Every
        ' later call reuses the same instance, or Nothing if the first cast failed, even if the
        ' command service changes afterwards.
        Static customCommandCommand As CustomCommandCommand = TryCast(CommandServiceSingleton.Instance.GetCommand(IxbeDor.Classes.Constants.CustomCommandCommandGuid), CustomCommandCommand)
        ' The separator is added only when at least one command matches, so a category with no
        ' custom commands leaves the menu unchanged.
        If commands.Count > 0 Then parent.Children.Add(New ContextMenuSeparator)
        For Each commandRow In commands
            ' The row's ID goes into the wrapper so the shared handler can tell which custom
            ' command was chosen.
            Dim customCommandId = Convert.ToInt32(commandRow("ID"))
            parent.Children.Add(New ContextMenuItem(
                                Convert.ToString(commandRow("Name")),
                                    New CustomCommandCommandWrapper(customCommandId, dal, customCommandCommand)))
        Next
    End Sub

    ''' <summary>
    ''' Accepts any id of 1 or more. For example, 0 or -5 writes a warning naming commandName to
    ''' g_Logger and returns False, while 7 returns True with nothing logged.
    ''' </summary>
    Friend Function IsModelIdValidPositiveInteger(modelId As Integer, commandName As String) As Boolean
        If modelId < 1 Then
            g_Logger.LogEvent($"{commandName} command being cancelled because a parameter was passed in with an invalid model id.", EventLogEntryType.Warning, 1, False)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' String overload. It requires text that Integer.TryParse accepts and that parses to 1 or
    ''' more. "12" passes; "", "abc", "1.5", "0" and a value beyond Integer range all fail with the
    ''' same warning. Under TryParse's default style, surrounding spaces such as " 5 " are allowed
    ''' and pass.
    ''' </summary>
    Friend Function IsModelIdValidPositiveInteger(modelId As String, commandName As String) As Boolean
        Dim modelIdInt As Integer = 0
        If (modelId Is Nothing OrElse String.IsNullOrWhiteSpace(modelId) OrElse Not Integer.TryParse(modelId, modelIdInt) OrElse modelIdInt < 1) Then
            g_Logger.LogEvent($"{commandName} command being cancelled because a parameter was passed in with an invalid model id.", EventLogEntryType.Warning, 1, False)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Keys for the map passed to IsParameterAnAcceptableModel. No Case there handles AlertIgnored,
    ''' so an entry with that key never matches any parameter.
    ''' </summary>
    Friend Enum ModelType
        AlertAction
        AlertIgnored
        AuditAction
        Client
        Computer
        Contact
        DataView
        DataViewFolder
        Group
        Link
        Location
        MaintenanceWindow
        NetworkDevice
        RemoteAgentSchedule
        RemoteAgentTemplate
        RetiredAssets
        Script
        ScriptFolder
        Search
        SearchFolder
        Ticket
        TicketComment
        User
        UserClass
        UserFavorites
        UserFolder
        UserSettings
    End Enum

    ''' <summary>
    ''' Each dictionary value says whether a collection of that model may contain more than one
    ''' item. Entries are tried in the dictionary's enumeration order, and the first whose model
    ''' type matches the parameter, as a single object or as an IEnumerable of it, decides the
    ''' result. For example, with {Computer: False}, a single Computer with Id 7 returns True, while
    ''' a list of two Computers returns False at the collection gate.
    ''' </summary>
    Friend Function IsParameterAnAcceptableModel(parameter As Object, commandName As String, modelsAndCanEnumerate As Dictionary(Of ModelType, Boolean)) As Boolean
        For Each modelEntry In modelsAndCanEnumerate
            ' When the parameter is neither the entry's model nor a sequence of it, the If falls
            ' through without returning, and the loop moves on to the next allowed type.
            Select Case modelEntry.Key
                Case ModelType.AlertAction
                    If TypeOf parameter Is EvvaLin.Models.AlertAction Then
                        Return IsModelIdValidPositiveInteger(DirectCast(parameter, EvvaLin.Models.AlertAction).Id, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.AlertAction) Then
                        ' The collection gate runs before any item is inspected, so an empty
                        ' sequence, or several items where only one is allowed, is rejected
                        ' without writing a warning.
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of EvvaLin.Models.AlertAction))
                            ' The first item with an id below 1 ends the check, so at most one
                            ' warning is logged per call.
                            If Not IsModelIdValidPositiveInteger(item.Id, commandName) Then Return False
                        Next
                        ' Reached only when the sequence passed the gate and every id was at least
                        ' 1.
                        Return True
                    End If
                Case ModelType.AuditAction
                    If TypeOf parameter Is AuditAction Then
                        Dim audit = DirectCast(parameter, AuditAction)
                        ' AuditAction's Id is nullable. A missing Id short-circuits AndAlso, so
                        ' the result is False without calling the id check and without logging
                        ' anything.
                        Return audit.Id.HasValue AndAlso IsModelIdValidPositiveInteger(audit.Id.Value, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of AuditAction) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of AuditAction))
                            ' The same rule applies per item: the first audit action without an Id
                            ' rejects the whole collection, again without a warning.
                            If Not item.Id.HasValue OrElse Not IsModelIdValidPositiveInteger(item.Id.Value, commandName) Then Return False
                        Next
                        Return True
                    End If
                Case ModelType.Client
                    If TypeOf parameter Is EvvaLin.Models.Client Then
                        Return IsModelIdValidPositiveInteger(DirectCast(parameter, EvvaLin.Models.Client).Id, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Client) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Client))
                            If Not IsModelIdValidPositiveInteger(item.Id, commandName) Then Return False
                        Next
                        Return True
                    End If
                Case ModelType.Computer
                    If TypeOf parameter Is EvvaLin.Models.Computer Then
                        Return IsModelIdValidPositiveInteger(DirectCast(parameter, EvvaLin.Models.Computer).Id, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Computer))
                            If Not IsModelIdValidPositiveInteger(item.Id, commandName) Then Return False
                        Next
                        Return True
                    End If
                Case ModelType.Contact
                    If TypeOf parameter Is Contact Then
                        Return IsModelIdValidPositiveInteger(DirectCast(parameter, Contact).Id, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of Contact) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of Contact))
                            If Not IsModelIdValidPositiveInteger(item.Id, commandName) Then Return False
                        Next
                        Return True
                    End If
                Case ModelType.DataView
                    If TypeOf parameter Is EvvaLin.Models.DataView Then
                        Return IsModelIdValidPositiveInteger(DirectCast(parameter, EvvaLin.Models.DataView).Id, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.DataView) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of EvvaLin.Models.DataView))
                            If Not IsModelIdValidPositiveInteger(item.Id, commandName) Then Return False
                        Next
                        Return True
                    End If
                Case ModelType.DataViewFolder
                    If TypeOf parameter Is DataViewFolder Then
                        Return IsModelIdValidPositiveInteger(DirectCast(parameter, DataViewFolder).Id, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of DataViewFolder) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of DataViewFolder))
                            If Not IsModelIdValidPositiveInteger(item.Id, commandName) Then Return False
                        Next
                        Return True
                    End If
                Case ModelType.Group
                    If TypeOf parameter Is Group Then
                        Return IsModelIdValidPositiveInteger(DirectCast(parameter, Group).Id, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of Group) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of Group))
                            If Not IsModelIdValidPositiveInteger(item.Id, commandName) Then Return False
                        Next
                        Return True
                    End If
                Case ModelType.Link
                    If TypeOf parameter Is Link Then
                        Return IsModelIdValidPositiveInteger(DirectCast(parameter, Link).Id, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of Link) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of Link))
                            If Not IsModelIdValidPositiveInteger(item.Id, commandName) Then Return False
                        Next
                        Return True
                    End If
                Case ModelType.Location
                    If TypeOf parameter Is EvvaLin.Models.Location Then
                        Return IsModelIdValidPositiveInteger(DirectCast(parameter, EvvaLin.Models.Location).Id, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Location) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Location))
                            If Not IsModelIdValidPositiveInteger(item.Id, commandName) Then Return False
                        Next
                        Return True
                    End If
                Case ModelType.MaintenanceWindow
                    If TypeOf parameter Is MaintenanceWindow Then
                        Return IsModelIdValidPositiveInteger(DirectCast(parameter, MaintenanceWindow).Id, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of MaintenanceWindow) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of MaintenanceWindow))
                            If Not IsModelIdValidPositiveInteger(item.Id, commandName) Then Return False
                        Next
                        Return True
                    End If
                Case ModelType.NetworkDevice
                    If TypeOf parameter Is NetworkDevice Then
                        Return IsModelIdValidPositiveInteger(DirectCast(parameter, NetworkDevice).Id, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of NetworkDevice) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of NetworkDevice))
                            If Not IsModelIdValidPositiveInteger(item.Id, commandName) Then Return False
                        Next
                        Return True
                    End If
                ' Each branch repeats the same single-or-collection pattern. Only the model type
                ' and the id property change, so a new ModelType member needs its own Case here to
                ' ever be accepted.
                Case ModelType.RemoteAgentTemplate
                    If TypeOf parameter Is RemoteAgentTemplate Then
                        Return IsModelIdValidPositiveInteger(DirectCast(parameter, RemoteAgentTemplate).Id, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of RemoteAgentTemplate) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of RemoteAgentTemplate))
                            If Not IsModelIdValidPositiveInteger(item.Id, commandName) Then Return False
                        Next
                        Return True
                    End If
                Case ModelType.RemoteAgentSchedule
                    If TypeOf parameter Is RemoteAgentSchedule Then
                        Return IsModelIdValidPositiveInteger(DirectCast(parameter, RemoteAgentSchedule).Id, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of RemoteAgentSchedule) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of RemoteAgentSchedule))
                            If Not IsModelIdValidPositiveInteger(item.Id, commandName) Then Return False
                        Next
                        Return True
                    End If
                ' The RetiredAssets key maps to the RetiredAsset model type.
                Case ModelType.RetiredAssets
                    If TypeOf parameter Is RetiredAsset Then
                        Return IsModelIdValidPositiveInteger(DirectCast(parameter, RetiredAsset).Id, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of RetiredAsset) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of RetiredAsset))
                            If Not IsModelIdValidPositiveInteger(item.Id, commandName) Then Return False
                        Next
                        Return True
                    End If
                Case ModelType.Script
                    If TypeOf parameter Is EvvaLin.Models.Script Then
                        Return IsModelIdValidPositiveInteger(DirectCast(parameter, EvvaLin.Models.Script).Id, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Script) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Script))
                            If Not IsModelIdValidPositiveInteger(item.Id, commandName) Then Return False
                        Next
                        Return True
                    End If
                Case ModelType.ScriptFolder
                    If TypeOf parameter Is EvvaLin.Models.ScriptFolder Then
                        Return IsModelIdValidPositiveInteger(DirectCast(parameter, EvvaLin.Models.ScriptFolder).Id, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.ScriptFolder) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of EvvaLin.Models.ScriptFolder))
                            If Not IsModelIdValidPositiveInteger(item.Id, commandName) Then Return False
                        Next
                        Return True
                    End If
                Case ModelType.Search
                    If TypeOf parameter Is Search Then
                        Return IsModelIdValidPositiveInteger(DirectCast(parameter, Search).Id, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of Search) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of Search))
                            If Not IsModelIdValidPositiveInteger(item.Id, commandName) Then Return False
                        Next
                        Return True
                    End If
                Case ModelType.SearchFolder
                    If TypeOf parameter Is SearchFolder Then
                        Return IsModelIdValidPositiveInteger(DirectCast(parameter, SearchFolder).Id, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of SearchFolder) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of SearchFolder))
                            If Not IsModelIdValidPositiveInteger(item.Id, commandName) Then Return False
                        Next
                        Return True
                    End If
                Case ModelType.Ticket
                    ' Tickets come from a different model namespace and are identified by TicketId
                    ' rather than Id.
                    If TypeOf parameter Is EvvaLin.Data.Models.Ticket Then
                        Return IsModelIdValidPositiveInteger(DirectCast(parameter, EvvaLin.Data.Models.Ticket).TicketId, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Data.Models.Ticket) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of EvvaLin.Data.Models.Ticket))
                            If Not IsModelIdValidPositiveInteger(item.TicketId, commandName) Then Return False
                        Next
                        Return True
                    End If
                Case ModelType.TicketComment
                    If TypeOf parameter Is TicketComment Then
                        Return IsModelIdValidPositiveInteger(DirectCast(parameter, TicketComment).Id, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of TicketComment) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of TicketComment))
                            If Not IsModelIdValidPositiveInteger(item.Id, commandName) Then Return False
                        Next
                        Return True
                    End If
                Case ModelType.User
                    If TypeOf parameter Is EvvaLin.Models.User Then
                        Return IsModelIdValidPositiveInteger(DirectCast(parameter, EvvaLin.Models.User).Id, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.User) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of EvvaLin.Models.User))
                            If Not IsModelIdValidPositiveInteger(item.Id, commandName) Then Return False
                        Next
                        Return True
                    End If
                Case ModelType.UserClass
                    If TypeOf parameter Is UserClass Then
                        Return IsModelIdValidPositiveInteger(DirectCast(parameter, UserClass).Id, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of UserClass) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of UserClass))
                            If Not IsModelIdValidPositiveInteger(item.Id, commandName) Then Return False
                        Next
                        Return True
                    End If
                ' The UserFavorites key maps to the UserFavorite model type.
                Case ModelType.UserFavorites
                    If TypeOf parameter Is UserFavorite Then
                        Return IsModelIdValidPositiveInteger(DirectCast(parameter, UserFavorite).Id, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of UserFavorite) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of UserFavorite))
                            If Not IsModelIdValidPositiveInteger(item.Id, commandName) Then Return False
                        Next
                        Return True
                    End If
                Case ModelType.UserFolder
                    If TypeOf parameter Is UserFolder Then
                        Return IsModelIdValidPositiveInteger(DirectCast(parameter, UserFolder).Id, commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of UserFolder) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of UserFolder))
                            If Not IsModelIdValidPositiveInteger(item.Id, commandName) Then Return False
                        Next
                        Return True
                    End If
                Case ModelType.UserSettings
                    If TypeOf parameter Is UserSetting Then
                        ' User settings are not checked by their own id. They are validated by
                        ' owning user id and non-empty name and value, through
                        ' IsUserSettingModelValid.
                        Return IsUserSettingModelValid(DirectCast(parameter, UserSetting), commandName)
                    ElseIf TypeOf parameter Is IEnumerable(Of UserSetting) Then
                        If Not GenericModelCollectionCheck(parameter, modelEntry.Value, commandName) Then Return False
                        For Each item In DirectCast(parameter, IEnumerable(Of UserSetting))
                            If Not IsUserSettingModelValid(item, commandName) Then Return False
                        Next
                        Return True
                    End If
            End Select
        Next
        ' Reached when no allowed type matches the parameter. This includes a Nothing parameter,
        ' since TypeOf Nothing is never True, and an empty dictionary.
        Return False
    End Function

    ''' <summary>
    ''' Checks only the shape of a collection, not its items. The cast to IEnumerable(Of Object)
    ''' succeeds through interface covariance when the element type is a reference type. Results:
    ''' zero items gives False; three items gives False when isEnumerableAcceptable is False and
    ''' True when it is True; exactly one item gives True either way.
    ''' </summary>
    Private Function GenericModelCollectionCheck(parameter As Object, isEnumerableAcceptable As Boolean, commandName As String) As Boolean
        If Not TypeOf parameter Is IEnumerable(Of Object) Then Return False
        Dim parameterList = DirectCast(parameter, IEnumerable(Of Object))
        ' Count walks the whole sequence when multiple items are not allowed, and Any stops at the
        ' first item, so the sequence is enumerated again later by the caller's per-item loop.
        If Not parameterList.Any OrElse (Not isEnumerableAcceptable AndAlso parameterList.Count <> 1) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Requires a user id of 1 or more and a setting name and value that are neither Nothing nor
    ''' empty. Whitespace-only strings pass, because IsNullOrEmpty is used here.
    ''' </summary>
    Private Function IsUserSettingModelValid(userSetting As UserSetting, commandName As String) As Boolean
        Dim result As Boolean = True
        ' And, not AndAlso, so all three checks always run. For example, UserId 0 with an empty
        ' SettingName returns False after logging the id warning once, while UserId 4 with an
        ' empty SettingValue returns False with nothing logged.
        result = result And IsModelIdValidPositiveInteger(userSetting.UserId, commandName)
        result = result And Not String.IsNullOrEmpty(userSetting.SettingName)
        result = result And Not String.IsNullOrEmpty(userSetting.SettingValue)
        Return result
    End Function
End Module
End Namespace
