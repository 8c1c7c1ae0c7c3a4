' Builds the client's context-menu item trees from several sources: plugin menu items, scripts
' grouped by folder, dataviews grouped by folder, custom commands for a category, and redirectors
' for computers and network devices. Each builder turns source models into ContextMenuItem objects
' whose Command and CommandParameter carry the action and its target. The plugin builders share
' ConvertToContextMenuItem, and items read from the plugin caches are nested by the recursive
' BuildChildren. Most builders catch exceptions, log them and return an empty or partly filled
' result. GetCustomCommands does not catch, and BuildPluginContextMenus catches only per root
' item.
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Models
Imports EvvaLinCommon
Imports IxbeDor.Interfaces
Imports MireVia.Commands
Imports MireVia.Commands.CustomCommands
Imports MireVia.Commands.Redirectors
Imports MireVia.Commands.Script
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ContextMenuService.Classes
Imports MireVia.ContextMenuService.Models
Imports IxbeDor.Classes
Imports EvvaLin.Interfaces
Imports EvvaLin.Data.Access

Namespace ContextMenuService
''' <summary>
''' Module members are shared. The Static local in GetCustomCommands keeps its value across all
''' calls for the life of the process.
''' </summary>
Module ContextMenuServiceHelper

#Region "Private Methods"

