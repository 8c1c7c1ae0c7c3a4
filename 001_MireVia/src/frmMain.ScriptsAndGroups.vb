' Rebuilds two branches of the main navigation tree from cached data sets: the scripts branch
' under the fourth root node, with four script context menus, and the groups branch under the
' seventh root node. FillScripts makes three passes: folders first, then tree script nodes, then
' menu script items. Hashtables keyed by folder ID carry folder nodes between the passes, and
' RemoveEmptyMenuFolder prunes menu folders left empty. FillGroups links each group to its parent
' through objCache.SavedNodes, passes permissions down the hierarchy and refills the objCache
' group lists. Both methods log failures instead of throwing.
Imports MireVia.Interfaces.TreeList
Imports MireVia.Interfaces.XtraGrid
Imports DevExpress.XtraBars
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraGrid
Imports System.Management
Imports System.ServiceProcess
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports EvvaLin
Imports EvvaLinCommon
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Collections.Generic
Imports DevExpress.XtraGrid.Columns
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Security.Permissions
Imports Microsoft.VisualBasic.CallType
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports System.Web.HttpUtility
Imports DevExpress.XtraCharts
Imports TreeNode = System.Windows.Forms.TreeNode
Imports EvvaLinCommon.ColorManipulation
Imports MireVia.Controls.EPPlus
Imports DevExpress.XtraPrinting

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

#Region " Public Variables  "
#End Region

#Region " Private Variables "
#End Region

