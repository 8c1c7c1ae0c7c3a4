' Builds the right-click menu for one user or a selection of users, returning a flat list of menu
' items grouped into categories. The public entry point checks the input type and stores the
' caller's user read, edit and delete rights in fields. It then calls five private category
' builders in a fixed order, adding a separator after each non-empty group and removing a trailing
' one. Each builder first re-validates the input through IsValidModelOrModels and adds built-in
' commands gated by permission checks. Most builders then append plugin items fetched from a cache
' for their category, and all labels come from the localization service singleton held in a field.
Imports IxbeDor.Integrations.Interfaces

Namespace ContextMenuService.Services
    ''' <summary>
    ''' Implements the context menu service contract for user objects. One instance can be reused
    ''' across builds because each build refreshes the permission flags before the builders run.
    ''' </summary>
    Public Class UserContextMenuService
    Implements Interfaces.IContextMenuService

#Region " Constructor "
        ''' <summary>
        ''' Nothing to set up here: the localization field is filled by its initializer, and the
        ''' permission flags keep their False defaults until the first call to
        ''' BuildContextMenuItems(model).
        ''' </summary>
        Public Sub New()

        End Sub

#End Region

#Region " Private Objects "
        ''' <summary>
        ''' Taken from the localization singleton when the instance is created. The
        ''' LocalizationService property reads it to resolve every menu label by section and key.
        ''' </summary>
        Private _localizationService As EvvaLin.Interfaces.Localization.ILocalizationService = Localization.LocalizationService.Instance
        ''' <summary>
        ''' These three flags hold permission values shared between the entry point and the
        ''' builders. All three are overwritten at the start of each BuildContextMenuItems(model)
        ''' call and otherwise keep the previous build's values. Of the builders, only the secondary
        ''' one reads a flag (_hasUserRead); the others query g_Permissions directly.
        ''' </summary>
        Private _hasUserRead As Boolean = False
        Private _hasUserEdit As Boolean = False
        Private _hasUserDelete As Boolean = False

#End Region

#Region " Private Properties "
        ''' <summary>
        ''' Single accessor through which every builder resolves its localized labels.
        ''' </summary>
        Private ReadOnly Property LocalizationService As EvvaLin.Interfaces.Localization.ILocalizationService
            Get
                Return _localizationService
            End Get
        End Property

        ''' <summary>
        ''' Constant class name placed into every logged error message so log entries can be traced
        ''' to this service.
        ''' </summary>
        Private ReadOnly Property FileName() As String
            Get
                Return "UserContextMenuService"
            End Get
        End Property

#End Region