#Region "Plugins"

    ''' <summary>
    ''' Returns plugin menus grouped by category GUID. Only root items whose ObjectType equals the
    ''' requested type become entries, and their direct children are attached beneath them. The
    ''' three known category keys are always present, so callers can index them even when no plugin
    ''' matched.
    ''' </summary>
    Public Function BuildPluginContextMenus(pluginContextMenuItems As IEnumerable(Of IxbeDor.Integrations.Interfaces.IContextMenuItem), type As IxbeDor.Integrations.Interfaces.IContextMenuItem.Type) As Dictionary(Of Guid, ICollection(Of IContextMenuItem))

        Dim contextMenuDict As New Dictionary(Of Guid, ICollection(Of IContextMenuItem))
        ' Seeding the three categories with empty lists lets callers index these keys without
        ' ContainsKey. It also means the Else branch in PopulateContextMenuDict is not reached for
        ' these three GUIDs.
        contextMenuDict.Add(IxbeDor.Classes.Constants.ClientContextMenuSecondaryCategory, New List(Of IContextMenuItem))
        contextMenuDict.Add(IxbeDor.Classes.Constants.ClientContextMenuTransferCommandCategory, New List(Of IContextMenuItem))
        contextMenuDict.Add(IxbeDor.Classes.Constants.ClientContextMenuObjectSettingsCategory, New List(Of IContextMenuItem))

        ' Filter by type.
        Dim contextMenuItems As New List(Of IxbeDor.Integrations.Interfaces.IContextMenuItem)
        For Each item In pluginContextMenuItems
            ' Child items are filtered by the same ObjectType as roots, so a child whose type
            ' differs from its parent's is dropped here.
            If item.ObjectType = type Then contextMenuItems.Add(item)
        Next

        ' If there are no items in our filtered collection we don't need to build anything.
        If contextMenuItems.Count < 1 Then
            ' Even this early return carries the three seeded, empty category lists.
            Return contextMenuDict
        End If

        ' Handle Parent Root items first.
        Dim rootParentItems As New Dictionary(Of Guid, IxbeDor.Integrations.Interfaces.IContextMenuItem)
        For Each item In contextMenuItems
            ' Only root items start a menu entry, and children are attached inside
            ' PopulateContextMenuDict by ParentGuid. A root whose category is none of the three
            ' cases below is silently ignored.
            Dim rootItem = TryCast(item, IxbeDor.Integrations.Interfaces.IRootContextMenuItem)
            If rootItem Is Nothing Then Continue For

            Select Case rootItem.ContextMenuCategory
                Case IxbeDor.Classes.Constants.ClientContextMenuSecondaryCategory
                    PopulateContextMenuDict(contextMenuDict, IxbeDor.Classes.Constants.ClientContextMenuSecondaryCategory, item, contextMenuItems)
                Case IxbeDor.Classes.Constants.ClientContextMenuTransferCommandCategory
                    PopulateContextMenuDict(contextMenuDict, IxbeDor.Classes.Constants.ClientContextMenuTransferCommandCategory, item, contextMenuItems)
                Case IxbeDor.Classes.Constants.ClientContextMenuObjectSettingsCategory
                    PopulateContextMenuDict(contextMenuDict, IxbeDor.Classes.Constants.ClientContextMenuObjectSettingsCategory, item, contextMenuItems)
            End Select
        Next

        ' Alphabetize children within parent item.
        For Each itemList In contextMenuDict.Values
            ' Every value in the dictionary was created as a List here or in
            ' PopulateContextMenuDict, so this cast holds for dictionaries built by this method.
            Dim items = DirectCast(itemList, List(Of IContextMenuItem))
            For Each item In items
                If item.Children.Count > 0 Then
                    ' Children are copied, cleared and re-added in Header order, for example
                    ' "Zip", "Audit" becomes "Audit", "Zip". Only this first level is sorted; the
                    ' roots in each category list keep the order they were found in.
                    Dim kids = item.Children.ToList

                    item.Children.Clear()
                    For Each kid In kids.OrderBy(Function(x) x.Header)
                        item.Children.Add(kid, False)
                    Next

                End If
            Next
        Next

        Return contextMenuDict

    End Function

    ''' <summary>
    ''' Converts one root item and attaches, as a single level, every item in allItems whose
    ''' ParentGuid equals the root's Guid. Grandchildren are not nested under children. Any
    ''' exception is logged and that root is left out of the dictionary.
    ''' </summary>
    Private Sub PopulateContextMenuDict(ByVal contextMenuDict As Dictionary(Of Guid, ICollection(Of IContextMenuItem)), ByVal contextMenuCategoryGuid As Guid, item As IxbeDor.Integrations.Interfaces.IContextMenuItem, allItems As ICollection(Of IxbeDor.Integrations.Interfaces.IContextMenuItem))

        Dim newItem As IContextMenuItem

        Try
            ' Without a command parameter, the CommandParameter of items built from the passed
            ' list is Nothing.
            newItem = ConvertToContextMenuItem(item)

            ' Add any children, if any.
            For Each child In allItems
                Dim childItem = TryCast(child, IxbeDor.Integrations.Interfaces.IChildContextMenuItem)
                If childItem Is Nothing Then Continue For

                ' The scan runs over the whole filtered list for each root, so the cost is roots
                ' times items.
                If childItem.ParentGuid = item.Guid Then newItem.Children.Add(ConvertToContextMenuItem(child), False)
            Next

            ' With the seeded keys, the Else branch only creates a list for a category GUID that
            ' was not seeded.
            If contextMenuDict.ContainsKey(contextMenuCategoryGuid) Then
                contextMenuDict(contextMenuCategoryGuid).Add(newItem)
            Else
                contextMenuDict.Add(contextMenuCategoryGuid, New List(Of IContextMenuItem) From {newItem})
            End If

        Catch ex As Exception

            LogEvent(String.Format("Error in PopulateContextMenuDict when adding plugins. {0}", ex.Message))

        End Try

    End Sub

    ''' <summary>
    ''' Reads root items for the type and category from the shared root cache. Each root gets the
    ''' caller's commandParameter and its whole descendant tree from BuildChildren. A Nothing result
    ''' from the cache yields an empty sequence.
    ''' </summary>
    Public Function GetPluginMenuItemsFromCache(type As IxbeDor.Integrations.Interfaces.IContextMenuItem.Type, category As Guid, commandParameter As Object) As IEnumerable(Of IxbeDor.Interfaces.IContextMenuItem)

        'get all of the children for the passed in parent/category
        Dim rootItems = PluginRootContextMenuCache.Instance.GetRootContextMenuItems(type, category)
        Dim converted = New List(Of IContextMenuItem)
        If rootItems IsNot Nothing Then
            For Each rootItem In rootItems
                Dim item = ConvertToContextMenuItem(rootItem, commandParameter)
                Dim subitems = BuildChildren(rootItem.Guid, commandParameter)

                If subitems IsNot Nothing Then
                    item.Children.AddRange(subitems, False)
                End If

                converted.Add(item)
            Next
        End If

        ' Roots are returned sorted by Header; children are sorted by BuildChildren at every
        ' level.
        Return converted.OrderBy(Function(x) x.Header)

    End Function

    ''' <summary>
    ''' Recursively builds the children of parentGuid from the child cache. The same previousParents
    ''' set is passed to every recursive call, so it collects each GUID that has served as a parent
    ''' anywhere in the walk. A child already in the set is skipped, which stops cycles such as A
    ''' under B under A. A child also appears only once if it was already expanded, with a
    ''' non-Nothing child list, in an earlier sibling branch.
    ''' </summary>
    Private Function BuildChildren(parentGuid As Guid, commandParameter As Object, Optional previousParents As HashSet(Of Guid) = Nothing, Optional includeSubchildren As Boolean = True) As IEnumerable(Of IContextMenuItem)

        Dim pluginChildren = PluginChildContextMenuCache.Instance.GetChildContextMenuItems(parentGuid)
        Dim list = New List(Of IContextMenuItem)
        If pluginChildren IsNot Nothing Then
            If previousParents Is Nothing Then
                previousParents = New HashSet(Of Guid)
            End If

            ' A GUID is recorded only when the cache returned a child collection for it, so a leaf
            ' with Nothing from the cache never enters the set.
            previousParents.Add(parentGuid)
            For Each child In pluginChildren
                If previousParents.Contains(child.Guid) Then
                    Continue For
                End If

                Dim item = ConvertToContextMenuItem(child, commandParameter)
                If includeSubchildren Then
                    ' The recursive call leaves includeSubchildren at its default of True, so
                    ' False only limits the first level.
                    Dim subitems = BuildChildren(child.Guid, commandParameter, previousParents)
                    If subitems IsNot Nothing Then
                        item.Children.AddRange(subitems, False)
                    End If
                End If

                list.Add(item)
            Next
        End If

        ' Children are sorted by Header at each level as they are built.
        Return list.OrderBy(Function(x) x.Header)

    End Function

    Private Function ConvertToContextMenuItem(clientContextMenuItem As IxbeDor.Integrations.Interfaces.IContextMenuItem, Optional commandParameter As Object = Nothing) As IContextMenuItem

        ' Copies only Text and Command from the plugin item. CommandParameter is set after
        ' construction, so the constructor's third argument stays Nothing.
        Return New ContextMenuItem(clientContextMenuItem.Text, clientContextMenuItem.Command, Nothing) With {.CommandParameter = commandParameter}

    End Function

#End Region


#Region "Scripts"

    ''' <summary>
    ''' Single-target overload: wraps the id in a one-element array and uses the multi-target
    ''' builder.
    ''' </summary>
    Public Function GetScriptContextMenus(restDal As IControlCenterDAL,
                                                 targetId As Integer,
                                                 targetType As EvvaLin.Interfaces.ManagedType,
                                                 Optional computerScript As Boolean? = Nothing,
                                                 Optional contactScript As Boolean? = Nothing,
                                                 Optional locationScript As Boolean? = Nothing,
                                                 Optional mobileScript As Boolean? = Nothing,
                                                 Optional networkDeviceScript As Boolean? = Nothing) As IEnumerable(Of IContextMenuItem)
        Return GetScriptContextMenus(restDal, {targetId}, targetType,
                                     computerScript, contactScript, locationScript, mobileScript, networkDeviceScript)
    End Function

    ''' <summary>
    ''' Builds the script menu in four steps. First, folder menus are made from the folder cache.
    ''' Second, subfolders that hold scripts are nested under their parents. Third, each filtered
    ''' script goes into its folder or the root list. Fourth, the non-empty top-level folders are
    ''' returned, followed by the root-level scripts. Any exception yields an empty sequence.
    ''' </summary>
    Public Function GetScriptContextMenus(restDal As IControlCenterDAL,
                                          targetIds As IEnumerable(Of Integer),
                                          targetType As EvvaLin.Interfaces.ManagedType,
                                          Optional computerScript As Boolean? = Nothing,
                                          Optional contactScript As Boolean? = Nothing,
                                          Optional locationScript As Boolean? = Nothing,
                                          Optional mobileScript As Boolean? = Nothing,
                                          Optional networkDeviceScript As Boolean? = Nothing) As IEnumerable(Of IContextMenuItem)
        Try
            Dim resultList = New List(Of IContextMenuItem)
            ' Function scripts are always excluded. Each Boolean? filter that is Nothing is
            ' ignored; True or False demands an exact match. Super admins see every script, and a
            ' script with no Permission entries is visible to all. Otherwise the user must share
            ' at least one user class with it. The query is deferred: GetAllScriptsCache is called
            ' once, but the filter and sort rerun on each enumeration below, including every Any
            ' call in the folder loop.
            Dim scriptList = restDal.GetAllScriptsCache().
                                    Where(Function(scriptModel) scriptModel.IsFunctionScript.Equals(False) _
                                              AndAlso (computerScript Is Nothing OrElse scriptModel.IsComputerScript.Equals(computerScript)) _
                                              AndAlso (contactScript Is Nothing OrElse scriptModel.IsContactScript.Equals(contactScript)) _
                                              AndAlso (locationScript Is Nothing OrElse scriptModel.IsLocationScript.Equals(locationScript)) _
                                              AndAlso (mobileScript Is Nothing OrElse scriptModel.IsMobileDeviceScript.Equals(mobileScript)) _
                                              AndAlso (networkDeviceScript Is Nothing OrElse scriptModel.IsNetworkDeviceScript.Equals(networkDeviceScript)) _
                                              AndAlso (g_Permissions.SuperAdmin OrElse scriptModel.Permission.Count < 1 OrElse scriptModel.Permission.Intersect(g_Permissions.User.UserClasses).Count > 0) _
                                        ).
                                    OrderBy(Function(scriptModel) If(scriptModel.Folder Is Nothing, Nothing, scriptModel.Folder.Id)).
                                    ThenBy(Function(scriptModel) scriptModel.Name)

            ' Count enumerates the query. No matching script means no menu at all, not even
            ' folders.
            If scriptList Is Nothing OrElse scriptList.Count = 0 Then
                Return Enumerable.Empty(Of IContextMenuItem)()
            End If

            Dim folderList = restDal.GetAllScriptFoldersCache
            ' Folders are processed in name order, so subfolders are attached to a parent
            ' alphabetically.
            Dim orderedFolderList = folderList.OrderBy(Function(x) x.Name)
            Dim folders = New Dictionary(Of Integer, IContextMenuItem)
            ' First pass: one menu per folder with Id of at least 1 and ParentId of at least 0,
            ' keyed by the parsed Id. A duplicate Id makes Dictionary.Add throw, which the outer
            ' Catch turns into an empty result.
            For Each newFolder In orderedFolderList
                Dim parentFolderMenu = New ContextMenuItem(newFolder.Name, Nothing, Nothing)
                Dim folderIdVal As Integer = 0
                Dim parentFolderIdVal As Integer = 0

                If Not Integer.TryParse(newFolder.Id, folderIdVal) OrElse folderIdVal < 1 Then
                    LogEvent(String.Format("Error in GetScriptContextMenus when parsing Script Folder Parent ID from Cache. Skipping Folder ID {0} Name {1}", newFolder.Id, newFolder.Name))
                    Continue For
                ElseIf Not Integer.TryParse(newFolder.ParentId, parentFolderIdVal) OrElse parentFolderIdVal < 0 Then
                    LogEvent(String.Format("Error in GetScriptContextMenus when parsing Script Folder Parent ID from Cache. Skipping Folder ID {0} Name {1}", newFolder.Id, newFolder.Name))
                    Continue For
                End If
                folders.Add(folderIdVal, parentFolderMenu)
            Next

            ' Second pass repeats the same validity checks before nesting, so folders skipped in
            ' the first pass are skipped here too.
            For Each newFolder In orderedFolderList
                Dim folderIdVal As Integer = 0
                Dim parentFolderIdVal As Integer = 0
                If Not Integer.TryParse(newFolder.Id, folderIdVal) OrElse folderIdVal < 1 Then
                    LogEvent(String.Format("Error in GetScriptContextMenus when parsing Script Folder ID from Cache. Skipping Folder ID {0} Name {1}", newFolder.Id, newFolder.Name))
                    Continue For
                ElseIf Not Integer.TryParse(newFolder.ParentId, parentFolderIdVal) OrElse parentFolderIdVal < 0 Then
                    LogEvent(String.Format("Error in GetScriptContextMenus when parsing Script Folder Parent ID from Cache. Skipping Folder ID {0} Name {1}", newFolder.Id, newFolder.Name))
                    Continue For
                End If
                Dim matchFound As IContextMenuItem = Nothing
                Dim folder As IContextMenuItem = Nothing
                ' A subfolder is attached to its parent only when its ParentId is positive, it
                ' directly holds at least one filtered script, and both folders exist. For
                ' example, folder 5 with ParentId 2 and one script in folder 5 becomes a child of
                ' folder 2. A subfolder holding only further subfolders is not attached.
                If parentFolderIdVal > 0 AndAlso scriptList.Any(Function(scriptModel)
                                                                    Dim scriptFolderIdVal As Integer = 0
                                                                    Return scriptModel.Folder IsNot Nothing AndAlso Integer.TryParse(scriptModel.Folder.Id, scriptFolderIdVal) AndAlso scriptFolderIdVal = folderIdVal
                                                                End Function) _
                    AndAlso folders.TryGetValue(parentFolderIdVal, matchFound) _
                    AndAlso folders.TryGetValue(folderIdVal, folder) Then
                    matchFound.Children.Add(folder, False)
                End If
            Next

            Dim rootContextMenus As New List(Of IContextMenuItem)
            ' Scripts arrive in name order within each folder, so each folder's script children
            ' end up alphabetical.
            For Each newScript In scriptList
                Dim folderIdVal As Integer = 0
                Dim parentFolderIdVal As Integer = 0
                Dim scriptNameVal As String = newScript.Name

                ' Here folderIdVal holds the parsed script Id, and scripts without a positive Id
                ' are dropped.
                If Not Integer.TryParse(newScript.Id, folderIdVal) OrElse folderIdVal < 1 Then
                    LogEvent(String.Format("Error in GetScriptContextMenus when parsing Script ID from Cache. Skipping Script ID {0} Name {1}", newScript.Id, newScript.Name))
                    Continue For
                End If

                ' A script with no folder or an unparsable folder Id falls back to 0. No folder is
                ' keyed 0, because Ids below 1 are skipped, so the script lands in the root list.
                If newScript.Folder Is Nothing OrElse String.IsNullOrWhiteSpace(newScript.Folder.Id) OrElse Not Integer.TryParse(newScript.Folder.Id, parentFolderIdVal) OrElse parentFolderIdVal < 0 Then
                    LogEvent(String.Format("Error in GetScriptContextMenus when parsing Script Folder ID from Cache. Orphaning Script ID {0} Name {1} to Root Folder.", newScript.Id, newScript.Name))
                    parentFolderIdVal = 0
                End If
                ' The wrapper receives the RunScriptCommand, or Nothing if the resolved command is
                ' another type, plus the script Id. CommandParameter holds one TargetedObject per
                ' target id, each carrying targetType and the script Id.
                Dim folder = New ContextMenuItem(scriptNameVal, New RunScriptCommandWrapper(TryCast(CommandHelpers.GetCommand(IxbeDor.Classes.Constants.RunScriptCommandGuid, Nothing), RunScriptCommand), folderIdVal), targetIds.Select(Function(x) New TargetedObject(x, targetType, folderIdVal)), False)
                ' A script whose folder was skipped as invalid also goes to the root list.
                If folders.ContainsKey(parentFolderIdVal) Then
                    folders(parentFolderIdVal).Children.Add(folder, False)
                Else
                    rootContextMenus.Add(folder)
                End If
            Next

            ' Third pass returns only top-level folders (ParentId 0), in name order, that ended up
            ' with children. A folder with a positive ParentId appears only through its parent, so
            ' if it was not attached in the second pass, its scripts are not shown.
            For Each newFolder In orderedFolderList
                Dim folderIdVal As Integer = 0
                Dim parentFolderIdVal As Integer = 0
                If Not Integer.TryParse(newFolder.Id, folderIdVal) OrElse folderIdVal < 1 Then
                    LogEvent(String.Format("Error in GetScriptContextMenus when parsing Script Folder ID from Cache. Skipping Folder ID {0} Name {1}", newFolder.Id, newFolder.Name))
                    Continue For
                ElseIf Not Integer.TryParse(newFolder.ParentId, parentFolderIdVal) OrElse parentFolderIdVal < 0 Then
                    LogEvent(String.Format("Error in GetScriptContextMenus when parsing Script Folder Parent ID from Cache. Skipping Folder ID {0} Name {1}", newFolder.Id, newFolder.Name))
                    Continue For
                End If
                If parentFolderIdVal = 0 AndAlso folders.ContainsKey(folderIdVal) Then
                    Dim folder As IContextMenuItem = folders(folderIdVal)
                    ' Folder menus are built without a command, so the check that decides
                    ' inclusion is in effect the child count.
                    If folder.Command Is Nothing AndAlso folder.Children IsNot Nothing AndAlso folder.Children.Count > 0 Then
                        resultList.Add(folders(folderIdVal))
                    End If
                End If
            Next

            ' Root-level scripts follow all folders.
            For Each script In rootContextMenus
                resultList.Add(script)
            Next

            Return resultList
        Catch ex As Exception
            ' Any failure, including a duplicate folder Id, returns an empty sequence instead of a
            ' partial menu.
            LogEvent(String.Format("Error in GetScriptContextMenus when building Script Context Menus from Cache. {0}", ex.Message))
            Return Enumerable.Empty(Of IContextMenuItem)()
        End Try

    End Function

#End Region


#Region "DataViews"

    ''' <summary>
    ''' Returns a localized "Dataviews" parent. Each dataview folder that holds dataviews becomes a
    ''' child, in name order, and dataviews matching no folder are appended directly under the
    ''' parent. Only one folder level is built, and Parent links are set by hand on each added item.
    ''' </summary>
    Public Function GetDataViewFolderSubMenu(commandParameter As Object, dal As IControlCenterDAL, localizer As ILocalizationService) As IContextMenuItem
        Dim dataviewFolderTitle As String = localizer.GetString("Global", "Dataviews", True)
        Dim dataviewFolderMenu = New ContextMenuItem(dataviewFolderTitle, Nothing, Nothing)
        ' Without the open command, no dataview item could run, so an empty parent menu is
        ' returned.
        Dim openDataviewCommand As IPermissionCommand = CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.OpenDataviewCommandGuid)

        If openDataviewCommand Is Nothing Then
            g_Logger.LogEvent("Unable to find the Open Dataview Command in the command service. Dataview context menu cannot be build.", EventLogEntryType.Error, 1, False)
            Return dataviewFolderMenu
        End If

        Dim dataviewFolderModels As IEnumerable(Of DataViewFolder)
        Dim dataviewModels As IList(Of DataView)
        Try
            ' ToList gives a mutable copy, so matched dataviews can be removed from it below.
            dataviewFolderModels = dal.GetAllDataviewFoldersCache.OrderBy(Function(order) order.Name)
            dataviewModels = dal.GetAllDataviewsCache(0).OrderBy(Function(order) order.Name).ToList
        Catch ex As Exception
            g_Logger.LogEvent(String.Concat("Error performing GetDataViewFolderSubMenu() in ContextMenuServiceHelper. Unable to get items from REST. Error: ", ex.Message), EventLogEntryType.Error, 1, False)
            Return New ContextMenuItem(dataviewFolderTitle, Nothing, Nothing)
        End Try

        ' With no dataviews, an empty parent is returned even if folders exist.
        If dataviewModels Is Nothing OrElse dataviewModels.Count < 1 Then
            g_Logger.LogEvent("Unable to populate Dataview sub context menu. No Dataview models were returned from REST.", EventLogEntryType.Warning, 1, False)
            Return New ContextMenuItem(dataviewFolderTitle, Nothing, Nothing)
        End If

        If dataviewFolderModels IsNot Nothing AndAlso dataviewFolderModels.Count > 0 Then
            For Each dataviewFolder In dataviewFolderModels
                Dim dataViewChildFolderMenu As New ContextMenuItem(dataviewFolder.Name, Nothing, Nothing)
                ' Matches are removed after the inner loop, because the Where query is enumerating
                ' dataviewModels and removing during that loop would break the enumeration.
                Dim removeMeFromTheList As New List(Of DataView)

                ' FolderId is compared by its string form against the folder's Id, for example
                ' FolderId 7 matches folder Id "7". Convert.ToInt32 on the dataview Id throws for
                ' a non-numeric Id, and nothing in this method catches that.
                For Each dataviewModel In dataviewModels.Where(Function(match) match.FolderId.ToString = dataviewFolder.Id)
                    dataViewChildFolderMenu.Children.Add(New ContextMenuItem(dataviewModel.Name, openDataviewCommand, New TargetedObject(Convert.ToInt32(dataviewModel.Id), ManagedType.Dataview, commandParameter)), False)
                    ' Last is the item just added, so each dataview item points back to its folder
                    ' menu.
                    dataViewChildFolderMenu.Children.Last.Parent = dataViewChildFolderMenu

                    removeMeFromTheList.Add(dataviewModel)
                Next

                ' Folders without any dataviews are left out of the menu.
                If dataViewChildFolderMenu.Children.Count > 0 Then
                    dataviewFolderMenu.Children.Add(dataViewChildFolderMenu, False)
                    dataViewChildFolderMenu.Parent = dataviewFolderMenu
                End If

                ' Removing matched dataviews leaves only those with no matching folder for the
                ' loop below.
                For Each newModel In removeMeFromTheList
                    dataviewModels.Remove(newModel)
                Next
            Next
        End If

        ' Leftover dataviews keep name order and come after all folder submenus.
        For Each dataviewModel In dataviewModels
            dataviewFolderMenu.Children.Add(New ContextMenuItem(dataviewModel.Name, openDataviewCommand, New TargetedObject(Convert.ToInt32(dataviewModel.Id), ManagedType.Dataview, commandParameter)), False)
            dataviewFolderMenu.Children.Last.Parent = dataviewFolderMenu
        Next

        Return dataviewFolderMenu

    End Function

