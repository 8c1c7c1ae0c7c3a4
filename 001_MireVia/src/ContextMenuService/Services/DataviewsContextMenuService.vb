' Builds the context menu for one or more dataviews by putting five groups together in a fixed
' order: an Open command, three groups of plugin items read from a cache by category, and a Delete
' command. Each private builder returns its own list. The public entry point joins those lists,
' adds a separator after each non-empty group except the last, and then drops a separator left at
' the end. Permission checks decide whether Open and Delete appear, while the plugin groups depend
' only on what the cache returns. If an exception occurs, it is logged and the items gathered up
' to that point are returned.
Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports EvvaLin.Interfaces.Localization
Imports EvvaLinCommon
Imports IxbeDor.Classes
Imports IxbeDor.Interfaces
Imports MireVia.Commands
Imports MireVia.ContextMenuService.Interfaces

Namespace ContextMenuService.Services
    Public Class DataviewsContextMenuService
        Implements IContextMenuService

        Public Sub New()
            ' The localization service is read once from the shared instance at construction and
            ' used for the Open and Delete captions.
            _localizationService = Global.MireVia.Localization.LocalizationService.Instance
        End Sub

        Private ReadOnly _localizationService As ILocalizationService

        Private ReadOnly Property LocalizationService() As ILocalizationService
            Get
                Return _localizationService
            End Get
        End Property

        ''' <summary>
        ''' Wraps the integer in a one-element list holding a DataView whose Id is its string form,
        ''' so id 42 becomes Id "42" and the default gives "0". A list is not an Integer, so the
        ''' call goes to the Object overload.
        ''' </summary>
        Public Function BuildContextMenuItems(Optional id As Integer = 0) As List(Of IContextMenuItem) Implements IContextMenuService.BuildContextMenuItems
            Return BuildContextMenuItems(New List(Of EvvaLin.Models.DataView) From {
                                    New EvvaLin.Models.DataView With {.Id = id.ToString}
                                  })
        End Function

        Public Function BuildContextMenuItems(model As Object) As List(Of IContextMenuItem) Implements IContextMenuService.BuildContextMenuItems
            ' Only a single DataView or an enumerable of DataView is accepted. Nothing or any
            ' other type returns an empty list before any permission check or cache lookup runs.
            If model Is Nothing OrElse
               (Not (TypeOf (model) Is IEnumerable(Of EvvaLin.Models.DataView)) AndAlso
                 Not (TypeOf (model) Is EvvaLin.Models.DataView)) Then

                Return New List(Of IContextMenuItem)()
            End If

            Dim contextMenuItems As New List(Of IContextMenuItem)()
            Dim primaryItems As List(Of IContextMenuItem)
            Dim secondaryItems As List(Of IContextMenuItem)
            Dim transferItems As List(Of IContextMenuItem)
            Dim objSettingsItems As List(Of IContextMenuItem)
            Dim objCommandItems As List(Of IContextMenuItem)

            Try

                ' BuildPrimaryContextMenuCategory
                primaryItems = BuildPrimaryContextMenuCategory(model)
                contextMenuItems.AddRange(primaryItems)
                ' The separator is added only when the group had items, so an empty category never
                ' produces two separators in a row.
                If (primaryItems.Count > 0) Then contextMenuItems.Add(New ContextMenuSeparator())

                ' BuildSecondaryContextMenuCategory
                secondaryItems = BuildSecondaryContextMenuCategory(model)
                contextMenuItems.AddRange(secondaryItems)
                If (secondaryItems.Count > 0) Then contextMenuItems.Add(New ContextMenuSeparator())

                ' BuildTransferCommandsContextMenuCategory
                transferItems = BuildTransferCommandsContextMenuCategory(model)
                contextMenuItems.AddRange(transferItems)
                If (transferItems.Count > 0) Then contextMenuItems.Add(New ContextMenuSeparator())

                ' BuildObjectSettingsContextMenuCategory
                objSettingsItems = BuildObjectSettingsContextMenuCategory(model)
                contextMenuItems.AddRange(objSettingsItems)
                If (objSettingsItems.Count > 0) Then contextMenuItems.Add(New ContextMenuSeparator())

                ' Object Commands
                objCommandItems = BuildObjectCommandsContextMenuCategory(model)
                ' No separator follows the last group, so nothing has to be trimmed when this
                ' group has items.
                contextMenuItems.AddRange(objCommandItems)

                ' Remove the last ContextMenuSeparator if it's there
                If (contextMenuItems.Count > 0 AndAlso TypeOf contextMenuItems.Last() Is ContextMenuSeparator) Then
                    ' When the object-command group is empty, the list ends with the separator
                    ' added after the settings group, and this step removes it. If every group is
                    ' empty, the list stays empty.
                    contextMenuItems.RemoveAt(contextMenuItems.IndexOf(contextMenuItems.Last()))
                End If

            Catch ex As Exception
                ' Because the list is filled step by step, a failure in a later group still
                ' returns the groups already added, and the error message is logged.
                g_Logger.LogEvent(String.Format("Error in DataviewsContextMenuService performing {0}: {1}", "BuildContextMenuItems", ex.Message), EventLogEntryType.Error, 1, False)
            End Try

            Return contextMenuItems
        End Function

        Private Function BuildPrimaryContextMenuCategory(parameter As Object) As List(Of IContextMenuItem)

            Dim primaryItems As New List(Of IContextMenuItem)()

            ' primaryItems
            If (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.DataView_Visible) OrElse g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Reports)) Then
                ' Add Open contextitem
                primaryItems.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Open", True), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.OpenDataviewCommandGuid), parameter, False, IContextMenuItem.SubItemSelectionMode.None))
            End If

            Return primaryItems

        End Function

        Private Function BuildSecondaryContextMenuCategory(parameter As Object) As List(Of IContextMenuItem)

            Dim secondaryItems As New List(Of IContextMenuItem)()

            ' secondaryItems
            Dim pluginItems As IEnumerable(Of IContextMenuItem) = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Dataview, IxbeDor.Classes.Constants.ClientContextMenuSecondaryCategory, parameter)

            ' A null or empty result leaves the list empty, which stops the caller from adding a
            ' separator.
            If (pluginItems IsNot Nothing AndAlso pluginItems.Count() > 0) Then secondaryItems.AddRange(pluginItems)

            Return secondaryItems

        End Function

        Private Function BuildTransferCommandsContextMenuCategory(parameter As Object) As List(Of IContextMenuItem)

            Dim transferItems As New List(Of IContextMenuItem)()

            ' transferItems
            Dim pluginItems As IEnumerable(Of IContextMenuItem) = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Dataview, IxbeDor.Classes.Constants.ClientContextMenuTransferCommandCategory, parameter)

            If (pluginItems IsNot Nothing AndAlso pluginItems.Count() > 0) Then transferItems.AddRange(pluginItems)

            Return transferItems

        End Function

        Private Function BuildObjectSettingsContextMenuCategory(parameter As Object) As List(Of IContextMenuItem)

            Dim objSettingsItems As New List(Of IContextMenuItem)()

            ' objSettingsItems
            Dim pluginItems As IEnumerable(Of IContextMenuItem) = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Dataview, IxbeDor.Classes.Constants.ClientContextMenuObjectSettingsCategory, parameter)

            If (pluginItems IsNot Nothing AndAlso pluginItems.Count() > 0) Then objSettingsItems.AddRange(pluginItems)

            Return objSettingsItems

        End Function

        Private Function BuildObjectCommandsContextMenuCategory(parameter As Object) As List(Of IContextMenuItem)

            Dim objectCommandItems As New List(Of IContextMenuItem)()

            ' objectCommandItems
            If (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ltOperations_Dataviews_Delete)) Then
                ' Delete needs the dataview delete permission. The command is fetched directly and
                ' cast with TryCast, so a command that is not an IPermissionCommand reaches the
                ' item as Nothing.
                objectCommandItems.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Delete", True), TryCast(CommandServiceSingleton.Instance.GetCommand(IxbeDor.Classes.Constants.DeleteDataviewCommandGuid), IPermissionCommand), parameter, False, IContextMenuItem.SubItemSelectionMode.None))
            End If

            Return objectCommandItems

        End Function

    End Class
End Namespace