#Region " Functions "

        ''' <summary>
        ''' Overload for callers that hold only a numeric id: it wraps the id in a new User whose Id
        ''' is the id's string form and delegates. With the default of 0 the Id becomes "0", which
        ''' still passes IsValidModel because only negative or unparsable ids are rejected. A
        ''' negative id such as -5 becomes "-5", so every category comes back empty.
        ''' </summary>
        Public Function BuildContextMenuItems(Optional id As Integer = 0) As System.Collections.Generic.List(Of IxbeDor.Interfaces.IContextMenuItem) Implements Interfaces.IContextMenuService.BuildContextMenuItems
            Return BuildContextMenuItems(New EvvaLin.Models.User() With {.Id = id.ToString})
        End Function

        Public Function BuildContextMenuItems(model As Object) As System.Collections.Generic.List(Of IxbeDor.Interfaces.IContextMenuItem) Implements Interfaces.IContextMenuService.BuildContextMenuItems
            ' Nothing, or any object that is neither a User nor a sequence of Users, fails both
            ' TypeOf tests. The error is then logged and an empty list returned before any
            ' permission is read, so the flags keep their previous values. A List(Of User) or an
            ' array of Users passes through the IEnumerable test.
            If Not (TypeOf model Is EvvaLin.Models.User OrElse TypeOf model Is IEnumerable(Of EvvaLin.Models.User)) Then
                g_Logger.LogEvent(
                    String.Format("Error in {0} performing {1}. Input parameter was not a User Model or collection of User Model.", FileName, "BuildContextMenuItems"),
                    EventLogEntryType.Error,
                    1,
                    False
                )
                ' An empty list rather than Nothing, so callers can enumerate the result on this
                ' path too.
                Return New List(Of IxbeDor.Interfaces.IContextMenuItem)()
            End If
            ' These assignments must come before the builder calls below.
            ' BuildSecondaryContextMenuCategory decides on its built-in items from _hasUserRead
            ' instead of asking g_Permissions itself.
            _hasUserRead = g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Read)
            _hasUserEdit = g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Edit)
            _hasUserDelete = g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Delete)

            ' Accumulates the final menu. It is created outside the Try so that items added before
            ' an exception are still returned after the Catch.
            Dim cachedItems As New System.Collections.Generic.List(Of IxbeDor.Interfaces.IContextMenuItem)
            Try
                ' Categories are appended in a fixed order: primary, secondary, transfer, object
                ' settings, object commands. A separator follows each of the first four only when
                ' that category produced items, so an empty category never leaves two separators
                ' side by side.
                Dim primaryItemsList As System.Collections.Generic.List(Of IxbeDor.Interfaces.IContextMenuItem) = BuildPrimaryContextMenuCategory(model)
                cachedItems.AddRange(collection:=primaryItemsList)
                If (primaryItemsList.Count > 0) Then cachedItems.Add(item:=New IxbeDor.Classes.ContextMenuSeparator)
                Dim secondaryItemsList As System.Collections.Generic.List(Of IxbeDor.Interfaces.IContextMenuItem) = BuildSecondaryContextMenuCategory(modelOrModels:=model)
                cachedItems.AddRange(collection:=secondaryItemsList)
                If secondaryItemsList.Count > 0 Then
                    cachedItems.Add(item:=New IxbeDor.Classes.ContextMenuSeparator)
                End If
                Dim transferItemsList As System.Collections.Generic.List(Of IxbeDor.Interfaces.IContextMenuItem) = BuildTransferCommandsContexttMenuCategory(modelOrModels:=model)
                cachedItems.AddRange(collection:=transferItemsList)
                If transferItemsList.Count > 0 Then
                    cachedItems.Add(item:=New IxbeDor.Classes.ContextMenuSeparator)
                End If
                Dim objectSettingsItemsList As System.Collections.Generic.List(Of IxbeDor.Interfaces.IContextMenuItem) = BuildObjectSettingsContextMenuCategory(modelOrModels:=model)
                cachedItems.AddRange(collection:=objectSettingsItemsList)
                If (objectSettingsItemsList.Count > 0) Then cachedItems.Add(item:=New IxbeDor.Classes.ContextMenuSeparator)
                ' The last category gets no separator of its own. If it is empty, the list can end
                ' with the separator of an earlier group.
                Dim objectSettingsCommandsItemsList As System.Collections.Generic.List(Of IxbeDor.Interfaces.IContextMenuItem) = BuildObjectCommandsContextMenuCategory(modelOrModels:=model)
                cachedItems.AddRange(collection:=objectSettingsCommandsItemsList)
                ' Removes that dangling separator. Example: primary gives Open and Create user,
                ' and the other four groups give nothing; the list is then [Open, Create user,
                ' separator] and becomes [Open, Create user]. If every category is empty, the
                ' Count check skips this step and an empty list is returned.
                If cachedItems.Count > 0 AndAlso (TypeOf cachedItems.Last() Is IxbeDor.Classes.ContextMenuSeparator) Then cachedItems.RemoveAt(index:=cachedItems.IndexOf(item:=cachedItems.Last))

            Catch ex As Exception
                ' Any exception from a builder, the localization service or a command lookup is
                ' logged with its message instead of being passed on. The separator trim above is
                ' then skipped, so the partial list returned can end with a separator.
                g_Logger.LogEvent(
                    String.Format("Error in {0} performing {1}: {2}", FileName, "BuildContextMenuItems", ex.Message),
                    EventLogEntryType.Error,
                    1,
                    False
                )
            End Try

            ' Returns the assembled list on both the normal path and the exception path.
            Return cachedItems
        End Function

        ''' <summary>
        ''' Produces the Open and Create user items. Unlike the secondary builder, it asks
        ''' g_Permissions directly and requires both Read and Edit; missing either one returns an
        ''' empty list. Each item receives the command resolved from its GUID and the model or
        ''' collection as its parameter.
        ''' </summary>
        Private Function BuildPrimaryContextMenuCategory(modelOrModels As Object) As System.Collections.Generic.List(Of IxbeDor.Interfaces.IContextMenuItem)
            Dim addedItems As New System.Collections.Generic.List(Of IxbeDor.Interfaces.IContextMenuItem)
            'Valid Input
            If Not IsValidModelOrModels(param:=modelOrModels) Then Return addedItems
            If Not g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Read) OrElse Not g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Edit) Then Return addedItems

            ' Both branches add the same two items. They differ only in whether the single User or
            ' the whole sequence is passed as each item's parameter.
            If TypeOf modelOrModels Is EvvaLin.Models.User Then
                addedItems.Add(item:=New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("Global", "Open", True),
                                                                                     MireVia.Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.UserOpenCommandGuid),
                                                                                     TryCast(modelOrModels, EvvaLin.Models.User),
                                                                                     False,
                                                                                     IxbeDor.Interfaces.IContextMenuItem.SubItemSelectionMode.OpenAsListItems))
                addedItems.Add(item:=New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("frmMain", "CreateUser", True),
                                                                                     MireVia.Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.UserCreateCommandGuid),
                                                                                     TryCast(modelOrModels, EvvaLin.Models.User),
                                                                                     False,
                                                                                     IxbeDor.Interfaces.IContextMenuItem.SubItemSelectionMode.OpenAsListItems))
            ElseIf TypeOf modelOrModels Is IEnumerable(Of EvvaLin.Models.User) Then
                addedItems.Add(item:=New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("Global", "Open", True),
                                                                                     MireVia.Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.UserOpenCommandGuid),
                                                                                     TryCast(modelOrModels, IEnumerable(Of EvvaLin.Models.User)),
                                                                                     False,
                                                                                     IxbeDor.Interfaces.IContextMenuItem.SubItemSelectionMode.OpenAsListItems))
                addedItems.Add(item:=New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("frmMain", "CreateUser", True),
                                                                                     MireVia.Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.UserCreateCommandGuid),
                                                                                     TryCast(modelOrModels, IEnumerable(Of EvvaLin.Models.User)),
                                                                                     False,
                                                                                     IxbeDor.Interfaces.IContextMenuItem.SubItemSelectionMode.OpenAsListItems))

            End If
            Return addedItems
        End Function

        ''' <summary>
        ''' Produces the Permissions, Tickets, Calendar and Timesheet items, gated on the stored
        ''' _hasUserRead flag, followed by plugin items registered for the secondary category.
        ''' Plugin items are appended even when the read flag is False, so this category can be
        ''' non-empty for a caller without read rights.
        ''' </summary>
        Private Function BuildSecondaryContextMenuCategory(modelOrModels As Object) As System.Collections.Generic.List(Of IxbeDor.Interfaces.IContextMenuItem)
            Dim addedItems As New System.Collections.Generic.List(Of IxbeDor.Interfaces.IContextMenuItem)
            'Valid Input
            If Not IsValidModelOrModels(modelOrModels) Then Return addedItems

            ' Relies on BuildContextMenuItems(model) having refreshed the flag. If it were reached
            ' any other way, it would see the default False or the previous build's value.
            If _hasUserRead Then
                If TypeOf modelOrModels Is EvvaLin.Models.User Then
                    addedItems.Add(item:=New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("Global", "Permissions", True),
                                                                                         MireVia.Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.OpenUserPermissionWindowCommandGuid),
                                                                                         TryCast(modelOrModels, EvvaLin.Models.User),
                                                                                         False,
                                                                                         IxbeDor.Interfaces.IContextMenuItem.SubItemSelectionMode.OpenAsListItems))
                    addedItems.Add(item:=New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("Global", "Tickets", True),
                                                                                         MireVia.Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.OpenUserTicketsCommandGuid),
                                                                                         TryCast(modelOrModels, EvvaLin.Models.User),
                                                                                         False,
                                                                                         IxbeDor.Interfaces.IContextMenuItem.SubItemSelectionMode.OpenAsListItems))
                    addedItems.Add(item:=New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("Global", "Calendar", True),
                                                                                         MireVia.Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.OpenUserCalendarCommandGuid),
                                                                                         TryCast(modelOrModels, EvvaLin.Models.User),
                                                                                         False,
                                                                                         IxbeDor.Interfaces.IContextMenuItem.SubItemSelectionMode.OpenAsListItems))
                    addedItems.Add(item:=New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("Global", "Timesheet", True),
                                                                                         MireVia.Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.OpenUserTimesheetCommandGuid),
                                                                                         TryCast(modelOrModels, EvvaLin.Models.User),
                                                                                         False,
                                                                                         IxbeDor.Interfaces.IContextMenuItem.SubItemSelectionMode.OpenAsListItems))
                ElseIf TypeOf modelOrModels Is IEnumerable(Of EvvaLin.Models.User) Then
                    addedItems.Add(item:=New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("Global", "Permissions", True),
                                                                                         MireVia.Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.OpenUserPermissionWindowCommandGuid),
                                                                                         TryCast(modelOrModels, IEnumerable(Of EvvaLin.Models.User)),
                                                                                         False,
                                                                                         IxbeDor.Interfaces.IContextMenuItem.SubItemSelectionMode.OpenAsListItems))
                    addedItems.Add(item:=New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("Global", "Tickets", True),
                                                                                         MireVia.Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.OpenUserTicketsCommandGuid),
                                                                                         TryCast(modelOrModels, IEnumerable(Of EvvaLin.Models.User)),
                                                                                         False,
                                                                                         IxbeDor.Interfaces.IContextMenuItem.SubItemSelectionMode.OpenAsListItems))
                    addedItems.Add(item:=New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("Global", "Calendar", True),
                                                                                         MireVia.Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.OpenUserCalendarCommandGuid),
                                                                                         TryCast(modelOrModels, IEnumerable(Of EvvaLin.Models.User)),
                                                                                         False,
                                                                                         IxbeDor.Interfaces.IContextMenuItem.SubItemSelectionMode.OpenAsListItems))
                    addedItems.Add(item:=New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("Global", "Timesheet", True),
                                                                                         MireVia.Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.OpenUserTimesheetCommandGuid),
                                                                                         TryCast(modelOrModels, IEnumerable(Of EvvaLin.Models.User)),
                                                                                         False,
                                                                                         IxbeDor.Interfaces.IContextMenuItem.SubItemSelectionMode.OpenAsListItems))
                End If
            End If

            ' Plugin items are looked up by the User item type and the secondary category
            ' constant. The single User or the sequence is passed on, matching what was received.
            Dim additionalItems As IEnumerable(Of IxbeDor.Interfaces.IContextMenuItem) = Nothing
            If TypeOf modelOrModels Is EvvaLin.Models.User Then
                additionalItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.User, IxbeDor.Classes.Constants.ClientContextMenuSecondaryCategory, TryCast(modelOrModels, EvvaLin.Models.User))
            ElseIf TypeOf modelOrModels Is System.Collections.Generic.IEnumerable(Of EvvaLin.Models.User) Then
                additionalItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.User, IxbeDor.Classes.Constants.ClientContextMenuSecondaryCategory, TryCast(modelOrModels, IEnumerable(Of EvvaLin.Models.User)))
            End If
            ' Checks for a Nothing result before counting and appending. Count here works on an
            ' IEnumerable, so it may walk the sequence.
            If (additionalItems IsNot Nothing) AndAlso additionalItems.Count > 0 Then
                addedItems.AddRange(collection:=additionalItems)
            End If
            Return addedItems
        End Function

        ''' <summary>
        ''' Produces the transfer group: a Duplicate item when the caller has both Edit and Read,
        ''' and a Send to parent whenever Edit is held. Plugin items for the transfer category
        ''' follow. Without Edit, only plugin items can appear.
        ''' </summary>
        Private Function BuildTransferCommandsContexttMenuCategory(modelOrModels As Object) As System.Collections.Generic.List(Of IxbeDor.Interfaces.IContextMenuItem)
            Dim addedItems As New System.Collections.Generic.List(Of IxbeDor.Interfaces.IContextMenuItem)

            'Valid Input
            If Not IsValidModelOrModels(modelOrModels) Then Return addedItems

            ' Edit is the outer gate for both built-in items. Read is an extra requirement only
            ' for Duplicate.
            If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Edit) Then
                If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Read) Then
                    If TypeOf modelOrModels Is EvvaLin.Models.User Then
                        addedItems.Add(item:=New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("Global", "Duplicate", True),
                                                                                             MireVia.Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.CopyUserCommandGuid),
                                                                                             TryCast(modelOrModels, EvvaLin.Models.User),
                                                                                             False,
                                                                                             IxbeDor.Interfaces.IContextMenuItem.SubItemSelectionMode.OpenAsListItems))
                    ElseIf TypeOf modelOrModels Is IEnumerable(Of EvvaLin.Models.User) Then
                        addedItems.Add(item:=New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("Global", "Duplicate", True),
                                                                                             MireVia.Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.CopyUserCommandGuid),
                                                                                             TryCast(modelOrModels, IEnumerable(Of EvvaLin.Models.User)),
                                                                                             False,
                                                                                             IxbeDor.Interfaces.IContextMenuItem.SubItemSelectionMode.OpenAsListItems))
                    End If
                End If

                'MoveUserTo
                Dim moveToItem As IxbeDor.Classes.ContextMenuItem = New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("ContextMenu", "SendTo", True),
                                                                                                                                  Nothing,
                                                                                                                                  Nothing,
                                                                                                                                  False,
                                                                                                                                  IxbeDor.Interfaces.IContextMenuItem.SubItemSelectionMode.OpenAsListItems)

                ' The Send to parent has no command and no parameter of its own; it holds a single
                ' User folder child that carries the command and the model. That command comes
                ' from CommandServiceSingleton by key and is cast with TryCast to
                ' IPermissionCommand. A command of any other type leaves the child with Nothing as
                ' its command.
                If TypeOf modelOrModels Is EvvaLin.Models.User Then
                    moveToItem.Children.Add(New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("Global", "UserFolder", True),
                                                                          TryCast(MireVia.Commands.CommandServiceSingleton.Instance.GetCommand(IxbeDor.Classes.Constants.SendToUserFolder), IxbeDor.Interfaces.IPermissionCommand),
                                                                          TryCast(modelOrModels, EvvaLin.Models.User),
                                                                          False,
                                                                          IxbeDor.Interfaces.IContextMenuItem.SubItemSelectionMode.OpenAsListItems),
                                                                          False)
                ElseIf TypeOf modelOrModels Is IEnumerable(Of EvvaLin.Models.User) Then
                    moveToItem.Children.Add(New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("Global", "UserFolder", True),
                                                                          TryCast(MireVia.Commands.CommandServiceSingleton.Instance.GetCommand(IxbeDor.Classes.Constants.SendToUserFolder), IxbeDor.Interfaces.IPermissionCommand),
                                                                          TryCast(modelOrModels, IEnumerable(Of EvvaLin.Models.User)),
                                                                          False,
                                                                          IxbeDor.Interfaces.IContextMenuItem.SubItemSelectionMode.OpenAsListItems),
                                                                          False)
                End If
                ' The parent is added after its child list is filled in one of the two type
                ' branches. One of those branches always runs here, because IsValidModelOrModels
                ' has already passed.
                addedItems.Add(item:=moveToItem)
            End If

            ' Same plugin lookup as in the secondary group, using the transfer category constant.
            ' It runs whether or not Edit is held.
            Dim additionalItems As IEnumerable(Of IxbeDor.Interfaces.IContextMenuItem) = Nothing
            If TypeOf modelOrModels Is EvvaLin.Models.User Then
                additionalItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.User, IxbeDor.Classes.Constants.ClientContextMenuTransferCommandCategory, TryCast(modelOrModels, EvvaLin.Models.User))
            ElseIf TypeOf modelOrModels Is System.Collections.Generic.IEnumerable(Of EvvaLin.Models.User) Then
                additionalItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.User, IxbeDor.Classes.Constants.ClientContextMenuTransferCommandCategory, TryCast(modelOrModels, IEnumerable(Of EvvaLin.Models.User)))
            End If
            If (additionalItems IsNot Nothing) AndAlso additionalItems.Count > 0 Then
                addedItems.AddRange(collection:=additionalItems)
            End If

            Return addedItems
        End Function

        ''' <summary>
        ''' Adds no built-in items: the object settings group consists only of plugin items cached
        ''' for that category. It is therefore empty when none are registered or when the input
        ''' fails validation.
        ''' </summary>
        Private Function BuildObjectSettingsContextMenuCategory(modelOrModels As Object) As System.Collections.Generic.List(Of IxbeDor.Interfaces.IContextMenuItem)
            Dim addedItems As New System.Collections.Generic.List(Of IxbeDor.Interfaces.IContextMenuItem)

            'Valid Input
            If Not IsValidModelOrModels(modelOrModels) Then Return addedItems

            Dim additionalItems As IEnumerable(Of IxbeDor.Interfaces.IContextMenuItem) = Nothing
            If TypeOf modelOrModels Is EvvaLin.Models.User Then
                additionalItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.User, IxbeDor.Classes.Constants.ClientContextMenuObjectSettingsCategory, TryCast(modelOrModels, EvvaLin.Models.User))
            ElseIf TypeOf modelOrModels Is System.Collections.Generic.IEnumerable(Of EvvaLin.Models.User) Then
                additionalItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.User, IxbeDor.Classes.Constants.ClientContextMenuObjectSettingsCategory, TryCast(modelOrModels, IEnumerable(Of EvvaLin.Models.User)))
            End If
            If (additionalItems IsNot Nothing) AndAlso additionalItems.Count > 0 Then
                addedItems.AddRange(collection:=additionalItems)
            End If
            Return addedItems
        End Function

        ''' <summary>
        ''' Produces the Delete item and requires both Read and Delete from g_Permissions. Unlike
        ''' most other builders, it appends no plugin items. As the last group, it is never followed
        ''' by a separator.
        ''' </summary>
        Private Function BuildObjectCommandsContextMenuCategory(modelOrModels As Object) As System.Collections.Generic.List(Of IxbeDor.Interfaces.IContextMenuItem)
            Dim addedItems As New System.Collections.Generic.List(Of IxbeDor.Interfaces.IContextMenuItem)

            'Valid Input
            If Not IsValidModelOrModels(modelOrModels) Then Return addedItems

            If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Read) AndAlso g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Delete) Then
                If TypeOf modelOrModels Is EvvaLin.Models.User Then
                    addedItems.Add(item:=New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("Global", "Delete", True),
                                                                                         MireVia.Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.UserDeleteCommandGuid),
                                                                                         TryCast(modelOrModels, EvvaLin.Models.User),
                                                                                         False,
                                                                                         IxbeDor.Interfaces.IContextMenuItem.SubItemSelectionMode.OpenAsListItems))

                ElseIf TypeOf modelOrModels Is IEnumerable(Of EvvaLin.Models.User) Then
                    addedItems.Add(item:=New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("Global", "Delete", True),
                                                                                         MireVia.Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.UserDeleteCommandGuid),
                                                                                         TryCast(modelOrModels, IEnumerable(Of EvvaLin.Models.User)),
                                                                                         False,
                                                                                         IxbeDor.Interfaces.IContextMenuItem.SubItemSelectionMode.OpenAsListItems))
                End If
            End If

            Return addedItems
        End Function

        ''' <summary>
        ''' Accepts a User only when its Id string parses as an Integer that is zero or greater. For
        ''' example "12" passes, while "-3", "abc", an empty string or a value beyond the Integer
        ''' range fails and logs an error. Every builder revalidates, so an invalid single user is
        ''' logged once per builder, five times in one menu build.
        ''' </summary>
        Private Function IsValidModel(model As EvvaLin.Models.User) As Boolean
            ' -1 is only a starting value. TryParse overwrites it and sets 0 on failure, which is
            ' why the parse result is tested separately from the range.
            Dim userId As Integer = -1
            If (Not Integer.TryParse(s:=model.Id, result:=userId)) OrElse (userId < 0) Then
                g_Logger.LogEvent(
                    String.Format("{0} receieved a model with an invalid Id (less than 0). Unable to create context menu.", FileName),
                    EventLogEntryType.Error,
                    1,
                    False
                )
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Returns True for a valid single User, or for a sequence in which every User is valid and
        ''' at least one exists. An empty sequence fails because hasUsers stays False, and any other
        ''' type falls through to False.
        ''' </summary>
        Private Function IsValidModelOrModels(param As Object) As Boolean
            If TypeOf param Is EvvaLin.Models.User Then
                Return IsValidModel(model:=CType(param, EvvaLin.Models.User))
            ElseIf TypeOf param Is System.Collections.Generic.IEnumerable(Of EvvaLin.Models.User) Then
                Dim hasUsers As Boolean = False
                ' Stops at the first invalid entry. In a sequence of three users whose second Id
                ' is "-1", only that user is logged and the third is never examined. Each builder
                ' that calls this method enumerates the sequence again.
                For Each userModel As EvvaLin.Models.User In CType(param, System.Collections.Generic.IEnumerable(Of EvvaLin.Models.User))
                    If Not IsValidModel(userModel) Then Return False
                    hasUsers = True
                Next
                If hasUsers Then Return True
            End If
            Return False
        End Function

#End Region

    End Class
End Namespace