#End Region


#Region "Custom Commands"

    ''' <summary>
    ''' Lists the custom commands whose "Local" column equals the category, each wrapped with its
    ''' row's ID, the DAL and the shared custom command.
    ''' </summary>
    Public Function GetCustomCommands(category As EvvaLinCommon.ManagedEnums.CustomCommandCategory, dal As IControlCenterDAL) As IEnumerable(Of IContextMenuItem)

        ' Static means the command service is queried only on the first call. If that lookup gives
        ' Nothing, the value stays Nothing and every later call returns an empty sequence.
        Static custom As CustomCommandCommand = TryCast(CommandServiceSingleton.Instance.GetCommand(IxbeDor.Classes.Constants.CustomCommandCommandGuid), CustomCommandCommand)

        If custom Is Nothing Then
            Return Enumerable.Empty(Of IContextMenuItem)()
        End If

        ' The rows query is deferred: Count enumerates it once, and the returned Select enumerates
        ' it again whenever the caller iterates.
        Dim rows = ModelDepot.Instance.CustomCommands.Values.Where(Function(r) Convert.ToInt32(r("Local")) = category)
        If rows.Count = 0 Then Return Enumerable.Empty(Of IContextMenuItem)()

        ' Because Select is lazy, new menu items and wrappers are created on each enumeration of
        ' the returned sequence.
        Return rows.Select(Function(r) New CustomCommandContextMenuItem(Convert.ToString(r("Name")), New CustomCommandCommandWrapper(Convert.ToInt32(r("ID")), dal, custom)))

    End Function

