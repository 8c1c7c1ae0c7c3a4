' Builds the context-menu item lists for the current targets: data views grouped by folder,
' scripts nested in a folder tree, and redirector entries for computers and network devices. Data
' views and scripts come from cached DataSets on objCache, and permission checks go through
' g_Permissions against the entries in Targets. Both script builders use the same steps: make a
' submenu per folder, attach child folders to their parents in a second pass, then file each
' script into the first folder that FindFolder returns from a top-level submenu, or else at top
' level. Redirector builders convert MenuItem objects with RedirectorMenuItemToContextMenuItem and
' skip any that convert to Nothing.
Imports EvvaLinCommon
Imports IxbeDor
Imports MireVia.Classes.ContextMenuHelper.Interfaces

Namespace Classes.ContextMenuHelper
    Partial Public Class ContextMenuHelper


        ''' <summary>
        ''' Returns the children of an unnamed wrapper submenu that holds a localized Global
        ''' submenu. Data views go into folder submenus under Global; each item carries
        ''' ShowDataViewCommand and EvvaLinCommandArgs built from its row.
        ''' </summary>
        Public Function BuildDataviewCommandsMenuForComputer() As IEnumerable(Of IContextMenuBaseItem)
            Dim submenu As IContextSubMenu = ContextSubMenu.CreateLocalizedSubMenu("", "")
            Dim globalMenu = submenu.AddLocalizedSubMenu("Global", "DataViews")

            ' Maps FolderID to its submenu, so that data view rows can find their folder by ID.
            Dim folders = New Dictionary(Of Integer, IContextSubMenu)

            'Add Folders
            If objCache.RSDataViewFolders IsNot Nothing AndAlso
                    objCache.RSDataViewFolders.Tables(0).Rows.Count > 0 Then
                For Each row As DataRow In objCache.RSDataViewFolders.Tables(0).Rows
                    Try
                        ' The submenu is added before its ID is registered. A duplicate FolderID
                        ' therefore still shows an empty folder, while data views use the first
                        ' folder registered under that ID; the exception from Dictionary.Add is
                        ' only logged.
                        Dim folder = globalMenu.AddSubMenu(row("Name").ToString)
                        folders.Add(CInt(row("FolderID")), folder)
                    Catch ex As Exception
                        g_Logger.LogException(ex, "Unexpected exception while building menu from cache.")
                    End Try
                Next
            End If

            If objCache.RSDataViews IsNot Nothing AndAlso
                    objCache.RSDataViews.Tables(0).Rows.Count > 0 Then
                For Each row As DataRow In objCache.RSDataViews.Tables(0).Rows
                    Dim folder As IContextSubMenu
                    ' A data view whose FolderID has no registered folder goes straight into
                    ' Global. This loop has no Try, so a row whose FolderID cannot convert with
                    ' CInt ends the whole method.
                    If folders.ContainsKey(CInt(row("FolderID"))) Then
                        folder = folders.Item(CInt(row("FolderID")))
                    Else
                        folder = globalMenu
                    End If

                    Dim name As String = row("Name").ToString

                    Dim CommandArgs As New EvvaLinCommandArgs
                    CommandArgs.CommandID = CInt(row("DataViewID"))
                    ' For a folder shown as Reports and a view named Disk, the key is
                    ' Dataview\Reports\Disk; for views filed under Global, the middle part is
                    ' Global's localized display text.
                    CommandArgs.Nodekey = String.Format("Dataview\{0}\{1}", folder.DisplayText, name)

                    folder.AddMenuItem(name, _
                        ShowDataViewCommand, _
                        CommandArgs)
                Next
            End If

            Return submenu.Children
        End Function

        Public Function BuildScriptsMenuForComputer() As IEnumerable(Of IContextMenuBaseItem)
            Dim result As IEnumerable(Of IContextMenuBaseItem)
            Dim menus As IList(Of IContextMenuBaseItem) = New List(Of IContextMenuBaseItem)
            ' Returns an empty list if any target lacks RunScripts, or if the user lacks
            ' EditScripts. The EditScripts check does not depend on t, so with no targets Any is
            ' False and the menu is still built.
            If Targets.Any(Function(t) Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.RunScripts, t.TargetId) OrElse Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditScripts)) Then
                result = menus
            Else
                ' Rows are sorted by ParentID, then Name. A folder is placed under its parent once
                ' all folders have been created. If the parent is not found, the
                ' folder is dropped without any error.
                Dim scriptFolders As IEnumerable(Of DataRow) = From r As DataRow In objCache.RSScriptFolders.Tables(0) _
                                                               Order By DirectCast(r("ParentID"), Integer), DirectCast(r("Name"), String)
                ' Holds the ID of every cached folder, not only folders that hold scripts. The
                ' query is deferred, so each Contains call below runs the ordered query again.
                Dim foldersWithScripts As IEnumerable(Of Integer) = From f As DataRow In scriptFolders Select DirectCast(f("FolderID"), Integer)
                Dim folderMenus As New Dictionary(Of Integer, IContextSubMenu)
                Dim childFolders As New List(Of KeyValuePair(Of Integer, ContextSubMenu))
                For Each row As DataRow In scriptFolders
                    Dim folderID As Integer = DirectCast(row("FolderID"), Integer)
                    Dim parentID As Integer = DirectCast(row("ParentID"), Integer)
                    Dim folder = New ContextSubMenu With {
                        .DisplayText = DirectCast(row("Name"), String),
                        .Tag = folderID
                    }
                    ' With duplicate FolderIDs, the first submenu stays in the lookup, but every
                    ' copy is still added to menus or childFolders.
                    If Not folderMenus.ContainsKey(folderID) Then folderMenus.Add(folderID, folder)
                    If (parentID = 0) Then
                        menus.Add(folder)

                    Else
                        childFolders.Add(New KeyValuePair(Of Integer, ContextSubMenu)(parentID, folder))
                    End If
                Next
                ' Parents are linked only after all folders exist, because sorting by ParentID can
                ' put a child before its parent. For example, folder 3 with parent 7 sorts before
                ' folder 7 with parent 12, so folder 7 does not yet exist when folder 3 is read.
                For Each child As KeyValuePair(Of Integer, ContextSubMenu) In childFolders
                    Dim parentfolder As IContextSubMenu = Nothing
                    If folderMenus.TryGetValue(child.Key, parentfolder) Then parentfolder.Children.Add(child.Value)
                Next
                ' Keeps only computer scripts that are not function scripts, and orders them by
                ' name so each folder lists them alphabetically.
                For Each row As DataRow In From r As DataRow In objCache.RSScripts.Tables(0) _
                                                                                          Where Convert.ToSByte(r("ComputerScript")) = 1 AndAlso Convert.ToSByte(r("FunctionScript")) = 0 _
                                                                                          Order By DirectCast(r("Name"), String)
                    Dim folderID As Integer = DirectCast(row("FolderID"), Integer)
                    Dim scriptID As Integer = DirectCast(row("ScriptID"), Integer)

                    Dim scriptMenu = New ContextMenuItem With {
                        .DisplayText = DirectCast(row("Name"), String),
                        .Command = RunScriptCommand,
                        .Tag = scriptID
                    }

                    ' Searches only the top-level submenus; script items already in menus are
                    ' filtered out. The first folder found receives the item, and the loop stops
                    ' there.
                    For Each f As IContextSubMenu In menus.Where(Function(s) TypeOf s Is IContextSubMenu)
                        Dim parentfolder = FindFolder(f, folderID)
                        If parentfolder IsNot Nothing Then
                            parentfolder.Children.Add(scriptMenu)
                            Exit For
                        End If
                    Next

                    ' A script with folder 0, or with a FolderID missing from the folder table, is
                    ' placed at top level.
                    If folderID = 0 OrElse Not foldersWithScripts.Contains(folderID) Then
                        menus.Add(scriptMenu)
                    End If
                Next
                result = menus
            End If

            Return result
        End Function

        ''' <summary>
        ''' Differs from the computer variant in two ways: it checks only RunScripts, not
        ''' EditScripts, and it selects scripts by the NetworkDeviceScript flag instead of
        ''' ComputerScript.
        ''' </summary>
        Public Function BuildScriptsMenuForNetworkDevice() As IEnumerable(Of IContextMenuBaseItem)
            Dim result As IEnumerable(Of IContextMenuBaseItem)
            Dim menus As IList(Of IContextMenuBaseItem) = New List(Of IContextMenuBaseItem)
            If Targets.Any(Function(t) Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.RunScripts, t.TargetId)) Then
                result = menus
            Else
                ' Materialized with ToList because the rows are read twice: once for the folder
                ' IDs and once to build the items.
                Dim foldersWithScriptsData As IList(Of DataRow) = (From r As DataRow In objCache.RSScripts.Tables(0) _
                                             Where DirectCast(r("ScriptFlags"), clsPackedScript.ScriptFlags).HasFlag(clsPackedScript.ScriptFlags.NetworkDeviceScript) _
                                             AndAlso Convert.ToSByte(r("FunctionScript")) = 0 _
                                             Order By DirectCast(r("Name"), String)).ToList()
                Dim foldersWithScripts As IEnumerable(Of Integer) = From s As DataRow In foldersWithScriptsData Select DirectCast(s("FolderID"), Integer) Distinct
                ' Only folders that hold a device script, directly or in a subfolder, are kept.
                Dim neededFolders As New HashSet(Of Integer)(foldersWithScripts)
                ' Repeats until a pass adds nothing. Each pass adds the parent of every needed
                ' folder. Example: a script in folder 8, where folder 8 has parent 4 and folder 4
                ' has parent 0. The set grows from {8} to {8,4,0}, and the next pass adds nothing.
                ' HashSet.Add returns False for known IDs, which is what ends the loop.
                Dim addedFolder As Boolean = True
                While addedFolder
                    addedFolder = False
                    For Each r As DataRow In objCache.RSScriptFolders.Tables(0).Rows
                        If neededFolders.Contains(DirectCast(r("FolderID"), Integer)) AndAlso neededFolders.Add(DirectCast(r("ParentID"), Integer)) Then addedFolder = True
                    Next
                End While
                ' Only folders on a path to a device script are turned into submenus; other
                ' folders are left out of this menu.
                Dim scriptFolders As IEnumerable(Of DataRow) = From r As DataRow In objCache.RSScriptFolders.Tables(0) _
                                                               Where neededFolders.Contains(DirectCast(r("FolderID"), Integer)) _
                                                               Order By DirectCast(r("ParentID"), Integer), DirectCast(r("Name"), String)
                ' Deferred like foldersWithScripts in the computer variant, so each Contains call
                ' below re-runs this filtered and ordered query.
                Dim folderIDs As IEnumerable(Of Integer) = From f As DataRow In scriptFolders Select DirectCast(f("FolderID"), Integer)
                Dim folderMenus As New Dictionary(Of Integer, IContextSubMenu)
                Dim childFolders As New List(Of KeyValuePair(Of Integer, ContextSubMenu))
                For Each row As DataRow In scriptFolders
                    Dim folderID As Integer = DirectCast(row("FolderID"), Integer)
                    Dim parentID As Integer = DirectCast(row("ParentID"), Integer)
                    Dim folder = New ContextSubMenu With {
                        .DisplayText = DirectCast(row("Name"), String),
                        .Tag = folderID
                    }
                    If Not folderMenus.ContainsKey(folderID) Then folderMenus.Add(folderID, folder)
                    If (parentID = 0) Then
                        menus.Add(folder)

                    Else
                        childFolders.Add(New KeyValuePair(Of Integer, ContextSubMenu)(parentID, folder))
                    End If
                Next
                For Each child As KeyValuePair(Of Integer, ContextSubMenu) In childFolders
                    Dim parentfolder As IContextSubMenu = Nothing
                    If folderMenus.TryGetValue(child.Key, parentfolder) Then parentfolder.Children.Add(child.Value)
                Next
                ' The rows are already ordered by name, so scripts keep alphabetical order within
                ' each folder.
                For Each row As DataRow In foldersWithScriptsData
                    Dim folderID As Integer = DirectCast(row("FolderID"), Integer)
                    Dim scriptID As Integer = DirectCast(row("ScriptID"), Integer)

                    Dim scriptMenu = New ContextMenuItem With {
                        .DisplayText = DirectCast(row("Name"), String),
                        .Command = RunScriptCommand,
                        .Tag = scriptID
                    }

                    For Each f As IContextSubMenu In menus.Where(Function(s) TypeOf s Is IContextSubMenu)
                        Dim parentfolder = FindFolder(f, folderID)
                        If parentfolder IsNot Nothing Then
                            parentfolder.Children.Add(scriptMenu)
                            Exit For
                        End If
                    Next

                    ' Every script's folder is in neededFolders, so only folder 0, or a FolderID
                    ' with no row in the folder table, puts a script at top level.
                    If folderID = 0 OrElse Not folderIDs.Contains(folderID) Then
                        menus.Add(scriptMenu)
                    End If
                Next
                result = menus
            End If
            Return result
        End Function

        ''' <summary>
        ''' Builds items only when there is exactly one target, it is a Computer, and the user may
        ''' start redirector sessions on it; otherwise returns an empty list.
        ''' </summary>
        Public Function BuildRedirectorsMenuForComputer() As IEnumerable(Of IContextMenuBaseItem)
            Dim result As IEnumerable(Of IContextMenuBaseItem)
            Dim menus As IList(Of IContextMenuBaseItem) = New List(Of IContextMenuBaseItem)
            If Targets.Count = 1 AndAlso
                Targets.First.TargetType = MessagingService.Constants.TargetTypes.Computer _
                AndAlso g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.StartRedirectorSessions, Targets.First.TargetId) Then
                Dim redirectorMenu = GetAgentRedirectorMenus(Targets.First.TargetId)
                ' The agent's redirector menu is converted item by item, and entries that convert
                ' to Nothing are dropped.
                For Each rm As MenuItem In redirectorMenu.MenuItems
                    Dim newM = RedirectorMenuItemToContextMenuItem(rm)
                    If newM IsNot Nothing Then menus.Add(newM)
                Next
                result = menus
            Else
                result = menus
            End If
            Return result
        End Function

        ''' <summary>
        ''' Makes no target or permission check; it converts whatever items RedirectorDevice holds.
        ''' </summary>
        Public Function BuildRedirectorsMenuForNetworkDevice() As IEnumerable(Of IContextMenuBaseItem)
            Dim menus As IList(Of IContextMenuBaseItem) = New List(Of IContextMenuBaseItem)
            Dim redirectorMenu = RedirectorDevice
            For Each rm As MenuItem In redirectorMenu.MenuItems
                Dim newM = RedirectorMenuItemToContextMenuItem(rm)
                If newM IsNot Nothing Then menus.Add(newM)
            Next
            Return menus
        End Function

    End Class
End Namespace
