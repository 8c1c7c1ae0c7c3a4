' Turns the WinForms menus that legacy plugins expose into category items for the side navigation.
' Each builder asks one plugin interface for its menu arrays in a fixed order. It records every
' accepted WinForms item in the shared _actionsHashtable under a key made from the plugin's
' DatabaseGUID and the item text. It then wraps that item in a WinFormItemSupportCommand inside a
' CategoryItem under Constants.LegacyPluginsGuid. Because the hashtable outlives a single call, a
' later call for the same plugin adds nothing for texts it has already registered.
Imports System.ServiceProcess
Imports DevExpress.Mvvm.POCO
Imports EvvaLin.DebugTools
Imports IxbeDor.Classes.Logging
Imports IxbeDor.Controls.CategoryExplorer.Classes
Imports IxbeDor.Controls.CategoryExplorer.Interfaces
Imports IxbeDor.Interfaces
Imports MireVia.ControlCenter.Classes
Imports MireVia.ControlCenter.Interfaces

Namespace ControlCenter.ViewModels
    Partial Public Class ControlCenterSideNavViewModel
        Inherits IxbeDor.ViewModelBase

        ''' <summary>
        ''' Builds the category items for a plugin that exposes IMenu2, which adds a main tool strip
        ''' to the three menus that the IMenu builder also reads. Sources are read in this order:
        ''' main tool strip, then tools, main and view menus. When two sources share a text, only
        ''' the first one reached becomes an item.
        ''' </summary>
        Private Function BuildIMenu2CategoryItems(ccPlugin As Classes.ControlCenterPlugin) As List(Of ICategoryItem)
            Try

                Dim catItem As ICategoryItem
                Dim categoryItems As New List(Of ICategoryItem)
                Dim menu2Obj As EvvaLin.Interfaces.IMenu2 = ccPlugin.Menu2Item
                ' A Nothing array skips that source, and Where drops Nothing entries, so a plugin
                ' may leave any menu unimplemented without failing the build.
                Dim mainToolStripItems As ToolStripItem() = menu2Obj.CreateMainToolStrip
                If mainToolStripItems IsNot Nothing Then
                    For Each tItem As ToolStripItem In mainToolStripItems.Where(Function(o) o IsNot Nothing)
                        ' The key is scoped by plugin, so two plugins may both offer "Export". For
                        ' example, GUID abc with text "Export" gives the key "abc:Export", which
                        ' stays distinct from "xyz:Export".
                        Dim hashItemName As String = $"{ccPlugin.DatabaseGUID}:{tItem.Text}"
                        ' Duplicate keys are skipped rather than passed to Add, which would throw
                        ' on a duplicate key. The first item registered under a key is the one
                        ' kept and shown.
                        If Not _actionsHashtable.ContainsKey(hashItemName) Then
                            _actionsHashtable.Add(hashItemName, tItem)
                            ' AdditionalData carries the same key, so the category item can be
                            ' traced back through _actionsHashtable to the original WinForms item.
                            catItem = New CategoryItem(tItem.Text, Constants.LegacyPluginsGuid, New WinFormItemSupportCommand(tItem), Nothing) With {.AdditionalData = hashItemName}
                            categoryItems.Add(catItem)
                        End If
                    Next
                End If

                ' Tools menu entries come after the tool strip. A tools entry named like a
                ' tool-strip button is therefore dropped.
                Dim toolsMenuItems As MenuItem() = menu2Obj.CreateToolsMenu
                If toolsMenuItems IsNot Nothing Then
                    For Each tItem As MenuItem In toolsMenuItems.Where(Function(o) o IsNot Nothing)
                        Dim hashItemName = $"{ccPlugin.DatabaseGUID}:{tItem.Text}"
                        If Not _actionsHashtable.ContainsKey(hashItemName) Then
                            _actionsHashtable.Add(hashItemName, tItem)
                            catItem = New CategoryItem(tItem.Text, Constants.LegacyPluginsGuid, New WinFormItemSupportCommand(tItem), Nothing) With {.AdditionalData = hashItemName}
                            categoryItems.Add(catItem)
                        End If
                    Next
                End If


                ' The main menu is read third, so it loses any text clash with the tool strip or
                ' tools menu.
                Dim mainMenuItems As MenuItem() = menu2Obj.CreateMainMenu
                If mainMenuItems IsNot Nothing Then
                    For Each tItem As MenuItem In mainMenuItems.Where(Function(o) o IsNot Nothing)
                        Dim hashItemName = $"{ccPlugin.DatabaseGUID}:{tItem.Text}"
                        If Not _actionsHashtable.ContainsKey(hashItemName) Then
                            _actionsHashtable.Add(hashItemName, tItem)
                            catItem = New CategoryItem(tItem.Text, Constants.LegacyPluginsGuid, New WinFormItemSupportCommand(tItem), Nothing) With {.AdditionalData = hashItemName}
                            categoryItems.Add(catItem)
                        End If
                    Next
                End If

                ' The view menu is read last and loses every text clash within the plugin.
                Dim viewMenuItems As MenuItem() = menu2Obj.CreateViewMenu
                If viewMenuItems IsNot Nothing Then
                    For Each tItem As MenuItem In viewMenuItems.Where(Function(o) o IsNot Nothing)
                        Dim hashItemName = $"{ccPlugin.DatabaseGUID}:{tItem.Text}"
                        If Not _actionsHashtable.ContainsKey(hashItemName) Then
                            _actionsHashtable.Add(hashItemName, tItem)
                            catItem = New CategoryItem(tItem.Text, Constants.LegacyPluginsGuid, New WinFormItemSupportCommand(tItem), Nothing) With {.AdditionalData = hashItemName}
                            categoryItems.Add(catItem)
                        End If
                    Next
                End If

                ' The list may be empty when every source is Nothing or every key was already
                ' registered.
                Return categoryItems

            Catch ex As Exception
                ' A failure returns Nothing instead of the partial list. Keys added to
                ' _actionsHashtable before the exception stay there, so a retry will skip those
                ' items.
                LogEvent($"Error in BuildIMenu2CategoryItems for plugin {ccPlugin.DatabasePluginName}: {ex.Message}")
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Builds the category items for a plugin that exposes the older IMenu, which has no tool
        ''' strip. It uses the same key scheme, skips duplicates the same way and gives the same
        ''' Nothing result on failure as the IMenu2 builder.
        ''' </summary>
        Private Function BuildIMenuCategoryItems(ccPlugin As Classes.ControlCenterPlugin) As List(Of ICategoryItem)
            Try

                Dim catItem As ICategoryItem
                Dim categoryItems As New List(Of ICategoryItem)
                Dim menuObj As EvvaLin.Interfaces.IMenu = ccPlugin.MenuItem
                ' Sources are read in the order tools, main, then view, so earlier menus win when
                ' texts clash.
                Dim toolsMenuItems As MenuItem() = menuObj.CreateToolsMenu
                If toolsMenuItems IsNot Nothing Then
                    For Each tItem As MenuItem In toolsMenuItems.Where(Function(o) o IsNot Nothing)
                        Dim hashItemName = $"{ccPlugin.DatabaseGUID}:{tItem.Text}"
                        If Not _actionsHashtable.ContainsKey(hashItemName) Then
                            _actionsHashtable.Add(hashItemName, tItem)
                            catItem = New CategoryItem(tItem.Text, Constants.LegacyPluginsGuid, New WinFormItemSupportCommand(tItem), Nothing) With {.AdditionalData = hashItemName}
                            categoryItems.Add(catItem)
                        End If
                    Next
                End If

                Dim mainMenuItems As MenuItem() = menuObj.CreateMainMenu
                If mainMenuItems IsNot Nothing Then
                    For Each tItem As MenuItem In mainMenuItems.Where(Function(o) o IsNot Nothing)
                        Dim hashItemName = $"{ccPlugin.DatabaseGUID}:{tItem.Text}"
                        If Not _actionsHashtable.ContainsKey(hashItemName) Then
                            _actionsHashtable.Add(hashItemName, tItem)
                            catItem = New CategoryItem(tItem.Text, Constants.LegacyPluginsGuid, New WinFormItemSupportCommand(tItem), Nothing) With {.AdditionalData = hashItemName}
                            categoryItems.Add(catItem)
                        End If
                    Next
                End If

                Dim viewMenuItems As MenuItem() = menuObj.CreateViewMenu
                If viewMenuItems IsNot Nothing Then
                    For Each tItem As MenuItem In viewMenuItems.Where(Function(o) o IsNot Nothing)
                        Dim hashItemName = $"{ccPlugin.DatabaseGUID}:{tItem.Text}"
                        If Not _actionsHashtable.ContainsKey(hashItemName) Then
                            _actionsHashtable.Add(hashItemName, tItem)
                            catItem = New CategoryItem(tItem.Text, Constants.LegacyPluginsGuid, New WinFormItemSupportCommand(tItem), Nothing) With {.AdditionalData = hashItemName}
                            categoryItems.Add(catItem)
                        End If
                    Next
                End If

                ' Returns an empty list, not Nothing, when no new items were found.
                Return categoryItems
            Catch ex As Exception
                ' Only the exception message is logged, tagged with the plugin's
                ' DatabasePluginName. Callers must treat Nothing as a failed build.
                LogEvent($"Error in BuildIMenuCategoryItems for plugin {ccPlugin.DatabasePluginName}: {ex.Message}")
                Return Nothing
            End Try

        End Function


    End Class
End Namespace