#End Region

#Region "Redirector Context Menus"
    ''' <summary>
    ''' Populates the redirector context menu based on the Computers, Network Devices, and EvvaLinTunnel Redirector Configuration
    ''' </summary>
    ''' <param name="targetType">Current Managed Type of target object</param>
    ''' <param name="param">DataContext parameter</param>
    ''' <returns>IEnumerable list of redirector context menu shortcuts</returns>
    Public Function GetRedirectorContextMenu(targetType As EvvaLin.Interfaces.ManagedType, param As Object) As IEnumerable(Of IContextMenuItem)
        ' Ungrouped redirectors are added as top-level items; grouped ones are collected under one
        ' header item per group name.
        Dim redirectorContextMenu As New List(Of IContextMenuItem)

        Try
            ' Missing configuration returns an empty list before the target type is checked, so an
            ' unsupported type does not throw in that case.
            If objConfig Is Nothing OrElse objConfig.TunnelManager Is Nothing OrElse objConfig.TunnelManager.Redirectors Is Nothing Then
                Return redirectorContextMenu
            End If

            Select Case targetType
                Case EvvaLin.Interfaces.ManagedType.Computer, EvvaLin.Interfaces.ManagedType.NetworkDevice
                    ' If the resolved command is not a RunRedirectorCommand, the cast gives
                    ' Nothing and the wrappers are still built with it.
                    Dim runRedirector = TryCast(CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.RunRedirectorCommandGuid), RunRedirectorCommand)
                    Dim redirectorsList As IEnumerable(Of Redirector) = Nothing

                    If targetType = EvvaLin.Interfaces.ManagedType.Computer Then
                        ' Only redirectors flagged with Computer = 1 are included, ordered by
                        ' Group and then Name. Ungrouped entries therefore come first, and each
                        ' group's items stay alphabetical.
                        redirectorsList = objConfig.TunnelManager.Redirectors.Where(Function(type) type.Computer = 1).
                                                                                 OrderBy(Function(grouping) grouping.Group).
                                                                                 ThenBy(Function(alphabetize) alphabetize.Name)
                    ElseIf targetType = EvvaLin.Interfaces.ManagedType.NetworkDevice Then
                        ' Network devices use the Device flag in the same way.
                        redirectorsList = objConfig.TunnelManager.Redirectors.Where(Function(type) type.Device = 1).
                                                                                 OrderBy(Function(grouping) grouping.Group).
                                                                                 ThenBy(Function(alphabetize) alphabetize.Name)
                    End If

                    If redirectorsList Is Nothing OrElse redirectorsList.Count() = 0 Then
                        Return redirectorContextMenu
                    End If

                    For Each redirector In redirectorsList
                        Dim menuOption = New ContextMenuItem(redirector.Name,
                                                             New RunRedirectorCommandWrapper(runRedirector, redirector.RedirectorID, objConfig.TunnelManager),
                                                             param)
                        ' A blank group puts the redirector at the top level.
                        If String.IsNullOrWhiteSpace(redirector.Group) Then
                            redirectorContextMenu.Add(menuOption)
                            Continue For
                        End If

                        Dim groupExists As Boolean = False
                        ' The search covers every top-level entry, including ungrouped redirector
                        ' items. A group name equal to an ungrouped redirector's Name therefore
                        ' attaches the item under that redirector.
                        For Each group In redirectorContextMenu
                            If group.Header = redirector.Group Then
                                groupExists = True
                                group.Children.Add(menuOption, False)
                                Exit For
                            End If
                        Next

                        If Not groupExists Then
                            Dim newGroup = New ContextMenuItem(redirector.Group, Nothing, Nothing)
                            newGroup.Children.Add(menuOption, False)
                            redirectorContextMenu.Add(newGroup)
                        End If

                    Next
                Case Else
                    ' Thrown for other types and caught below, so the caller gets an empty list
                    ' and a log entry.
                    Throw New ArgumentException("Invalid target type given. Redirectors can only be used against computers and network devices.")
            End Select

        Catch ex As Exception
            ' Any target type other than Computer is labelled "NetworkDevice" in this message.
            g_Logger.LogEvent(String.Format("Unable to get redirector context menu for {0}. Message: {1}",
                                             If(targetType = EvvaLin.Interfaces.ManagedType.Computer, "Computer", "NetworkDevice"),
                                             ex.Message),
                                             EventLogEntryType.Error, 1, False)
        End Try

        ' After an exception partway through the loop, the items built so far are still returned.
        Return redirectorContextMenu
    End Function
#End Region

#End Region

End Module
End Namespace