#Region " Private Methods "

	''' <summary>
	''' Only users with script access get folders and scripts. Without it, the tree branch is left
	''' empty and the four menus are new items with no children.
	''' </summary>
	Private Sub FillScripts()
		Try

			treeMain.Nodes(3).ImageIndex = 96
			treeMain.Nodes(3).SelectedImageIndex = 96

			treeMain.Nodes(3).Nodes.Clear()

			' The menus are recreated on each call, so no item from a previous fill is reused.
			mnuComputerScripts = New MenuItem("Scripts")
			mnuClientScripts = New MenuItem("Client Scripts")
			mnuNetDeviceScripts = New MenuItem("Network Device Scripts")
			mnuContactScripts = New MenuItem("Contact Scripts")

			If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AccessScripts) Then

				Dim TreeFolders As New Hashtable
				Dim MenuFolders As New Hashtable
				Dim CMenuFolders As New Hashtable
				Dim NetDevMenuFolders As New Hashtable
				Dim ContactMenuFolders As New Hashtable

				Dim SavedFolders As New ArrayList

				Dim RS As DataSet = objCache.RSScriptFolders
				If RS IsNot Nothing Then
					If RS.Tables(0).Rows.Count > 0 Then
						For Each R As DataRow In RS.Tables(0).Rows
							Try
								Dim aNode As TreeNode = Nothing
								Dim aMenuNode As MenuItem = Nothing
								Dim aCMenuNode As MenuItem = Nothing
								Dim TempText As String = ""
								Dim aNetDevMenuNode As MenuItem = Nothing
								Dim aContactMenuNode As MenuItem = Nothing

								' A folder finds its parent only if the parent's row came earlier.
								' Otherwise, as with ParentID 0, it goes to the root of the tree
								' and of each menu.
								If TreeFolders.ContainsKey(CInt(R("ParentID"))) Then
									aNode = TreeFolders(CInt(R("ParentID")))
									aMenuNode = MenuFolders(CInt(R("ParentID")))
								Else
									aNode = Nothing
									aMenuNode = mnuComputerScripts
								End If
								If CMenuFolders.ContainsKey(CInt(R("ParentID"))) Then
									aCMenuNode = CMenuFolders(CInt(R("ParentID")))
								Else
									aCMenuNode = mnuClientScripts
								End If
								If NetDevMenuFolders.ContainsKey(CInt(R("ParentID"))) Then
									aNetDevMenuNode = NetDevMenuFolders(CInt(R("ParentID")))
								Else
									aNetDevMenuNode = mnuNetDeviceScripts
								End If
								If ContactMenuFolders.ContainsKey(CInt(R("ParentID"))) Then
									aContactMenuNode = ContactMenuFolders(CInt(R("ParentID")))
								Else
									aContactMenuNode = mnuContactScripts
								End If

								Dim bNode As New TreeNode(R("Name").ToString)
								If aNode IsNot Nothing Then
									' Inserting at 0 reverses row order: rows A then B under one
									' parent show as B, A. Root folders wait in SavedFolders and
									' are attached after the scripts.
									aNode.Nodes.Insert(0, bNode)
								Else
									SavedFolders.Insert(0, bNode)
								End If
								aNode = bNode
								With aNode
									.Tag = R("FolderID").ToString
									.ImageIndex = 95
									.SelectedImageIndex = 95
								End With

								' A repeated FolderID makes Add throw. The catch logs it and the
								' remaining folder rows still load.
								TreeFolders.Add(CInt(R("FolderID")), aNode)

								Dim aNewMenuNode As New MenuItem(R("Name").ToString)
								aMenuNode.MenuItems.Add(0, aNewMenuNode)
								aMenuNode = aNewMenuNode

								Dim cmenuNewMenuNode As New MenuItem(R("Name").ToString)
								aCMenuNode.MenuItems.Add(0, cmenuNewMenuNode)
								aCMenuNode = cmenuNewMenuNode

								Dim netDevmenuNewMenuNode As New MenuItem(R("Name").ToString)
								aNetDevMenuNode.MenuItems.Add(0, netDevmenuNewMenuNode)
								aNetDevMenuNode = netDevmenuNewMenuNode

								Dim contactmenuNewMenuNode As New MenuItem(R("Name").ToString)
								aContactMenuNode.MenuItems.Add(0, contactmenuNewMenuNode)
								aContactMenuNode = contactmenuNewMenuNode

								' Each menu kind records its own folder item under the same
								' FolderID, so later folder rows and script rows can find it.
								MenuFolders.Add(CInt(R("FolderID")), aMenuNode)
								CMenuFolders.Add(CInt(R("FolderID")), aCMenuNode)
								NetDevMenuFolders.Add(CInt(R("FolderID")), aNetDevMenuNode)

								ContactMenuFolders.Add(CInt(R("FolderID")), aContactMenuNode)
							Catch ex As Exception
								g_Logger.LogEventHandler("FillScripts.Menus", ex)
							End Try
						Next
					End If
				End If
				' When RS is Nothing, Dispose raises an exception that this empty catch absorbs.
				Try
					RS.Dispose()
				Catch
				End Try


				RS = objCache.RSScriptsEdit
				If RS IsNot Nothing Then
					If RS.Tables(0).Rows.Count > 0 Then
						For Each R As DataRow In RS.Tables(0).Rows
							Dim TempID As Integer
							' The first column becomes the node Tag, while ScriptID is the cache
							' key and the ID shown in the text.
							TempID = CInt(R(0))
							Dim TempNode As TreeNode
							Dim TempText As String
							' A script row has no per-row catch, so one failing row ends the whole
							' fill through the outer handler.
							If TreeFolders.ContainsKey(CInt(R("FolderID"))) Then
								TempNode = TreeFolders(CInt(R("FolderID")))
							Else
								' Scripts whose folder is not in TreeFolders sit directly under
								' the scripts root.
								TempNode = treeMain.Nodes(3)
							End If
							If bShowIDs Then
								TempText = R("Name").ToString & " (" & R("ScriptID").ToString & ")"
							Else
								TempText = R("Name").ToString
							End If
							' Root-level scripts are added here, before the root folders, so they
							' appear above them.
							Dim bNode As TreeNode = TempNode.Nodes.Add(TempText)
							With bNode
								.Tag = TempID.ToString
								.ImageIndex = 63
								.SelectedImageIndex = 63
							End With
							objCache.AddNode(CInt(R("ScriptID")), clsCache.NodeType.Scripts, bNode)
						Next
					End If
				End If

				Try
					RS.Dispose()
				Catch
				End Try
				' With no root folders the upper bound is -1, which gives an empty array, and
				' AddRange adds nothing.
				Dim NodeList(SavedFolders.Count - 1) As TreeNode
				SavedFolders.CopyTo(NodeList, 0)

				treeMain.Nodes(3).Nodes.AddRange(NodeList)

				RS = objCache.RSScripts
				If RS IsNot Nothing Then
					Dim TempMenuNode As MenuItem
					Dim TempCMenuNode As MenuItem
					Dim TempNetDevMenuNode As MenuItem
					Dim TempContactMenuNode As MenuItem
					If RS.Tables(0).Rows.Count > 0 Then
						For Each R As DataRow In RS.Tables(0).Rows
							Dim TempID As Integer
							TempID = CInt(R(0))
							If MenuFolders.ContainsKey(CInt(R("FolderID"))) Then
								TempMenuNode = MenuFolders(CInt(R("FolderID")))
							Else
								TempMenuNode = mnuComputerScripts
							End If
							If CMenuFolders.ContainsKey(CInt(R("FolderID"))) Then
								TempCMenuNode = CMenuFolders(CInt(R("FolderID")))
							Else
								TempCMenuNode = mnuClientScripts
							End If
							If NetDevMenuFolders.ContainsKey(CInt(R("FolderID"))) Then
								TempNetDevMenuNode = NetDevMenuFolders(CInt(R("FolderID")))
							Else
								TempNetDevMenuNode = mnuNetDeviceScripts
							End If
							If ContactMenuFolders.ContainsKey(CInt(R("FolderID"))) Then
								TempContactMenuNode = ContactMenuFolders(CInt(R("FolderID")))
							Else
								TempContactMenuNode = mnuContactScripts
							End If
							' Bits 32, 64 and 128 mark computer, network device and contact
							' scripts. With ComputerScript 0, Flags 64 goes to the network device
							' menu. Flags 96 also goes there, because the computer bit only keeps
							' the script out of the client menu. Flags 32 alone matches no branch
							' and gets no menu item.
							Dim Flags As Integer = CInt(R("ScriptFlags"))
							Dim Computer As Boolean = ((Flags And 32) <> 0)
							Dim NetDevice As Boolean = ((Flags And 64) <> 0)
							Dim Contact As Boolean = ((Flags And 128) <> 0)

							' Rows with a nonzero FunctionScript get no menu item.
							If CInt(R("FunctionScript")) = 0 Then
								If CInt(R("ComputerScript")) > 0 Then
									' The Chr(0) separator and the ID in the text mark an item as
									' a script rather than a folder. The final pruning relies on
									' this to keep script items.
									TempMenuNode.MenuItems.Add(R("Name").ToString & Chr(0) & TempID, AddressOf ScriptMenuClick)
								ElseIf Not Computer AndAlso Not NetDevice AndAlso Not Contact Then
									TempCMenuNode.MenuItems.Add(R("Name").ToString & Chr(0) & TempID, AddressOf ScriptMenuClick)
								ElseIf NetDevice Then
									TempNetDevMenuNode.MenuItems.Add(R("Name").ToString & Chr(0) & TempID, AddressOf ScriptMenuClick)
								ElseIf Contact Then
									TempContactMenuNode.MenuItems.Add(R("Name").ToString & Chr(0) & TempID, AddressOf ScriptMenuClick)
								End If
							End If
						Next
					End If
				End If
				Try
					RS.Dispose()
				Catch
				End Try

				' Each menu kind has its own catch, so a failure in one still lets the others be
				' pruned.
				Try
					For Each aMenu As MenuItem In MenuFolders.Values
						RemoveEmptyMenuFolder(aMenu, mnuComputerScripts)
					Next
				Catch ex As Exception
					g_Logger.LogEventHandler("FillScripts.SavedMenus", ex)
				End Try
				Try
					For Each aMenu As MenuItem In CMenuFolders.Values
						RemoveEmptyMenuFolder(aMenu, mnuClientScripts)
					Next
				Catch ex As Exception
					g_Logger.LogEventHandler("FillScripts.SavedCMenus", ex)
				End Try
				Try
					For Each aMenu As MenuItem In NetDevMenuFolders.Values
						RemoveEmptyMenuFolder(aMenu, mnuNetDeviceScripts)
					Next
				Catch ex As Exception
					g_Logger.LogEventHandler("FillScripts.savedNetDevMenus", ex)
				End Try
				Try
					For Each aMenu As MenuItem In ContactMenuFolders.Values
						RemoveEmptyMenuFolder(aMenu, mnuContactScripts)
					Next
				Catch ex As Exception
					g_Logger.LogEventHandler("FillScripts.savedContactMenus", ex)
				End Try

				TreeFolders.Clear()
				MenuFolders.Clear()
				CMenuFolders.Clear()
				NetDevMenuFolders.Clear()
				ContactMenuFolders.Clear()
			End If

			' These passes run even without script access. They drop top-level entries that have
			' no Chr(0) and no children, meaning folders that are still empty. The items are
			' copied to a list first, because removing from MenuItems while enumerating it would
			' break the loop.
			Dim t As ArrayList
			t = New ArrayList(mnuComputerScripts.MenuItems)
			For Each aMenu As MenuItem In t
				If aMenu IsNot Nothing AndAlso Not aMenu.Text.Contains(Chr(0)) AndAlso aMenu.MenuItems.Count = 0 Then
					mnuComputerScripts.MenuItems.Remove(aMenu)
				End If
			Next
			t = New ArrayList(mnuClientScripts.MenuItems)
			For Each aMenu As MenuItem In t
				If aMenu IsNot Nothing AndAlso Not aMenu.Text.Contains(Chr(0)) AndAlso aMenu.MenuItems.Count = 0 Then
					mnuClientScripts.MenuItems.Remove(aMenu)
				End If
			Next
			t = New ArrayList(mnuNetDeviceScripts.MenuItems)
			For Each aMenu As MenuItem In t
				If aMenu IsNot Nothing AndAlso Not aMenu.Text.Contains(Chr(0)) AndAlso aMenu.MenuItems.Count = 0 Then
					mnuNetDeviceScripts.MenuItems.Remove(aMenu)
				End If
			Next

			t = New ArrayList(mnuContactScripts.MenuItems)
			For Each aMenu As MenuItem In t
				If aMenu IsNot Nothing AndAlso Not aMenu.Text.Contains(Chr(0)) AndAlso aMenu.MenuItems.Count = 0 Then
					mnuContactScripts.MenuItems.Remove(aMenu)
				End If
			Next

		Catch ex As Exception
			g_Logger.LogEventHandler("FillScripts", ex)
		End Try
	End Sub

	''' <summary>
	''' Removes a script menu folder left with no items, and each parent folder that this leaves
	''' empty, up to the root menu.
	''' </summary>
	Private Sub RemoveEmptyMenuFolder(ByVal aMenu As MenuItem, ByVal root As MenuItem)
		' Example: root > A > B, with B empty and A holding only B. B is removed, then A is empty
		' and is removed, then aMenu becomes root and the loop stops. TryCast yields Nothing when
		' the parent is not a MenuItem, which also ends the loop.
		Do While aMenu IsNot Nothing AndAlso aMenu IsNot root AndAlso aMenu.Parent IsNot Nothing AndAlso aMenu.MenuItems.Count = 0
			Dim p As MenuItem = TryCast(aMenu.Parent, MenuItem)
			aMenu.Parent.MenuItems.Remove(aMenu)
			aMenu = p
		Loop
	End Sub

	''' <summary>
	''' Resets the cached group lists, shortcuts and group permissions, so they hold only the
	''' current RSGroups rows. Top-level groups are collected in Nodes and attached in one AddRange
	''' at the end.
	''' </summary>
	Private Sub FillGroups()
		Dim aNode As TreeNode

		Dim Nodes As ArrayList
		Dim TreeGroups As Hashtable
		Dim SavedNodes As Hashtable
		Dim RS As DataSet

		Dim i As Long

		Try
			' Returns before touching anything when the tree control has already been disposed.
			If treeMain.IsDisposed Then Exit Sub

			treeMain.Nodes(6).ImageIndex = 37
			treeMain.Nodes(6).SelectedImageIndex = 37
			treeMain.Nodes(6).Nodes.Clear()

			objCache.GroupList.Clear()
			objCache.Groups.Clear()
			objCache.GroupShortcut.Clear()
			g_Permissions.GroupPerm.Clear()

			Nodes = New ArrayList()
			SavedNodes = objCache.SavedNodes
			TreeGroups = New Hashtable()

			RS = objCache.RSGroups
			If RS IsNot Nothing Then
				If RS.Tables(0).Rows.Count > 0 Then
					For Each R As DataRow In RS.Tables(0).Rows

						Try

							aNode = Nothing

							Dim TempText As String = ""

							If bShowIDs Then
								TempText = R("Name").ToString & " (" & R("GroupID").ToString & ")"
							Else
								TempText = R("Name").ToString
							End If

							Dim bNode As TreeNode = New TreeNode(TempText)

							' Parents are looked up in objCache.SavedNodes under the ID plus 0.4,
							' so ParentID 12 uses key 12.4, the same key form as TreeTips. A
							' parent not found there puts the group at the top level.
							If CInt(R("ParentID")) = 0 Then
								aNode = treeMain.Nodes(6)
								Nodes.Add(bNode)
							ElseIf SavedNodes.ContainsKey(CInt(R("ParentID")) + 0.4) Then
								aNode = SavedNodes(CInt(R("ParentID")) + 0.4)
								aNode.Nodes.Add(bNode)
							End If

							If aNode Is Nothing Then
								aNode = treeMain.Nodes(6)
								Nodes.Add(bNode)
							End If

							aNode = bNode

							objCache.AddNode(CInt(R("GroupID")), clsCache.NodeType.Groups, aNode)
							' Permission is inherited from the parent's value in TreeGroups unless
							' the row has its own. Example: parent 5 stored 7 and the child's
							' Permission is null, so the child gets 7. A parent not yet in
							' TreeGroups yields Nothing, which becomes 0.
							i = 0
							If CInt(R("ParentID")) > 0 Then
								i = TreeGroups(CInt(R("ParentID")))
							End If
							If Not R.IsNull("Permission") Then
								i = Convert.ToInt64(R("Permission"))
							End If
							' A repeated GroupID makes Add throw. The row's catch logs it, after
							' its node has already been attached.
							g_Permissions.GroupPerm.Add(CInt(R("GroupID")), i)
							TreeGroups.Add(CInt(R("GroupID")), i)

							With aNode
								' Wrapping both the list and the ID in commas makes the match
								' exact. With AccessGroups "3,14", ID 14 matches ",14," inside
								' ",3,14," while ID 1 does not. The CreateGroups right grants
								' every group.
								If ("," & g_Permissions.AccessGroups & ",").IndexOf("," & R("GroupID").ToString & ",") > -1 OrElse g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CreateGroups) Then
									.Tag = R("GroupID").ToString
									.ImageIndex = 37
									.SelectedImageIndex = 37
									' The HOLDER child makes the collapsed node show an expand
									' button.
									.Nodes.Add("HOLDER")
									.Collapse()
									If CInt(R("GroupType")) = 1 Then
										.ImageIndex = 166
										.SelectedImageIndex = 166
									ElseIf CInt(R("GroupType")) = 2 Then
										.ImageIndex = 167
										.SelectedImageIndex = 167
									End If
									' AndAlso binds tighter than OrElse, so this reads: type is
									' neither 1 nor 2, or depth is above 0. A depth-0 group of
									' type 1 or 2 therefore keeps its type icon.
									If CInt(R("GroupType")) <> 1 AndAlso CInt(R("GroupType")) <> 2 OrElse CInt(R("depth")) > 0 Then
										If CInt(R("AutoJoinScript")) > 0 Then
											.ImageIndex = 168
											.SelectedImageIndex = 168
										End If

										' Control icons override the auto-join icon set just
										' above.
										If Math.Abs(CInt(R("ControlID"))) > 0 Then
											If Math.Abs(CInt(R("Control"))) = 1 Then
												.ImageIndex = 30
												.SelectedImageIndex = 30
											ElseIf Math.Abs(CInt(R("Control"))) = 2 Then
												.ImageIndex = 31
												.SelectedImageIndex = 31
											End If
											' The shortcut value joins the absolute Control with
											' ControlID as text: Control -2 and ControlID 15 give
											' "215".
											objCache.GroupShortcut.Add(CInt(R("GroupID")), Math.Abs(CInt(R("Control"))).ToString & R("ControlID").ToString)
										End If
									End If
									' Each entry carries the ID after Chr(0), so sorting orders
									' entries by full name. The list is sorted at the end.
									objCache.GroupList.Add(R("FullName").ToString & Chr(0) & R("GroupID").ToString)
									objCache.Groups.Add(CInt(R("GroupID")), R("FullName").ToString)

									' TreeTips may already hold this key from an earlier fill, so
									' the entry is updated rather than added.
									If objCache.TreeTips.ContainsKey(CInt(R("GroupID")) + 0.4) Then
										objCache.TreeTips(CInt(R("GroupID")) + 0.4) = R("Notes").ToString()
									Else
										objCache.TreeTips.Add(CInt(R("GroupID")) + 0.4, R("Notes").ToString())
									End If
								Else
									' Groups outside the user's access still appear, but with no
									' Tag and no entries in the group lists, shortcuts or tips.
									.Tag = Nothing
									.ImageIndex = 37
									.SelectedImageIndex = 37
									.Nodes.Add("HOLDER")
									.Collapse()
								End If
							End With
						Catch ex As Exception
							LogEvent("Groups " & ex.Message)
						End Try
					Next
				End If
			End If
			' If RS is Nothing, Dispose throws and this empty catch absorbs it.
			Try
				RS.Dispose()
			Catch
			End Try

			' All top-level groups are added in one batch. With none, the array is empty.
			Dim NodeList(Nodes.Count - 1) As TreeNode
			Nodes.CopyTo(NodeList, 0)

			treeMain.Nodes(6).Nodes.AddRange(NodeList)

			objCache.GroupList.Sort()
		Catch ex As Exception
			g_Logger.LogEventHandler("FillGroups", ex)
		End Try
	End Sub

#End Region

End Class
