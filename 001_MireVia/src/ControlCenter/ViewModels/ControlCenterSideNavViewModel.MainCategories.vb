' Builds three top-level side-navigation categories, Automation, Tools and Service Desk, each of
' which pairs a localized header with a fixed Guid. Each builder reads g_Permissions to decide
' which entries to create, collects them in a flat list, appends the plugin items the caller
' passes in, sorts the list by Header and only then attaches each entry to the category's
' Children. The Tools builder also reads the installed plugins in ObjPlugin.ControlCenterPlugins
' and the _ltPluginGUIDs list, and the Service Desk builder queries _dal. Any exception inside a
' builder is logged and the builder returns Nothing, so callers must handle a missing category.
Imports EvvaLin.Interfaces.Localization
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Controls.CategoryExplorer.Classes
Imports IxbeDor.Controls.CategoryExplorer.Interfaces
Imports IxbeDor.Interfaces
Imports MireVia.ControlCenter
Imports MireVia.ControlCenter.Classes

Namespace ControlCenter.ViewModels
    Partial Public Class ControlCenterSideNavViewModel
        Inherits ViewModelBase

#Region " Private Members "
#End Region

        Private Function BuildAutomationCategory(userId As Integer, pluginCategoryItems As List(Of ICategoryItem)) As ICategory
            Try
                ' The category is created first but returned only after every child is attached,
                ' so an exception anywhere below yields Nothing rather than a partly filled
                ' category.
                Dim automationCategory = New Category(LocalizationService.GetString("Global", "Automation", True), Classes.Constants.AutomationCategoryGuid, Nothing, Guid.Empty, 169, Nothing, False)

                'Create a new ICategoryItem that we will then popluate with our ICategoryObjects
                Dim automationCategoryItems = New List(Of ICategoryItem)

                ' Either permission is enough for Dataviews; because OrElse short-circuits,
                ' ControlCenterSetup is consulted only when DataView is denied.
                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.DataView) OrElse g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ControlCenterSetup) Then
                    automationCategoryItems.Add(New CategoryItem(LocalizationService.GetString("Global", "Dataviews", True), Constants.DataviewsGuid, PresentDataviewsContentCommand, Nothing))

                End If

                'see if user has rights to see monitors
                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ViewMonitor) Then
                    ' Each entry carries the command it runs when chosen; the last constructor
                    ' argument is left as Nothing for every built-in entry here.
                    automationCategoryItems.Add(New CategoryItem(LocalizationService.GetString("Global", "Monitors", True), Constants.ViewMonitorsGuid, LaunchMonitorsWindowCommand, Nothing))

                End If

                ' Patch Manager depends on its own permission alone and is never nested under a
                ' parent entry.
                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ViewPatchManager) Then
                    automationCategoryItems.Add(New CategoryItem(LocalizationService.GetString("Global", "PatchManager", True), Constants.PatchManagerGuid, LaunchPatchManagerWindowCommand, Nothing))

                End If

                ' Schedules is gated by UpdateAgentTemplates, the same permission that later adds
                ' Agent Templates under Templates, so a user sees both entries or neither.
                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UpdateAgentTemplates) Then
                    automationCategoryItems.Add(New CategoryItem(LocalizationService.GetString("Global", "Schedules", True), Constants.SchedulesGuid, LaunchSchedulesWindowCommand, Nothing))

                End If

                'Define our Scripts top-level menu item which has no Command
                Dim scriptsCategoryItem = New CategoryItem(LocalizationService.GetString("Global", "Scripts", True), Constants.ScriptsGuid, Nothing, Nothing)

                ' The Scripts parent is only a container with no command of its own; whether it
                ' appears depends on which children were added below.
                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageScripts) Then
                    scriptsCategoryItem.Children.Add(New CategoryItem(LocalizationService.GetString("Global", "ScheduledScripts", True), Constants.ScheduledScriptsGuid, LaunchScheduledScriptsWindowCommand, Nothing), False)
                End If

                ' Both Scripts children need ManageScripts, so a user holding it gets the parent
                ' with two children, and a user without it gets no Scripts entry at all.
                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageScripts) Then
                    ' The header joins two separately localized words with a space in fixed order,
                    ' "View" then "Scripts", whatever the display language.
                    scriptsCategoryItem.Children.Add(New CategoryItem(($"{LocalizationService.GetString("Global", "View", True)} {LocalizationService.GetString("Global", "Scripts", True)}"), Constants.ViewScriptsGuid, PresentScriptsContentCommand, Nothing), False)
                End If

                'Check if our Scripts top-level menu item has any children underneath
                If scriptsCategoryItem.Children.Count > 0 Then
                    'we do, so add the Scripts top-level menu item to our ICategoryItem collection
                    automationCategoryItems.Add(scriptsCategoryItem)
                End If

                ' No permission is checked for Searches, so both of its children are always added
                ' and the parent always passes the child-count test below.
                Dim searchesCategoryItem = New CategoryItem(LocalizationService.GetString("Global", "Searches", True), Constants.SearchesGuid, Nothing, Nothing)

                ' Headers under a parent keep the order they are added in; only the top-level list
                ' is sorted later.
                searchesCategoryItem.Children.Add(New CategoryItem(($"{LocalizationService.GetString("Global", "Advanced", True)} {LocalizationService.GetString("Global", "Searches", True)}"), Constants.AdvancedSearchesGuid, LaunchAdvancedSearchWindowCommand, Nothing), False)
                searchesCategoryItem.Children.Add(New CategoryItem(($"{LocalizationService.GetString("Global", "View", True)} {LocalizationService.GetString("Global", "Searches", True)}"), Constants.SearchesGuid, PresentSearchesContentCommand, Nothing), False)

                'Check if our Searches top-level menu item has any children underneath
                If searchesCategoryItem.Children.Count > 0 Then
                    'we do, so add the Searches top-level menu item to our ICategoryItem collection
                    automationCategoryItems.Add(searchesCategoryItem)
                End If

                'Check for top level Templates menu access
                Dim alertTemplates = g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UpdateAlertTemplates)
                ' The template permissions are read once into locals because they are tested both
                ' in the combined condition and again per child.
                Dim agentTemplates = g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UpdateAgentTemplates)
                Dim probeTemplates = g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ProbeTemplates)
                ' ManageAlertTemplates is not part of the combined test below; it only decides
                ' whether the Alert Templates child is created.
                Dim manageAlertTemplates = g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageAlertTemplates)

                'Verify if we have access to any of the Templates, we may not
                If agentTemplates OrElse alertTemplates OrElse probeTemplates Then
                    ' Unlike Scripts and Searches, Templates is added without checking how many
                    ' children it ends up with.
                    Dim templatesCategoryItem = New CategoryItem(LocalizationService.GetString("Global", "Templates", True), Constants.TemplatesGuid, Nothing, Nothing)

                    'If we do, start adding the sub menus based on existing permission
                    If agentTemplates Then
                        templatesCategoryItem.Children.Add(New CategoryItem(LocalizationService.GetString("Global", "AgentTemplates", True), Constants.AgentTemplatesGuid, LaunchAgentTemplatesWindowCommand, Nothing), False)
                    End If

                    If alertTemplates Then
                        ' Alert Templates requires both UpdateAlertTemplates and
                        ' ManageAlertTemplates.
                        If manageAlertTemplates Then
                            templatesCategoryItem.Children.Add(New CategoryItem(LocalizationService.GetString("Global", "AlertTemplates", True), Constants.AlertTemplatesGuid, LaunchAlertTemplatesWindowCommand, Nothing), False)
                        End If
                    End If

                    If probeTemplates Then
                        templatesCategoryItem.Children.Add(New CategoryItem(LocalizationService.GetString("Global", "ProbeTemplates", True), Constants.ProbeTemplatesGuid, LaunchProbeTemplatesWindowCommand, Nothing), False)
                    End If

                    'Add the Templates top level category
                    automationCategoryItems.Add(templatesCategoryItem)
                End If

                'Finally, add our plugin categories
                For Each categoryItem As ICategoryItem In pluginCategoryItems
                    ' Plugin items are taken as given, with no permission check here, and are
                    ' sorted together with the built-in entries.
                    automationCategoryItems.Add(categoryItem)
                Next

                ' Sorting uses the localized Header, so the order can change with the language;
                ' OrderBy is stable, so entries with equal headers keep the order they were added
                ' in.
                For Each automationCategoryItem In automationCategoryItems.OrderBy(Function(x) x.Header)
                    automationCategory.Children.Add(automationCategoryItem, False)
                Next

                Return automationCategory

            Catch exception As Exception
                LogEvent($"Error in BuildAutomationCategory: {exception.Message}")
            End Try
            ' Reached only when the Try block threw, after the error has been logged.
            Return Nothing
        End Function

        Private Function BuildToolsCategory(userId As Integer, pluginCategoryItems As List(Of ICategoryItem)) As ICategory
            Try
                ' The Tools category holds no built-in entries; everything in it comes from
                ' plugins, either from known plugin Guids, from the caller, or from the remaining
                ' installed plugins.
                Dim toolsCategory = New Category(LocalizationService.GetString("Global", "Tools", True), Constants.ToolsCategoryGuid, Nothing, Guid.Empty, 258, Nothing, False)

                'Create a new ICategoryItem that we will then popluate with our ICategoryObjects
                Dim toolsCategoryItems = New List(Of ICategoryItem)

                ' ContainsKey is tested first, and AndAlso skips the rest when the plugin is not
                ' installed, so the dictionary lookup inside cannot fail for a missing key.
                If ObjPlugin.ControlCenterPlugins.ContainsKey(Constants.DeploymentManagerGuid) AndAlso
                    g_Permissions.PluginAccess(Constants.DeploymentManagerGuid) Then
                    Dim pluginItem = ObjPlugin.ControlCenterPlugins(Constants.DeploymentManagerGuid)

                    ' IsMenu2 chooses which builder turns the plugin's menu into category items;
                    ' either builder may return Nothing, which the next check guards against.
                    Dim iMenuCategoryItems = If(pluginItem.IsMenu2, BuildIMenu2CategoryItems(pluginItem), BuildIMenuCategoryItems(pluginItem))

                    If iMenuCategoryItems IsNot Nothing Then
                        For Each iMenuCategoryItem In iMenuCategoryItems
                            toolsCategoryItems.Add(iMenuCategoryItem)
                        Next
                    End If
                End If

                If ObjPlugin.ControlCenterPlugins.ContainsKey(Constants.LicenseManagerGuid) AndAlso
                    g_Permissions.PluginAccess(Constants.LicenseManagerGuid) Then
                    Dim pluginItem = ObjPlugin.ControlCenterPlugins(Constants.LicenseManagerGuid)

                    ' License Manager follows the same pattern: installed, PluginAccess granted,
                    ' then its menu items are flattened into the Tools list.
                    Dim iMenuCategoryItems = If(pluginItem.IsMenu2, BuildIMenu2CategoryItems(pluginItem), BuildIMenuCategoryItems(pluginItem))

                    If iMenuCategoryItems IsNot Nothing Then
                        For Each iMenuCategoryItem In iMenuCategoryItems
                            toolsCategoryItems.Add(iMenuCategoryItem)
                        Next
                    End If
                End If

                ' Report Center additionally requires the ControlCenterSetup system permission
                ' before the plugin checks are evaluated.
                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ControlCenterSetup) AndAlso
                    ObjPlugin.ControlCenterPlugins.ContainsKey(Constants.ReportCenterGuid) AndAlso
                    g_Permissions.PluginAccess(Constants.ReportCenterGuid) Then
                    Dim pluginItem = ObjPlugin.ControlCenterPlugins(Constants.ReportCenterGuid)

                    ' The items are added one by one rather than as a single nested entry, so they
                    ' appear as top-level Tools entries and are sorted with the rest.
                    Dim iMenuCategoryItems = If(pluginItem.IsMenu2, BuildIMenu2CategoryItems(pluginItem), BuildIMenuCategoryItems(pluginItem))

                    If iMenuCategoryItems IsNot Nothing Then
                        For Each iMenuCategoryItem In iMenuCategoryItems
                            toolsCategoryItems.Add(iMenuCategoryItem)
                        Next
                    End If
                End If

                ' Standards and Health needs only installation and PluginAccess.
                If ObjPlugin.ControlCenterPlugins.ContainsKey(Constants.StandardsAndHealthGuid) AndAlso
                        g_Permissions.PluginAccess(Constants.StandardsAndHealthGuid) Then
                    Dim pluginItem = ObjPlugin.ControlCenterPlugins(Constants.StandardsAndHealthGuid)

                    Dim iMenuCategoryItems = If(pluginItem.IsMenu2, BuildIMenu2CategoryItems(pluginItem), BuildIMenuCategoryItems(pluginItem))

                    If iMenuCategoryItems IsNot Nothing Then
                        For Each iMenuCategoryItem In iMenuCategoryItems
                            toolsCategoryItems.Add(iMenuCategoryItem)
                        Next
                    End If
                End If

                ' Service Tickets needs three system permissions as well as the plugin being
                ' installed and accessible; all five tests must pass.
                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ControlCenterServiceDesk) AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.TicketsTab) AndAlso
                    g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ServiceTickets) AndAlso ObjPlugin.ControlCenterPlugins.ContainsKey(Constants.ServiceTicketsGuid) AndAlso
                    g_Permissions.PluginAccess(Constants.ServiceTicketsGuid) Then
                    Dim pluginItem = ObjPlugin.ControlCenterPlugins(Constants.ServiceTicketsGuid)

                    Dim iMenuCategoryItems = If(pluginItem.IsMenu2, BuildIMenu2CategoryItems(pluginItem), BuildIMenuCategoryItems(pluginItem))

                    If iMenuCategoryItems IsNot Nothing Then
                        For Each iMenuCategoryItem In iMenuCategoryItems
                            toolsCategoryItems.Add(iMenuCategoryItem)
                        Next
                    End If
                End If

                ' The session window plugin uses the same installation and PluginAccess test as
                ' the other named plugins.
                If ObjPlugin.ControlCenterPlugins.ContainsKey(Constants.ScreenConnectSessionWindowGuid) AndAlso g_Permissions.PluginAccess(Constants.ScreenConnectSessionWindowGuid) Then
                    Dim pluginItem = ObjPlugin.ControlCenterPlugins(Constants.ScreenConnectSessionWindowGuid)

                    Dim iMenuCategoryItems = If(pluginItem.IsMenu2, BuildIMenu2CategoryItems(pluginItem), BuildIMenuCategoryItems(pluginItem))

                    If iMenuCategoryItems IsNot Nothing Then
                        For Each iMenuCategoryItem In iMenuCategoryItems
                            toolsCategoryItems.Add(iMenuCategoryItem)
                        Next
                    End If
                End If

                'add our plugin categories
                For Each categoryItem As ICategoryItem In pluginCategoryItems
                    ' Caller-supplied items are added after the named plugins, but the final sort
                    ' removes any effect of this ordering.
                    toolsCategoryItems.Add(categoryItem)
                Next

                'lastly add any other plugin categories that may remain...
                For Each pluginToolCategoryItem In ObjPlugin.ControlCenterPlugins.Keys
                    ' This loop visits every installed plugin, including those handled above; only
                    ' the _ltPluginGUIDs test, which uses DatabaseGUID, excludes a plugin from
                    ' being added again.
                    Dim pluginObj = ObjPlugin.ControlCenterPlugins(pluginToolCategoryItem)

                    ' Every installed plugin whose DatabaseGUID is not in _ltPluginGUIDs is added
                    ' here when the user has PluginAccess to it.
                    If Not _ltPluginGUIDs.Contains(pluginObj.DatabaseGUID) AndAlso g_Permissions.PluginAccess(pluginToolCategoryItem) Then
                        ' The inner Try keeps one failing plugin from discarding the whole Tools
                        ' category; the error is logged and the loop moves on to the next plugin.
                        Try

                            ' IsMenu2 is checked first, so a plugin that reports both kinds is
                            ' built as IsMenu2; a plugin that reports neither contributes nothing.
                            If pluginObj.IsMenu2 Then
                                Dim iMenuCategoryItems = BuildIMenu2CategoryItems(pluginObj)

                                If iMenuCategoryItems IsNot Nothing Then
                                    For Each iMenuCategoryItem In iMenuCategoryItems
                                        toolsCategoryItems.Add(iMenuCategoryItem)
                                    Next
                                End If

                            ElseIf pluginObj.IsMenu() Then
                                Dim iMenuCategoryItems = BuildIMenuCategoryItems(pluginObj)

                                If iMenuCategoryItems IsNot Nothing Then
                                    For Each iMenuCategoryItem In iMenuCategoryItems
                                        toolsCategoryItems.Add(iMenuCategoryItem)
                                    Next
                                End If
                            End If

                        Catch exception As Exception
                            ' The logged text names BuildPluginsCategory, so searching the log for
                            ' this method's name will not find this message.
                            LogEvent($"Error in BuildPluginsCategory: {exception.Message}")
                        End Try
                    End If
                Next

                ' Everything collected, from named plugins, the caller and remaining plugins, is
                ' ordered by localized Header before it is attached.
                For Each toolsCategoryItem In toolsCategoryItems.OrderBy(Function(x) x.Header)
                    toolsCategory.Children.Add(toolsCategoryItem, False)
                Next

                Return toolsCategory
            Catch exception As Exception
                ' The logged text reads "BuildAdminCategory", which is the string to search for
                ' when tracing failures of this method.
                LogEvent($"Error in BuildAdminCategory: {exception.Message}")
            End Try
            Return Nothing
        End Function

        Private Function BuildServiceDeskCategory(userId As Integer, pluginCategoryItems As List(Of ICategoryItem)) As ICategory
            Try
                ' Same build pattern as the other categories: collect the entries, append the
                ' plugin items, sort, then attach.
                Dim servicedeskCategory = New Category(LocalizationService.GetString("Global", "ServiceDesk", True), Constants.ServiceDeskCategoryGuid, Nothing, Guid.Empty, 268, Nothing, False)

                'Create a new ICategoryItem that we will then popluate with our ICategoryObjects
                Dim servicedeskCategoryItems = New List(Of ICategoryItem)

                ' Alerts is shown to users holding the AlertsTab permission.
                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AlertsTab) Then
                    servicedeskCategoryItems.Add(New CategoryItem(LocalizationService.GetString("Global", "Alerts", True), Constants.AlertsGuid, LaunchAlertsWindowCommand, Nothing))

                End If

                ' Heads Up Display appears for users who may manage displays, or for anyone when
                ' at least one display exists; OrElse runs the _dal query only when the permission
                ' is denied, and a failure in that query makes the whole category Nothing.
                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageHeadsUpDisplay) OrElse _dal.GetHeadsUpDisplays().Count > 0 Then
                    servicedeskCategoryItems.Add(New CategoryItem(LocalizationService.GetString("Global", "HeadsUpDisplay", True), Constants.HeadsUpDisplayGuid, LaunchHeadsUpDisplayWindowCommand, Nothing))

                End If

                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ControlCenterServiceDesk) Then
                    ' Tickets needs only ControlCenterServiceDesk, a lighter requirement than the
                    ' Service Tickets plugin entry built for the Tools category.
                    servicedeskCategoryItems.Add(New CategoryItem(LocalizationService.GetString("Global", "Tickets", True), Constants.TicketsGuid, LaunchTicketsWindowCommand, Nothing))

                End If

                For Each categoryItem As ICategoryItem In pluginCategoryItems
                    ' Plugin items for this category are appended unchecked, as in the other
                    ' builders.
                    servicedeskCategoryItems.Add(categoryItem)

                Next

                ' The final order depends on the localized headers; for example, English "Alerts"
                ' sorts before "Tickets".
                For Each categoryItem In servicedeskCategoryItems.OrderBy(Function(x) x.Header)
                    servicedeskCategory.Children.Add(categoryItem, False)
                Next

                Return servicedeskCategory

            Catch exception As Exception
                LogEvent($"Error in BuildServiceDeskCategory: {exception.Message}")
            End Try
            ' Reached only after an exception was logged; the caller receives no Service Desk
            ' category.
            Return Nothing
        End Function

    End Class
End Namespace
