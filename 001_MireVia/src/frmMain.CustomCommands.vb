' Rebuilds the custom-command branch of the main tree, along with the menus that hold custom
' commands, custom menus and plugin menus, using data sets from objCache and the loaded plugins.
' The first Try block clears and re-creates the fixed submenus of mnuCCommands, checks the user's
' permission, then turns each custom-command row into a tree node and a menu item. The second Try
' block re-creates the mnuCMenus submenus, places each custom-menu row, and then places plugin
' menu items. Rows and plugins pick their target submenu by its position, so the fixed submenus
' must be added before any row is placed. mnuCommands and ToolsMenu are not cleared here, so items
' added to them are first checked by text to avoid duplicates when the method runs again.
Imports EvvaLinCommon

Imports EvvaLin.Data
Imports EvvaLin.Interfaces

Imports EvvaLin.CommonScripts

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds no return value: results go straight into treeMain and the form's menus. Exceptions
    ''' in each of the two blocks are swallowed, so a failure leaves whatever was built before it.
    ''' </summary>
    Private Sub fillCCommands(ByRef objdb As db)

        'Tree
        Dim objCCRNode As TreeNode = treeMain.Nodes(2).Nodes(4)
        ' Collects the new tree nodes so the branch can be filled by a single AddRange once all
        ' rows have been read.
        Dim alNodes As ArrayList
        ' Array form of alNodes, which TreeNodeCollection.AddRange needs.
        Dim objNodes() As TreeNode
        ' Reused for the custom-command data set and then for the custom-menu data set; it is
        ' disposed and cleared between the two uses.
        Dim tDS As DataSet
        ' Table Names
        Dim TableName As String
        'Items
        Dim ItemName As String
        ' Shared by both row loops.
        Dim objRow As DataRow
        ' One tree node per custom-command row.
        Dim objChild As TreeNode

        ' Any exception in this block, such as a non-numeric Local or ID value, ends it silently
        ' before AddRange runs, so the tree branch stays empty while the menus keep whatever was
        ' added so far.
        Try
            ' The node at Nodes(2).Nodes(4) is emptied and given icon 101 before the permission
            ' check, so a refresh never leaves stale commands in the tree.
            alNodes = New ArrayList
            objCCRNode.Nodes.Clear()
            objCCRNode.ImageIndex = 101
            objCCRNode.SelectedImageIndex = 101

            ' The 21 submenus are added in a fixed order, and the Select Case below addresses them
            ' only by index: Drives is 0, Services is 5, Memory is 6 and RouterAddress is 20.
            ' Inserting or reordering an entry here moves every mapping after it.
            If Not (mnuCCommands Is Nothing) Then
                mnuCCommands.MenuItems.Clear()
                mnuCCommands.MenuItems.Add("Drives")
                mnuCCommands.MenuItems.Add("Shares")
                mnuCCommands.MenuItems.Add("Printers")
                mnuCCommands.MenuItems.Add("Processes")
                mnuCCommands.MenuItems.Add("Software")
                mnuCCommands.MenuItems.Add("Services")
                mnuCCommands.MenuItems.Add("Memory")
                mnuCCommands.MenuItems.Add("Processors")
                mnuCCommands.MenuItems.Add("Users")
                mnuCCommands.MenuItems.Add("BrowseList")
                mnuCCommands.MenuItems.Add("LocalShares")
                mnuCCommands.MenuItems.Add("NetworkInterface")
                mnuCCommands.MenuItems.Add("Commands")
                mnuCCommands.MenuItems.Add("Tasks")
                mnuCCommands.MenuItems.Add("UploadedFiles")
                mnuCCommands.MenuItems.Add("Patching")
                mnuCCommands.MenuItems.Add("Logs")
                mnuCCommands.MenuItems.Add("StartupList")
                mnuCCommands.MenuItems.Add("Monitors")
                mnuCCommands.MenuItems.Add("LocalAddress")
                mnuCCommands.MenuItems.Add("RouterAddress")
            End If

            'Make sure the user may manage custom commands
            If Not (g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.svcCreateEditDeleteCustomCommands)) Then
                ' Exit Try leaves only this Try, so a user without this permission gets no custom
                ' commands, while custom menus and plugin menu items still load below. The tree
                ' node and mnuCCommands have already been cleared and reset above by this point,
                ' so neither holds custom commands.
                Exit Try
            End If

            ' Grab the info we want
            tDS = objCache.RSCustomCommands
            'Check the returned values
            If (tDS IsNot Nothing) AndAlso (tDS.Tables(0).Rows.Count > 0) Then
                ' Each row produces a tree node, plus at most one menu item chosen by its Local
                ' column.
                For Each objRow In tDS.Tables(0).Rows
                    ' Add to the tree
                    ItemName = objRow.Item("Name").ToString
                    ' With bShowIDs set, a row named Reboot with ID 7 shows as "Reboot (7)". The
                    ' Tag gets the plain integer ID in either case.
                    If bShowIDs Then
                        ItemName &= " (" & objRow.Item("ID").ToString & ")"
                    End If
                    ' Icon 21 marks a single command, while 101 marks the parent branch.
                    objChild = New TreeNode(ItemName)
                    With objChild
                        .Tag = CInt(objRow.Item("ID"))
                        .ImageIndex = 21
                        .SelectedImageIndex = 21
                    End With
                    ' The node is only collected here; nothing reaches the tree until AddRange
                    ' after the loop.
                    alNodes.Add(objChild)

                    'Add to the Menu
                    TableName = objRow.Item("Name").ToString & vbNullChar & objRow.Item("ID").ToString
                    ' TableName is the name, a null character and the ID. Two commands with the
                    ' same name therefore get different texts, and the duplicate checks below
                    ' compare name and ID together. Local values outside 0 to 26 add no menu item,
                    ' but the tree node is still kept.
                    Select Case CInt(objRow.Item("Local"))
                        ' Local 0 to 5 map one-to-one onto mnuCCommands submenus 0 to 5, so for
                        ' example Local 3 lands under Processes.
                        Case 0 : mnuCCommands.MenuItems(0).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        Case 1 : mnuCCommands.MenuItems(1).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        Case 2 : mnuCCommands.MenuItems(2).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        Case 3 : mnuCCommands.MenuItems(3).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        Case 4 : mnuCCommands.MenuItems(4).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        Case 5 : mnuCCommands.MenuItems(5).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        ' Local 6 to 11 go to submenus 0 to 5 of mnuCommands instead. That menu is
                        ' not cleared in this method, so the text check keeps a second run from
                        ' adding the same command again. mnuCommands must already have at least
                        ' six submenus.
                        Case 6
                            'Drives
                            Dim bFound As Boolean = False
                            For Each tMenu As MenuItem In mnuCommands.MenuItems(0).MenuItems
                                If tMenu.Text = TableName Then
                                    bFound = True
                                    Exit For
                                End If
                            Next
                            If Not (bFound) Then mnuCommands.MenuItems(0).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        Case 7
                            'Printers
                            Dim bFound As Boolean = False
                            For Each tMenu As MenuItem In mnuCommands.MenuItems(1).MenuItems
                                If tMenu.Text = TableName Then
                                    bFound = True
                                    Exit For
                                End If
                            Next
                            If Not (bFound) Then mnuCommands.MenuItems(1).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        Case 8
                            'BrowseList
                            Dim bFound As Boolean = False
                            For Each tMenu As MenuItem In mnuCommands.MenuItems(2).MenuItems
                                If tMenu.Text = TableName Then
                                    bFound = True
                                    Exit For
                                End If
                            Next
                            If Not (bFound) Then mnuCommands.MenuItems(2).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        Case 9
                            'LocalShares
                            Dim bFound As Boolean = False
                            For Each tMenu As MenuItem In mnuCommands.MenuItems(3).MenuItems
                                If tMenu.Text = TableName Then
                                    bFound = True
                                    Exit For
                                End If
                            Next
                            If Not (bFound) Then mnuCommands.MenuItems(3).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        Case 10
                            'Commands
                            Dim bFound As Boolean = False
                            For Each tMenu As MenuItem In mnuCommands.MenuItems(4).MenuItems
                                If tMenu.Text = TableName Then
                                    bFound = True
                                    Exit For
                                End If
                            Next
                            If Not (bFound) Then mnuCommands.MenuItems(4).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        Case 11
                            'UploadedFiles
                            Dim bFound As Boolean = False
                            For Each tMenu As MenuItem In mnuCommands.MenuItems(5).MenuItems
                                If tMenu.Text = TableName Then
                                    bFound = True
                                    Exit For
                                End If
                            Next
                            If Not (bFound) Then mnuCommands.MenuItems(5).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        ' Local 12 to 26 are shifted down by six onto mnuCCommands submenus 6 to
                        ' 20. For example, Local 12 goes to index 6 (Memory) and Local 26 goes to
                        ' index 20 (RouterAddress).
                        Case 12 : mnuCCommands.MenuItems(6).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        Case 13 : mnuCCommands.MenuItems(7).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        Case 14 : mnuCCommands.MenuItems(8).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        Case 15 : mnuCCommands.MenuItems(9).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        Case 16 : mnuCCommands.MenuItems(10).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        Case 17 : mnuCCommands.MenuItems(11).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        Case 18 : mnuCCommands.MenuItems(12).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        Case 19 : mnuCCommands.MenuItems(13).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        Case 20 : mnuCCommands.MenuItems(14).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        Case 21 : mnuCCommands.MenuItems(15).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        Case 22 : mnuCCommands.MenuItems(16).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        Case 23 : mnuCCommands.MenuItems(17).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        Case 24 : mnuCCommands.MenuItems(18).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        Case 25 : mnuCCommands.MenuItems(19).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                        Case 26 : mnuCCommands.MenuItems(20).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomCommand))
                    End Select
                Next
            End If
            ' If the cache returned Nothing, Dispose throws. The empty Catch absorbs that, so the
            ' tree-filling steps below still run.
            Try
                tDS.Dispose()
            Catch
            End Try
            ' Clearing the reference lets the next block reuse tDS for the custom-menu data set.
            tDS = Nothing

            ' Fill the Main Tree
            ReDim objNodes(alNodes.Count - 1)
            ' With no rows, or a null data set, the ReDim to Count - 1 gives a zero-length array,
            ' and AddRange then adds nothing.
            alNodes.CopyTo(objNodes, 0)
            alNodes = Nothing
            objCCRNode.Nodes.AddRange(objNodes)

        Catch ex As Exception
        End Try

        ' Runs whether or not the first block failed or exited early, so custom menus and plugin
        ' menus do not depend on the custom-command permission.
        Try

            ' The four submenus are addressed by index below: Tickets is 0, Time is 1 and Alerts
            ' is 2.
            If Not (mnuCMenus Is Nothing) Then
                mnuCMenus.MenuItems.Clear()
                mnuCMenus.MenuItems.Add("Tickets")
                mnuCMenus.MenuItems.Add("Time")
                mnuCMenus.MenuItems.Add("Alerts")
                mnuCMenus.MenuItems.Add("Tools")
            End If

            'Get Custom Menu Items
            tDS = objCache.RSCustomMenus
            ' The first column of each row supplies the menu text. Unlike custom commands, no ID
            ' is appended, so rows sharing a text are told apart only by the duplicate checks
            ' where those exist.
            If (tDS IsNot Nothing) AndAlso (tDS.Tables(0).Rows.Count > 0) Then
                For Each objRow In tDS.Tables(0).Rows
                    ' Add to the main menu 
                    Select Case CInt(objRow.Item("MenuLocation"))
                        ' MenuLocation 0 adds a top-level item to mnuCommands. That menu is not
                        ' cleared here, so matching by text keeps repeated calls from duplicating
                        ' the entry.
                        Case 0
                            Dim bFound As Boolean = False
                            For Each tMenu As MenuItem In mnuCommands.MenuItems
                                If tMenu.Text = objRow.Item(0).ToString Then
                                    bFound = True
                                    Exit For
                                End If
                            Next
                            If Not (bFound) Then mnuCommands.MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        ' Locations 1 to 3 map to mnuCMenus submenus 0 to 2 (Tickets, Time,
                        ' Alerts). These submenus were just re-created, so they need no duplicate
                        ' check.
                        Case 1 : mnuCMenus.MenuItems(0).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        Case 2 : mnuCMenus.MenuItems(1).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        Case 3 : mnuCMenus.MenuItems(2).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        ' ToolsMenu is also left uncleared by this method, so it gets the same
                        ' text check as case 0.
                        Case 4
                            'Tools Menu
                            Dim bFound As Boolean = False
                            For Each tMenu As MenuItem In ToolsMenu.MenuItems
                                If tMenu.Text = objRow.Item(0).ToString Then
                                    bFound = True
                                    Exit For
                                End If
                            Next
                            If Not (bFound) Then ToolsMenu.MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        ' Locations 5 to 25 map onto mnuCCommands submenus 0 to 20, shifted by
                        ' five. For example, location 9 goes to index 4 (Software) and location 25
                        ' to index 20 (RouterAddress). This relies on the first block having
                        ' re-created those submenus, which it does before its permission check.
                        Case 5 : mnuCCommands.MenuItems(0).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        Case 6 : mnuCCommands.MenuItems(1).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        Case 7 : mnuCCommands.MenuItems(2).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        Case 8 : mnuCCommands.MenuItems(3).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        Case 9 : mnuCCommands.MenuItems(4).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        Case 10 : mnuCCommands.MenuItems(5).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        Case 11 : mnuCCommands.MenuItems(6).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        Case 12 : mnuCCommands.MenuItems(7).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        Case 13 : mnuCCommands.MenuItems(8).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        Case 14 : mnuCCommands.MenuItems(9).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        Case 15 : mnuCCommands.MenuItems(10).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        Case 16 : mnuCCommands.MenuItems(11).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        Case 17 : mnuCCommands.MenuItems(12).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        Case 18 : mnuCCommands.MenuItems(13).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        Case 19 : mnuCCommands.MenuItems(14).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        Case 20 : mnuCCommands.MenuItems(15).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        Case 21 : mnuCCommands.MenuItems(16).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        Case 22 : mnuCCommands.MenuItems(17).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        Case 23 : mnuCCommands.MenuItems(18).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        Case 24 : mnuCCommands.MenuItems(19).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        Case 25 : mnuCCommands.MenuItems(20).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                        ' Any other location, including negative values, falls back to the Tickets
                        ' submenu.
                        Case Else
                            mnuCMenus.MenuItems(0).MenuItems.Add(objRow.Item(0).ToString, New EventHandler(AddressOf CustomMenuClick))
                    End Select
                Next
            End If
            ' As in the first block, a null data set makes Dispose throw, and the empty Catch
            ' absorbs it so the plugin menus are still built.
            Try
                tDS.Dispose()
            Catch
            End Try
            tDS = Nothing


            '========================================================================================================
            'Plugin Custom Menus
            '========================================================================================================

            Dim customMenu As ICustomMenu

            ' Each plugin decides for itself whether to show its item, based on the user's command
            ' level, the low permission value and the user's classes as a comma-separated list. An
            ' exception from one plugin reaches the outer Catch and stops all remaining plugins.
            For Each customMenu In objPlugin.CustomMenuPlugin.Values
                'Verify that the plugin wants the menu shown to that technician
                If customMenu.ShowMenu(g_Permissions.User.CommandLevel, g_Permissions.UserPermissionLow, SqlHelper.IntegerListToCSV(g_Permissions.User.UserClasses)) Then

                    ' The GUID takes the place of the ID after the null character, so plugin items
                    ' follow the same name-plus-key text layout as custom commands but route to
                    ' SendCustomPluginCommand.
                    TableName = customMenu.MenuText & vbNullChar & customMenu.MenuGUID
                    ' The enum cases choose the target submenu. Locations that match no case add
                    ' nothing.
                    Select Case customMenu.MenuLocation
                        Case MenuLocations.mlCommandsMenu_under_CustomCommands : mnuCCommands.MenuItems(0).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case MenuLocations.mlCommandsMenu_under_CustomReports : mnuCCommands.MenuItems(1).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case MenuLocations.mlCommandsMenu_under_Groups : mnuCCommands.MenuItems(2).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case MenuLocations.mlCommandsMenu_under_NewCustomReports : mnuCCommands.MenuItems(3).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case MenuLocations.mlCommandsMenu_under_Scripts : mnuCCommands.MenuItems(4).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case MenuLocations.mlCommandsMenu_under_Searches : mnuCCommands.MenuItems(5).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))

                        ' These six locations use mnuCommands submenus 0 to 5 with the same text
                        ' check as custom commands 6 to 11, so a plugin item is not repeated when
                        ' the method runs again.
                        Case MenuLocations.mlCommandsMenu_under_Drives
                            'Drives
                            Dim bFound As Boolean = False
                            For Each tMenu As MenuItem In mnuCommands.MenuItems(0).MenuItems
                                If tMenu.Text = TableName Then
                                    bFound = True
                                    Exit For
                                End If
                            Next
                            If Not (bFound) Then mnuCommands.MenuItems(0).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case MenuLocations.mlCommandsMenu_under_Printers
                            'Printers
                            Dim bFound As Boolean = False
                            For Each tMenu As MenuItem In mnuCommands.MenuItems(1).MenuItems
                                If tMenu.Text = TableName Then
                                    bFound = True
                                    Exit For
                                End If
                            Next
                            If Not (bFound) Then mnuCommands.MenuItems(1).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case MenuLocations.mlCommandsMenu_under_BrowseList
                            'Browse/List
                            Dim bFound As Boolean = False
                            For Each tMenu As MenuItem In mnuCommands.MenuItems(2).MenuItems
                                If tMenu.Text = TableName Then
                                    bFound = True
                                    Exit For
                                End If
                            Next
                            If Not (bFound) Then mnuCommands.MenuItems(2).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case MenuLocations.mlCommandsMenu_under_LocalShares
                            'LocalShares
                            Dim bFound As Boolean = False
                            For Each tMenu As MenuItem In mnuCommands.MenuItems(3).MenuItems
                                If tMenu.Text = TableName Then
                                    bFound = True
                                    Exit For
                                End If
                            Next
                            If Not (bFound) Then mnuCommands.MenuItems(3).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case MenuLocations.mlCommandsMenu_under_Commands
                            'Commands
                            Dim bFound As Boolean = False
                            For Each tMenu As MenuItem In mnuCommands.MenuItems(4).MenuItems
                                If tMenu.Text = TableName Then
                                    bFound = True
                                    Exit For
                                End If
                            Next
                            If Not (bFound) Then mnuCommands.MenuItems(4).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case MenuLocations.mlCommandsMenu_under_UploadedFiles
                            'UploadedFiles
                            Dim bFound As Boolean = False
                            For Each tMenu As MenuItem In mnuCommands.MenuItems(5).MenuItems
                                If tMenu.Text = TableName Then
                                    bFound = True
                                    Exit For
                                End If
                            Next
                            If Not (bFound) Then mnuCommands.MenuItems(5).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        ' This location uses mnuCCommands submenu 6, which is the same slot as
                        ' custom-command Local 12.
                        Case MenuLocations.mlCustomCommandsMenu
                            mnuCCommands.MenuItems(6).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        ' Numeric values 13 to 26 are tested after the enum cases above and map
                        ' onto mnuCCommands submenus 7 to 20 in order, so for example 20 goes to
                        ' index 14 (UploadedFiles).
                        Case 13 : mnuCCommands.MenuItems(7).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case 14 : mnuCCommands.MenuItems(8).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case 15 : mnuCCommands.MenuItems(9).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case 16 : mnuCCommands.MenuItems(10).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case 17 : mnuCCommands.MenuItems(11).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case 18 : mnuCCommands.MenuItems(12).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case 19 : mnuCCommands.MenuItems(13).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case 20 : mnuCCommands.MenuItems(14).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case 21 : mnuCCommands.MenuItems(15).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case 22 : mnuCCommands.MenuItems(16).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case 23 : mnuCCommands.MenuItems(17).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case 24 : mnuCCommands.MenuItems(18).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case 25 : mnuCCommands.MenuItems(19).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case 26 : mnuCCommands.MenuItems(20).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))

                        ' These two cases use mnuCommands submenus 6 and 7. They need mnuCommands
                        ' to have at least eight submenus, which is two more than the
                        ' custom-command cases use.
                        Case MenuLocations.mlCommandsMenu_under_Patching
                            Dim bFound As Boolean = False
                            For Each tMenu As MenuItem In mnuCommands.MenuItems(6).MenuItems
                                If tMenu.Text = TableName Then
                                    bFound = True
                                    Exit For
                                End If
                            Next
                            If Not (bFound) Then mnuCommands.MenuItems(6).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case MenuLocations.mlCommandsMenu_under_TeamViewer
                            Dim bFound As Boolean = False
                            For Each tMenu As MenuItem In mnuCommands.MenuItems(7).MenuItems
                                If tMenu.Text = TableName Then
                                    bFound = True
                                    Exit For
                                End If
                            Next
                            If Not (bFound) Then mnuCommands.MenuItems(7).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))

                            'Menus
                        Case MenuLocations.mlContextMenu_under_Tickets : mnuCMenus.MenuItems(0).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        ' The three context locations map onto the Tickets, Time and Alerts
                        ' submenus of mnuCMenus that were re-created at the start of this block.
                        Case MenuLocations.mlContextMenu_under_Time : mnuCMenus.MenuItems(1).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                        Case MenuLocations.mlContextMenu_under_Alerts : mnuCMenus.MenuItems(2).MenuItems.Add(TableName, New EventHandler(AddressOf SendCustomPluginCommand))
                    End Select
                End If
            Next


        Catch ex As Exception
            ' Leaves the method with the menus as built up to the failing row or plugin. Nothing
            ' is undone or reported.
            Return
        End Try

    End Sub
End Class
