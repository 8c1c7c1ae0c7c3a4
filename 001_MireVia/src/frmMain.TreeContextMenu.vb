' Builds the tree's right-click menu, mnuTreeMain, from scratch each time a node is chosen. The
' node's FullPath is split on backslashes, and the root text picks a branch: Operations, Admin,
' Scripts, Contacts, Clients, Groups, Searches, or a few roots that get an empty menu. Within a
' branch, the node's depth, its ImageIndex and the g_Permissions checks decide which items are
' added or enabled. The submenus it reuses (mnuUsers, mnuCommands, mnuAgents and others) are
' form-level objects whose Enabled flags carry over from one call to the next, so each branch must
' set every flag it relies on. Folder and link items carry the node's Tag after a vbNullChar in
' their text, and that text goes to TreeEdit. Plugin items carry a GUID there instead, and
' SendCustomPluginCommand handles them.
Imports ICSharpCode.SharpZipLib.Zip
Imports System.IO
Imports Interop.VisioVisualizer
Imports System.Data.SqlClient
Imports System.Web
Imports nsoftware.IPWorksSSNMP
Imports EvvaLinCommon
Imports EvvaLin.Controls
Imports EvvaLin.Controls.Dialogs
Imports DevExpress.XtraTreeList.Nodes
Imports EvvaLin.Localization
Imports EvvaLin.Data
Imports EvvaLin.Data.SqlErrorHandler
Imports EvvaLin.Data.Models
Imports EvvaLinCommon.Utilities
Imports EvvaLin.Interfaces
Imports EvvaLin.Helpers

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects sender to be the TreeView and sn the node that was right-clicked. A sender of any
    ''' other type makes the CType fail, and the Catch at the end logs it. The method returns
    ''' nothing. Its only result is the contents of mnuTreeMain and the Enabled and Visible state of
    ''' the shared submenus.
    ''' </summary>
    Private Sub treeMain_buildMenu(ByVal sender As System.Object, ByVal sn As TreeNode)
        Try
            Dim s As TreeView = CType(sender, TreeView)
            ' Keeps the right-clicked node in a form field that lasts beyond this call, so code
            ' that runs later, after a menu item is clicked, can still reach it.
            m_SaVedNode = sn

            Dim currentPath As String = sn.FullPath
            ' The TreeView's default path separator is a backslash, so s2(0) is the root node's
            ' text. For a path of "Clients\ClientA\Office1", menuText is "Clients". If a node's
            ' own text contains a backslash, the string splits into extra parts, but only the
            ' first part is used here.
            Dim s2 As String() = Split(currentPath, "\")
            ' The cases below compare the depth returned by NodeDepth with 0 through 6. Under
            ' Clients, for example, depth 2 is treated as a node whose Tag is a client id, and
            ' depth 3 as a node whose parent's Tag is one.
            Dim ndepth As Integer = NodeDepth(currentPath)
            ' menuText is compared with localized strings from FormLocalizer. The branch therefore
            ' follows the current language's root captions. A root whose text matches no case
            ' leaves mnuTreeMain's items as they were from the previous call.
            Dim menuText As String = s2(0)

            ' Setting SelectedNode raises the TreeView's selection events, so a right-click also
            ' selects the node before the menu is built.
            s.SelectedNode = sn
            disableMenu(mnuUsers)
            disableMenu(mnuAgents)
            disableMenu(mnuAdmin)
            disableMenu(mnuClients)
            disableMenu(mnuLocations)
            ' mnuInstallApp, mnuReportGen and mnuCommands start each call disabled, and
            ' mnuProbeCommands starts hidden. Only branches that need them turn them back on, so a
            ' state set during the previous right-click does not leak into this one.
            mnuInstallApp.Enabled = False
            mnuReportGen.Enabled = False
            mnuCommands.Enabled = False
            mnuProbeCommands.Visible = False
            ' Select Case tests each Case expression in order, and the first match wins. Each
            ' GetString call runs again on every right-click.
            Select Case menuText

                Case FormLocalizer.GetString("Global.Operations")

                    ' Only nodes deeper than level 2 get any item. Shallower Operations nodes end
                    ' up with an empty menu.
                    mnuTreeMain.MenuItems.Clear()
                    If ndepth > 2 Then
                        ' The section is found by walking up from the node. At depth 3 it is the
                        ' parent, at depth 4 the grandparent, and deeper than that the node
                        ' itself. The section's text then decides whether link items or dataview
                        ' items apply.
                        Dim parentNode As TreeNode = sn
                        If ndepth = 3 Then parentNode = sn.Parent
                        If ndepth = 4 Then parentNode = sn.Parent.Parent
                        If parentNode.Text = FormLocalizer.GetString("Global.Links") Then
                            ' Inside the links section, ImageIndex 2 gets "Delete Link Folder" and
                            ' any other image gets "Delete Link". Win32 menu text stops at the
                            ' null character, so the user sees only the action, while the Tag
                            ' after vbNullChar stays in the item's Text for TreeEdit. An example
                            ' is "Delete Link" & vbNullChar & "17".
                            If sn.ImageIndex = 2 Then
                                mnuTreeMain.MenuItems.Add(New MenuItem("Delete Link Folder" & vbNullChar & sn.Tag, AddressOf TreeEdit))
                            Else
                                mnuTreeMain.MenuItems.Add(New MenuItem("Delete Link" & vbNullChar & sn.Tag, AddressOf TreeEdit))
                            End If
                        ElseIf parentNode.Text = FormLocalizer.GetString("Global.Dataviews") Then
                            ' Rename and delete appear only at depth 4. A depth-3 node under
                            ' Dataviews gets no items.
                            If ndepth = 4 Then mnuTreeMain.MenuItems.Add(New MenuItem("Rename Dataview" & vbNullChar & sn.Tag, AddressOf TreeEdit))
                            If ndepth = 4 Then mnuTreeMain.MenuItems.Add(New MenuItem("Delete Dataview" & vbNullChar & sn.Tag, AddressOf TreeEdit))
                        End If
                    End If


                Case FormLocalizer.GetString("Global.Admin")
                    mnuTreeMain.MenuItems.Clear()
                    ' Admin items exist only at depths 2, 3 and 4. Any other depth leaves the menu
                    ' empty, because it was cleared on the line above.
                    Select Case ndepth
                        Case 2, 3, 4
                            mnuTreeMain.MenuItems.Clear()
                            ' These folder items depend on the exact ImageIndex values 94 and 93
                            ' together with the depth. Each of cases 1 through 5 below clears
                            ' mnuTreeMain again, so these folder items survive only when the
                            ' section index is 0.
                            If ndepth = 2 And sn.ImageIndex = 94 Then 'Add Folder
                                mnuTreeMain.MenuItems.Add(New MenuItem("Add Folder" & vbNullChar & sn.Tag, AddressOf TreeEdit))
                            End If
                            If ndepth = 3 And sn.ImageIndex = 93 Then 'Delete Folder
                                mnuTreeMain.MenuItems.Add(New MenuItem("Delete Folder" & vbNullChar & sn.Tag, AddressOf TreeEdit))
                            End If
                            If ndepth = 3 And sn.ImageIndex = 93 Then 'Rename Folder
                                mnuTreeMain.MenuItems.Add(New MenuItem("Rename Folder" & vbNullChar & sn.Tag, AddressOf TreeEdit))
                            End If
                            ' The section node is found as in Operations: the node itself at depth
                            ' 2, its parent at depth 3, and its grandparent at depth 4. The Select
                            ' below uses that node's position among its siblings, not its text.
                            ' Reordering the Admin children would therefore change which submenu
                            ' appears.
                            Dim parentNode As TreeNode = sn
                            If ndepth = 3 Then parentNode = sn.Parent
                            If ndepth = 4 Then parentNode = sn.Parent.Parent

                            Select Case parentNode.Index
                                Case 0
                                    ' Section 0 builds the users menu. The whole submenu is added
                                    ' unless the node shows image 93, which is the folder image
                                    ' used just above.
                                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Users) Then
                                        If Not sn.ImageIndex = 93 Then
                                            mnuTreeMain.MenuItems.Add(mnuUsers)
                                        End If
                                        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UserEdit) Then
                                            mnuUsers.MenuItems(0).Enabled = True
                                            mnuUsers.MenuItems(7).Enabled = True
                                            ' In a single-line If, every colon-separated statement
                                            ' after Else belongs to the Else. The Then part
                                            ' enables only item 1, and the Else part disables
                                            ' items 1 through 4 together. Example: a depth-2 node
                                            ' with UserEdit goes to the Else, so items 1 to 4 all
                                            ' end up off.
                                            If ndepth >= 3 And Not sn.ImageIndex = 93 Then mnuUsers.MenuItems(1).Enabled = True Else mnuUsers.MenuItems(1).Enabled = False : mnuUsers.MenuItems(2).Enabled = False : mnuUsers.MenuItems(3).Enabled = False : mnuUsers.MenuItems(4).Enabled = False
                                        Else
                                            mnuUsers.MenuItems(0).Enabled = False
                                            mnuUsers.MenuItems(1).Enabled = False
                                        End If
                                        If ndepth >= 3 And Not sn.ImageIndex = 93 Then mnuUsers.MenuItems(5).Enabled = True
                                        If ndepth >= 3 And Not sn.ImageIndex = 93 And g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UserPasswords) Then mnuUsers.MenuItems(2).Enabled = True Else mnuUsers.MenuItems(2).Enabled = False
                                        If ndepth >= 3 And Not sn.ImageIndex = 93 And g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Clients_ChangeSecurity) Then mnuUsers.MenuItems(3).Enabled = True
                                        If ndepth >= 3 And Not sn.ImageIndex = 93 And g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UserLevels) Then mnuUsers.MenuItems(4).Enabled = True
                                        If ndepth >= 3 And Not sn.ImageIndex = 93 And g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Users) Then mnuUsers.MenuItems(6).Enabled = True
                                    End If
                                Case 1
                                    mnuTreeMain.MenuItems.Clear()
                                    ' Section 1 enables the mnuApps submenu itself as well as
                                    ' adding it. The other sections rely on the tail of the method
                                    ' to enable their submenus.
                                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Apps) Then
                                        mnuApps.Enabled = True
                                        mnuTreeMain.MenuItems.Add(mnuApps)
                                        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AppEdit) Then
                                            mnuApps.MenuItems(0).Enabled = True
                                            If ndepth = 3 Then
                                                mnuApps.MenuItems(1).Enabled = True
                                            Else
                                                mnuApps.MenuItems(1).Enabled = False
                                                mnuApps.MenuItems(2).Enabled = False
                                            End If
                                        Else
                                            mnuApps.MenuItems(0).Enabled = False
                                            mnuApps.MenuItems(1).Enabled = False
                                        End If
                                        If ndepth = 3 And g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AppRegisters) Then
                                            mnuApps.MenuItems(2).Enabled = True
                                        Else
                                            mnuApps.MenuItems(2).Enabled = False
                                        End If
                                    End If
                                Case 2
                                    mnuTreeMain.MenuItems.Clear()
                                    ' Section 2 follows the same pattern as section 1, but for
                                    ' mnuSchedules. Schedules decides whether the menu is shown,
                                    ' ScheduleEdit controls items 0 and 1, and ScheduleRunNow at
                                    ' depth 3 controls item 2.
                                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Schedules) Then
                                        mnuTreeMain.MenuItems.Add(mnuSchedules)
                                        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ScheduleEdit) Then
                                            mnuSchedules.MenuItems(0).Enabled = True
                                            If ndepth = 3 Then
                                                mnuSchedules.MenuItems(1).Enabled = True
                                            Else
                                                mnuSchedules.MenuItems(1).Enabled = False
                                                mnuSchedules.MenuItems(2).Enabled = False
                                            End If
                                        Else
                                            mnuSchedules.MenuItems(0).Enabled = False
                                            mnuSchedules.MenuItems(1).Enabled = False
                                        End If
                                        If ndepth = 3 And g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ScheduleRunNow) Then
                                            mnuSchedules.MenuItems(2).Enabled = True
                                        Else
                                            mnuSchedules.MenuItems(2).Enabled = False
                                        End If
                                    End If
                                Case 3
                                    mnuTreeMain.MenuItems.Clear()
                                    ' Both report items are switched off first, because the branch
                                    ' below only ever enables them. Both need a depth-4 node, and
                                    ' item 0 also needs ReportRun. Note that the tail of the
                                    ' method re-enables item 0 for any user with ReportRun.
                                    mnuReports.MenuItems(0).Enabled = False
                                    mnuReports.MenuItems(1).Enabled = False

                                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Reports) Then
                                        mnuTreeMain.MenuItems.Add(mnuReports)
                                        If ndepth = 4 Then
                                            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ReportRun) Then
                                                mnuReports.MenuItems(0).Enabled = True
                                            End If
                                            mnuReports.MenuItems(1).Enabled = True
                                        End If
                                        ' Inside this Case 2-to-4 block, depth is never below 3
                                        ' here, so the Add Folder test does not pass. Rename and
                                        ' Delete Folder need depth 3 together with ImageIndex 97.
                                        If ndepth < 3 Then
                                            mnuTreeMain.MenuItems.Add(New MenuItem("Add Folder" & vbNullChar & sn.Tag, AddressOf TreeEdit))
                                        End If
                                        If ndepth = 3 AndAlso sn.ImageIndex = 97 Then
                                            mnuTreeMain.MenuItems.Add(New MenuItem("Rename Folder" & vbNullChar & sn.Tag, AddressOf TreeEdit))
                                        End If
                                        If ndepth = 3 AndAlso sn.ImageIndex = 97 Then
                                            mnuTreeMain.MenuItems.Add(New MenuItem("Delete Folder" & vbNullChar & sn.Tag, AddressOf TreeEdit))
                                        End If
                                    End If
                                Case 4
                                    mnuTreeMain.MenuItems.Clear()
                                    ' Section 4 repeats the pattern used for apps, but on mnuCMDs.
                                    ' It checks the same Apps, AppEdit and AppRegisters
                                    ' permissions.
                                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Apps) Then
                                        mnuTreeMain.MenuItems.Add(mnuCMDs)
                                        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AppEdit) Then
                                            mnuCMDs.MenuItems(0).Enabled = True
                                            If ndepth = 3 Then
                                                mnuCMDs.MenuItems(1).Enabled = True
                                            Else
                                                mnuCMDs.MenuItems(1).Enabled = False
                                                mnuCMDs.MenuItems(2).Enabled = False
                                            End If
                                        Else
                                            mnuCMDs.MenuItems(0).Enabled = False
                                            mnuCMDs.MenuItems(1).Enabled = False
                                        End If
                                        If ndepth = 3 And g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AppRegisters) Then
                                            mnuCMDs.MenuItems(2).Enabled = True
                                        Else
                                            mnuCMDs.MenuItems(2).Enabled = False
                                        End If
                                    End If
                                Case 5
                                    mnuTreeMain.MenuItems.Clear()
                                    ' Section 5 repeats the schedules pattern on mnuTemplates,
                                    ' using the same Schedules, ScheduleEdit and ScheduleRunNow
                                    ' permissions.
                                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Schedules) Then
                                        mnuTreeMain.MenuItems.Add(mnuTemplates)
                                        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ScheduleEdit) Then
                                            mnuTemplates.MenuItems(0).Enabled = True
                                            If ndepth = 3 Then
                                                mnuTemplates.MenuItems(1).Enabled = True
                                            Else
                                                mnuTemplates.MenuItems(1).Enabled = False
                                                mnuTemplates.MenuItems(2).Enabled = False
                                            End If
                                        Else
                                            mnuTemplates.MenuItems(0).Enabled = False
                                            mnuTemplates.MenuItems(1).Enabled = False
                                        End If
                                        If ndepth = 3 And g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ScheduleRunNow) Then
                                            mnuTemplates.MenuItems(2).Enabled = True
                                        Else
                                            mnuTemplates.MenuItems(2).Enabled = False
                                        End If
                                    End If
                            End Select
                    End Select

                Case FormLocalizer.GetString("Global.Scripts")
                    mnuTreeMain.MenuItems.Clear()
                    ' Below the top level, nothing is added without ScriptAccess_ViewOnly. The top
                    ' level itself goes to the Else at the end of this branch, which adds Add
                    ' Folder and Find Script.
                    If ndepth > 1 Then
                        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ScriptAccess_ViewOnly) Then

                            mnuTreeMain.MenuItems.Add(mnuScripts)
                            mnuTreeMain.MenuItems.Add(New MenuItem("Find Script", AddressOf TreeEdit))
                            ' Folder editing needs ImageIndex 95, or a node with no parent,
                            ' together with ScriptAccess_Full. The deploy wizard is offered only
                            ' above depth 4, and Add Folder only above depth 3, which limits how
                            ' deep script folders can nest. Rename and Delete are held back for
                            ' nodes without a parent.
                            If (sn.ImageIndex = 95 Or sn.Parent Is Nothing) And g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ScriptAccess_Full) Then
                                If ndepth < 4 Then
                                    mnuTreeMain.MenuItems.Add(New MenuItem("App Deploy Wizard", AddressOf MenuHandler))
                                End If
                                mnuTreeMain.MenuItems.Add(New MenuItem("-"))

                                If ndepth < 3 Then
                                    mnuTreeMain.MenuItems.Add(New MenuItem("Add Folder" & vbNullChar & sn.Tag, AddressOf TreeEdit))
                                End If
                                If Not sn.Parent Is Nothing Then
                                    mnuTreeMain.MenuItems.Add(New MenuItem("Rename Folder" & vbNullChar & sn.Tag, AddressOf TreeEdit))
                                End If
                                If Not sn.Parent Is Nothing Then
                                    mnuTreeMain.MenuItems.Add(New MenuItem("Delete Folder" & vbNullChar & sn.Tag, AddressOf TreeEdit))
                                End If

                            End If

                            ' With full access, a node showing image 63 gets item 1 and a Copy
                            ' Script entry, while other nodes get item 0. Without full access,
                            ' items 0 and 1 are both off. Item 2 is set in every case by the
                            ' run-now test below, so the Else here does not decide it.
                            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ScriptAccess_Full) Then
                                If sn.ImageIndex = 63 Then
                                    mnuScripts.MenuItems(0).Enabled = False
                                    mnuScripts.MenuItems(1).Enabled = True
                                    mnuTreeMain.MenuItems.Add(New MenuItem("Copy Script" & vbNullChar & sn.Tag, AddressOf TreeEdit))
                                Else
                                    mnuScripts.MenuItems(0).Enabled = True
                                    mnuScripts.MenuItems(1).Enabled = False
                                    mnuScripts.MenuItems(2).Enabled = False
                                End If
                            Else
                                mnuScripts.MenuItems(0).Enabled = False
                                mnuScripts.MenuItems(1).Enabled = False
                            End If

                            ' The run-now item needs both image 63 and ScriptRunNow. Example: a
                            ' folder node with ScriptRunNow still gets item 2 off.
                            If sn.ImageIndex = 63 And g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ScriptRunNow) Then
                                mnuScripts.MenuItems(2).Enabled = True
                            Else
                                mnuScripts.MenuItems(2).Enabled = False
                            End If
                        End If
                    Else
                        mnuTreeMain.MenuItems.Add(New MenuItem("Add Folder" & vbNullChar & sn.Tag, AddressOf TreeEdit))
                        mnuTreeMain.MenuItems.Add(New MenuItem("Find Script", AddressOf TreeEdit))
                    End If

                ' These roots get an empty menu. The first value is a fixed literal rather than a
                ' localized string, so it matches only that exact root text.
                Case "EvvaLin Control Center", FormLocalizer.GetString("Global.Alerts"), FormLocalizer.GetString("Global.ScheduledScripts")
                    mnuTreeMain.MenuItems.Clear()

                Case FormLocalizer.GetString("Global.Contacts")
                    mnuTreeMain.MenuItems.Clear()
                    ' Items 0 and 1 (edit rights) and item 2 (delete rights) are enabled only
                    ' below the top level, at depth 2 or more. Item 3 is always off at this level.
                    ' Note that the tail of the method re-enables item 0 whenever ContactEdit is
                    ' held, even at the top level.
                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Contacts) Then
                        mnuTreeMain.MenuItems.Add(mnuContacts)
                        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ContactEdit) Then
                            mnuContacts.MenuItems(0).Enabled = ndepth >= 2
                            mnuContacts.MenuItems(1).Enabled = ndepth >= 2
                            mnuContacts.MenuItems(3).Enabled = False
                        Else
                            mnuContacts.MenuItems(0).Enabled = False
                            mnuContacts.MenuItems(1).Enabled = False
                            mnuContacts.MenuItems(3).Enabled = False
                        End If
                        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ContactDelete) Then
                            mnuContacts.MenuItems(2).Enabled = ndepth >= 2
                        Else
                            mnuContacts.MenuItems(2).Enabled = False
                        End If
                    End If
                    ' The contact scripts submenu depends only on ScriptAccess_ViewOnly and the
                    ' depth. It is added even when the Contacts permission is missing and
                    ' mnuContacts was not.
                    If (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ScriptAccess_ViewOnly) AndAlso ndepth >= 2) Then mnuTreeMain.MenuItems.Add(mnuContactScripts)


                Case FormLocalizer.GetString("Global.Clients")
                    mnuTreeMain.MenuItems.Clear()

                    ' This base list starts with a separator, then commands, computer scripts, and
                    ' optional install, report and dataview items. The depth cases below either
                    ' clear it or insert items in front of it. Depth 4 removes the leading
                    ' separator with RemoveAt(0).
                    mnuTreeMain.MenuItems.Add("-")
                    mnuTreeMain.MenuItems.Add(mnuCommands)
                    mnuTreeMain.MenuItems.Add(mnuComputerScripts)
                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Apps) Then
                        mnuTreeMain.MenuItems.Add(mnuInstallApp)
                        mnuInstallApp.Enabled = True
                        ' The two report-index items may not exist, hence the Nothing checks. They
                        ' start disabled, and the client and location depths switch the one they
                        ' need back on.
                        If Not LocationReportIndex Is Nothing Then LocationReportIndex.Enabled = False
                        If Not ClientReportIndex Is Nothing Then ClientReportIndex.Enabled = False
                    End If

                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Reports) Then
                        mnuTreeMain.MenuItems.Add(mnuReportGen)
                        mnuReportGen.Enabled = True
                    End If
                    If Not mnuDataView Is Nothing Then mnuTreeMain.MenuItems.Add(mnuDataView)

                    mnuCommands.Enabled = True
                    ' The following lines disable the computer-only commands by their nested
                    ' positions (submenu, item) inside mnuCommands. Depth 4 re-enables the same
                    ' positions for a computer node. Adding or reordering items in mnuCommands'
                    ' submenus shifts these positions, so both lists would point at the wrong
                    ' items.
                    mnuCommands.MenuItems(1).MenuItems(0).Enabled = False 'Looks Waiting Apply 06/30/14
                    mnuCommands.MenuItems(1).MenuItems(1).Enabled = False 'FasTalk
                    mnuCommands.MenuItems(1).MenuItems(6).Enabled = False 'Reload Agent
                    mnuCommands.MenuItems(1).MenuItems(7).Enabled = False 'Reload Agent
                    mnuCommands.MenuItems(1).MenuItems(8).Enabled = False 'Reload Agent
                    mnuCommands.MenuItems(1).MenuItems(10).Enabled = False 'Upgrades
                    mnuCommands.MenuItems(1).MenuItems(11).Enabled = False 'Load Monitors
                    mnuCommands.MenuItems(1).MenuItems(12).Enabled = False 'Reload Alerts
                    mnuCommands.MenuItems(2).MenuItems(6).Enabled = False 'terminal services
                    mnuCommands.MenuItems(3).MenuItems(1).Enabled = False 'Delete all local backups
                    mnuCommands.MenuItems(3).MenuItems(2).Enabled = False
                    mnuCommands.MenuItems(3).MenuItems(3).Enabled = False
                    mnuCommands.MenuItems(4).MenuItems(6).Enabled = False 'Delete PC
                    mnuCommands.MenuItems(4).MenuItems(7).Enabled = False 'move pc
                    mnuCommands.MenuItems(5).MenuItems(1).Enabled = False
                    ' Unlike the lines above, this item is switched on here. It is left on for
                    ' client, location and computer nodes.
                    mnuCommands.MenuItems(6).MenuItems(2).Enabled = True 'Send To Exchange Server

                    ' AndAlso makes sure CInt(sn.Tag) is evaluated only at depth 4. Tags at other
                    ' depths are never converted here. The probe submenu shows only when that
                    ' computer id is in objCache.ProbePCs.
                    If ndepth = 4 AndAlso objCache.ProbePCs.Contains(CInt(sn.Tag)) Then mnuProbeCommands.Visible = True

                    ' This line only ever enables mnuCCommands. Nothing in this method disables it
                    ' again, so its state remains from earlier calls when ScriptAccess_ViewOnly is
                    ' missing.
                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ScriptAccess_ViewOnly) Then mnuCCommands.Enabled = True

                    Select Case ndepth
                        Case 0
                            ' At depth 0 the base list is discarded, and only the clients submenu
                            ' is shown.
                            mnuTreeMain.MenuItems.Clear()
                            mnuTreeMain.MenuItems.Add(0, mnuClients)

                        Case 1
                            mnuTreeMain.MenuItems.Clear()
                            mnuTreeMain.MenuItems.Add(0, mnuClients)
                            ' MenuItems.Add(String, EventHandler) returns the new item, so its
                            ' check mark is set inline to reflect OnlyPrimaryClients. MenuHandler
                            ' handles a click on it.
                            mnuTreeMain.MenuItems.Add("Limit to Primary Clients", AddressOf MenuHandler).Checked = OnlyPrimaryClients
                            mnuTreeMain.MenuItems.Add("-")

                            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Reports) Then
                                mnuTreeMain.MenuItems.Add(mnuReportGen)
                                mnuReportGen.Enabled = True
                            End If
                            If Not mnuDataView Is Nothing Then
                                mnuDataView.Enabled = True
                                mnuTreeMain.MenuItems.Add(mnuDataView)
                            End If

                            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ClientEdit) Then mnuClients.MenuItems(0).Enabled = True

                            If Not ClientReportIndex Is Nothing Then ClientReportIndex.Enabled = True

                        ' Each Add(0, ...) in this case inserts at the top, so the last insertion
                        ' ends up first. The result is mnuClients, mnuLocations, mnuClientScripts,
                        ' then the base list's separator, commands and the rest. sn.Tag is used as
                        ' the client id for every ClientAccess check that follows.
                        Case 2

                            'LOCATIONS
                            mnuTreeMain.MenuItems.Add(0, mnuClientScripts)
                            mnuTreeMain.MenuItems.Add(0, mnuLocations)

                            mnuTreeMain.MenuItems.Add(0, mnuClients)

                            If Not ClientReportIndex Is Nothing Then ClientReportIndex.Enabled = True

                            ' Client-level rights can only remove the commands and install menus
                            ' that the base list enabled. They never add them.
                            If Not g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.ClientCommands, CInt(sn.Tag)) Then mnuCommands.Enabled = False
                            If Not g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.PackageInstal, CInt(sn.Tag)) Then mnuInstallApp.Enabled = False

                            If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.LocationEdit, CInt(sn.Tag)) Then
                                mnuLocations.MenuItems(0).Enabled = True
                            End If
                            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ClientEdit) Then mnuClients.MenuItems(0).Enabled = True
                            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ClientEdit) Then mnuClients.MenuItems(1).Enabled = True

                            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ClientDelete) Then mnuClients.MenuItems(2).Enabled = True
                            ' Item("Client_LinkToGroups") looks the submenu item up by its Name
                            ' rather than its position. A missing name yields Nothing, and setting
                            ' Enabled on it throws into the Catch.
                            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.LinkGroupsToClients) Then mnuClients.MenuItems.Item("Client_LinkToGroups").Enabled = True

                            ' A separator is added first, then the plugin items whose MenuLocation
                            ' is Client and whose ShowMenu accepts this client id, the user's
                            ' lowest permission level and the user's classes. Each plugin item's
                            ' text carries the plugin GUID after vbNullChar. If no plugin matched,
                            ' the check below removes the separator that is left trailing. The
                            ' separator also means the list is never empty when Count - 1 is read.
                            mnuTreeMain.MenuItems.Add(New MenuItem("-"))
                            For Each modItem As ICustomMenu In objPlugin.CustomMenuPlugin.Values
                                If modItem.MenuLocation = MenuLocations.Client AndAlso modItem.ShowMenu(CInt(sn.Tag), g_Permissions.UserPermissionLow, SqlHelper.IntegerListToCSV(g_Permissions.User.UserClasses)) Then
                                    Dim menuTag As String = modItem.MenuText & vbNullChar & modItem.MenuGUID
                                    mnuTreeMain.MenuItems.Add(New MenuItem(menuTag, AddressOf modCommands.SendCustomPluginCommand))
                                End If
                            Next
                            If (mnuTreeMain.MenuItems(mnuTreeMain.MenuItems.Count - 1).Text = "-") Then
                                mnuTreeMain.MenuItems.RemoveAt(mnuTreeMain.MenuItems.Count - 1)
                            End If
                            ' These window shortcuts are added for every client node. Only the
                            ' techs-location item carries the client Tag in its text.
                            mnuTreeMain.MenuItems.Add(New MenuItem("Network Map", AddressOf MenuHandler))
                            mnuTreeMain.MenuItems.Add(New MenuItem("Alerts", AddressOf OpenWindow_Alerts))
                            mnuTreeMain.MenuItems.Add(New MenuItem("Monitors", AddressOf OpenWindow_ViewAgents))
                            mnuTreeMain.MenuItems.Add(New MenuItem("History", AddressOf OpenWindow_History))
                            mnuTreeMain.MenuItems.Add(New MenuItem("Set Techs Location" & vbNullChar & sn.Tag, AddressOf OutOfOfficeClick))
                            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Tickets) Then mnuTreeMain.MenuItems.Add(New MenuItem("Create Ticket", AddressOf OpenWindow_Ticket))

                            ' The permission-clearing items are grouped behind a separator and
                            ' need the Locations_Permissions system right.
                            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Locations_Permissions) Then
                                mnuTreeMain.MenuItems.Add(New MenuItem("-"))
                                mnuTreeMain.MenuItems.Add(New MenuItem("Clear Permissions", AddressOf ClearPermissions_Click))
                                mnuTreeMain.MenuItems.Add(New MenuItem("Clear All Permissions", AddressOf ClearAllPermissions_Click))
                                mnuTreeMain.MenuItems.Add(New MenuItem("Copy Permissions", AddressOf CopyPermissions_Click))
                            End If

                            ' Maintenance mode is checked per client. Both the set and clear items
                            ' go to sendCommand, which receives the clicked item as its sender.
                            If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.MaintenanceMode, CInt(sn.Tag)) Then
                                mnuTreeMain.MenuItems.Add(New MenuItem("Set Maintenance Mode", AddressOf modCommands.sendCommand))
                                mnuTreeMain.MenuItems.Add(New MenuItem("Clear Maintenance Mode", AddressOf modCommands.sendCommand))
                            End If

                            ' Item 4 of mnuClients is tied to ContactEdit rather than to a
                            ' client-edit permission.
                            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ContactEdit) Then
                                mnuClients.MenuItems(4).Enabled = True
                            Else
                                mnuClients.MenuItems(4).Enabled = False
                            End If
                            ' Sub-items 6 to 8 of submenu 1 were disabled for all client-tree
                            ' nodes above. Client and location nodes turn them back on here, and
                            ' depth 3 does the same after its branches.
                            mnuCommands.MenuItems(1).MenuItems(6).Enabled = True 'terminal services
                            mnuCommands.MenuItems(1).MenuItems(7).Enabled = True 'terminal services
                            mnuCommands.MenuItems(1).MenuItems(8).Enabled = True 'terminal services

                        Case 3
                            ' A depth-3 node whose text is the localized Contacts caption is a
                            ' client's contacts folder, and it gets only Refresh and item 0 of
                            ' mnuContacts. Items 1, 2 and 3 end up off either way, because both
                            ' arms of the ContactDelete test disable item 2.
                            If sn.Text = FormLocalizer.GetString("Global.Contacts") Then
                                mnuTreeMain.MenuItems.Clear()
                                mnuTreeMain.MenuItems.Add(0, New MenuItem("Refresh", AddressOf MenuHandler))
                                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Contacts) Then
                                    mnuTreeMain.MenuItems.Add(mnuContacts)
                                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ContactEdit) Then
                                        mnuContacts.MenuItems(0).Enabled = True
                                        mnuContacts.MenuItems(1).Enabled = False
                                    Else
                                        mnuContacts.MenuItems(0).Enabled = False
                                        mnuContacts.MenuItems(1).Enabled = False
                                    End If
                                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ContactDelete) Then
                                        mnuContacts.MenuItems(2).Enabled = False
                                    Else
                                        mnuContacts.MenuItems(2).Enabled = False
                                    End If
                                    mnuContacts.MenuItems(3).Enabled = False
                                End If
                            Else

                                'LOCATIONS
                                mnuTreeMain.MenuItems.Add(0, mnuClientScripts)
                                ' Any other depth-3 node is a location, and the top-inserts give
                                ' Refresh, mnuLocations, mnuClientScripts, then the base list.
                                ' Rights are checked against the parent's Tag, which is the
                                ' client. The plugin filter, however, passes the location's own
                                ' Tag.
                                mnuTreeMain.MenuItems.Add(0, mnuLocations)
                                mnuTreeMain.MenuItems.Add(0, New MenuItem("Refresh", AddressOf MenuHandler))
                                If Not LocationReportIndex Is Nothing Then LocationReportIndex.Enabled = True

                                If Not g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.ClientCommands, CInt(sn.Parent.Tag)) Then mnuCommands.Enabled = False
                                If Not g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.PackageInstal, CInt(sn.Parent.Tag)) Then mnuInstallApp.Enabled = False

                                ' LocationEdit and LocationAdd enable items 1 and 2 of
                                ' mnuLocations, and nothing here disables them. Item 0, which the
                                ' client depth uses, is not touched at this depth.
                                If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.LocationEdit, CInt(sn.Parent.Tag)) Then
                                    mnuLocations.MenuItems(1).Enabled = True
                                End If

                                If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.LocationAdd, CInt(sn.Parent.Tag)) Then
                                    mnuLocations.MenuItems(2).Enabled = True

                                End If
                                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.LinkGroupsToClients) Then
                                    mnuLocations.MenuItems.Item("Location_LinkToGroups").Enabled = True
                                End If

                                ' This is the same separator-then-plugins step as for clients, but
                                ' for plugins registered at the Location position. The trailing
                                ' separator is dropped when none matched.
                                mnuTreeMain.MenuItems.Add("-")

                                For Each modItem As ICustomMenu In objPlugin.CustomMenuPlugin.Values
                                    If modItem.MenuLocation = MenuLocations.Location AndAlso modItem.ShowMenu(CInt(sn.Tag), g_Permissions.UserPermissionLow, SqlHelper.IntegerListToCSV(g_Permissions.User.UserClasses)) Then
                                        Dim menuTag As String = modItem.MenuText & vbNullChar & modItem.MenuGUID
                                        mnuTreeMain.MenuItems.Add(New MenuItem(menuTag, AddressOf modCommands.SendCustomPluginCommand))
                                    End If
                                Next
                                If (mnuTreeMain.MenuItems(mnuTreeMain.MenuItems.Count - 1).Text = "-") Then
                                    mnuTreeMain.MenuItems.RemoveAt(mnuTreeMain.MenuItems.Count - 1)
                                End If
                                mnuTreeMain.MenuItems.Add(New MenuItem("Monitors", AddressOf OpenWindow_ViewAgents))
                                mnuTreeMain.MenuItems.Add(New MenuItem(FormLocalizer.GetString("Global.Alerts"), AddressOf OpenWindow_Alerts))
                                mnuTreeMain.MenuItems.Add(New MenuItem("History", AddressOf OpenWindow_History))
                                ' The router configuration submenu is added for every location
                                ' node and enabled a few lines down. No permission check gates it
                                ' here.
                                mnuTreeMain.MenuItems.Add(mnuRouterConfig)

                                If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.MaintenanceMode, CInt(sn.Parent.Tag)) Then
                                    mnuTreeMain.MenuItems.Add(New MenuItem("Set Maintenance Mode", AddressOf modCommands.sendCommand))
                                    mnuTreeMain.MenuItems.Add(New MenuItem("Clear Maintenance Mode", AddressOf modCommands.sendCommand))
                                End If
                                mnuRouterConfig.Enabled = True
                                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Tickets) Then mnuTreeMain.MenuItems.Add(New MenuItem("Create Ticket", AddressOf OpenWindow_Ticket))
                            End If
                            ' These three lines run for both the contacts folder and location
                            ' nodes at depth 3, even though the contacts branch has already
                            ' cleared the commands menu out of mnuTreeMain.
                            mnuCommands.MenuItems(1).MenuItems(6).Enabled = True 'terminal services
                            mnuCommands.MenuItems(1).MenuItems(7).Enabled = True 'terminal services
                            mnuCommands.MenuItems(1).MenuItems(8).Enabled = True 'terminal services
                        Case 4
                            ' The Parent check comes first, so sn.Parent.Text is never read on a
                            ' node without a parent. This branch covers a single contact under a
                            ' client's contacts folder: edit rights turn on items 0, 1 and 3,
                            ' delete rights turn on item 2, and plugin items registered for
                            ' Contact are passed the contact's Tag.
                            If Not sn.Parent Is Nothing AndAlso sn.Parent.Text = FormLocalizer.GetString("Global.Contacts") Then 'Contacts
                                mnuTreeMain.MenuItems.Clear()
                                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Contacts) Then
                                    mnuTreeMain.MenuItems.Add(mnuContacts)
                                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ContactEdit) Then
                                        mnuContacts.MenuItems(0).Enabled = True
                                        mnuContacts.MenuItems(1).Enabled = True
                                        mnuContacts.MenuItems(3).Enabled = True
                                    Else
                                        mnuContacts.MenuItems(0).Enabled = False
                                        mnuContacts.MenuItems(1).Enabled = False
                                        mnuContacts.MenuItems(3).Enabled = False
                                    End If
                                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ContactDelete) Then
                                        mnuContacts.MenuItems(2).Enabled = True
                                    Else
                                        mnuContacts.MenuItems(2).Enabled = False
                                    End If

                                    mnuTreeMain.MenuItems.Add(New MenuItem("-"))
                                    For Each modItem As ICustomMenu In objPlugin.CustomMenuPlugin.Values
                                        If modItem.MenuLocation = MenuLocations.Contact AndAlso modItem.ShowMenu(CInt(sn.Tag), g_Permissions.UserPermissionLow, SqlHelper.IntegerListToCSV(g_Permissions.User.UserClasses)) Then
                                            Dim menuTag As String = modItem.MenuText & vbNullChar & modItem.MenuGUID
                                            mnuTreeMain.MenuItems.Add(New MenuItem(menuTag, AddressOf modCommands.SendCustomPluginCommand))
                                        End If
                                    Next
                                    If (mnuTreeMain.MenuItems(mnuTreeMain.MenuItems.Count - 1).Text = "-") Then
                                        mnuTreeMain.MenuItems.RemoveAt(mnuTreeMain.MenuItems.Count - 1)
                                    End If
                                End If
                                ' Contact scripts depend only on ScriptAccess_ViewOnly. They are
                                ' added even when the Contacts permission was missing and
                                ' mnuTreeMain stayed empty.
                                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ScriptAccess_ViewOnly) Then mnuTreeMain.MenuItems.Add(mnuContactScripts)
                            Else

                                ' Any depth-4 node other than the Network, Retired Assets and
                                ' Bookmarks folders is treated as a computer, with sn.Tag as its
                                ' id. The RemoveAt(0) below drops the base list's leading
                                ' separator, so mnuCommands becomes the first item and mnuAgents
                                ' is appended after it.
                                If sn.Text <> FormLocalizer.GetString("Global.Network") And sn.Text <> FormLocalizer.GetString("Global.RetiredAssets") And sn.Text <> FormLocalizer.GetString("Global.Bookmarks") Then

                                    'AGENTS
                                    mnuTreeMain.MenuItems.RemoveAt(0)
                                    mnuTreeMain.MenuItems.Add(mnuAgents)
                                    ' As with clients, computer rights only take away the commands
                                    ' and install menus. The redirector submenu is built from the
                                    ' computer id by GetAgentRedirectorMenus.
                                    If Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.ComputerCommands, CInt(sn.Tag)) Then mnuCommands.Enabled = False
                                    If Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.PackageInstal, CInt(sn.Tag)) Then mnuInstallApp.Enabled = False

                                    If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.RedirectorAccess, CInt(sn.Tag)) Then
                                        mnuTreeMain.MenuItems.Add(modRedirectorMenus.GetAgentRedirectorMenus(CInt(sn.Tag)))
                                    End If

                                    If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.ComputerAdd, CInt(sn.Tag)) Then
                                        mnuAgents.MenuItems(1).Enabled = True
                                    End If
                                    mnuAgents.MenuItems(0).Enabled = True

                                    mnuTreeMain.MenuItems.Add("-")
                                    ' These lines re-enable the same nested command positions that
                                    ' were disabled above for the whole Clients branch. Keep the
                                    ' two lists in step.
                                    mnuCommands.MenuItems(1).MenuItems(0).Enabled = True 'Looks Waiting Apply 06/30/14
                                    mnuCommands.MenuItems(1).MenuItems(1).Enabled = True 'FasTalk
                                    mnuCommands.MenuItems(1).MenuItems(6).Enabled = True 'Reload Agent
                                    mnuCommands.MenuItems(1).MenuItems(7).Enabled = True 'Reload Agent
                                    mnuCommands.MenuItems(1).MenuItems(8).Enabled = True 'Reload Agent
                                    mnuCommands.MenuItems(1).MenuItems(10).Enabled = True 'Upgrades

                                    mnuCommands.MenuItems(1).MenuItems(11).Enabled = True 'Load Monitors
                                    mnuCommands.MenuItems(1).MenuItems(12).Enabled = True 'Reload Alerts
                                    mnuCommands.MenuItems(2).MenuItems(6).Enabled = True 'terminal services
                                    mnuCommands.MenuItems(3).MenuItems(1).Enabled = True
                                    mnuCommands.MenuItems(3).MenuItems(2).Enabled = True
                                    mnuCommands.MenuItems(3).MenuItems(3).Enabled = True
                                    mnuCommands.MenuItems(4).MenuItems(6).Enabled = True 'Delete PC
                                    mnuCommands.MenuItems(4).MenuItems(7).Enabled = True 'move pc
                                    ' The logoff item is enabled only when LoggedOnUsers has an
                                    ' entry for this computer and that entry's text contains a
                                    ' comma. ContainsKey is checked first, so the indexer never
                                    ' throws for an unknown id. Example: "user1,user2" enables it,
                                    ' while "user1" or a missing key disables it.
                                    mnuCommands.MenuItems(5).MenuItems(1).Enabled = LoggedOnUsers.ContainsKey(CInt(sn.Tag)) AndAlso LoggedOnUsers(CInt(sn.Tag)).ToString.Contains(",") 'Logoff 
                                    mnuCommands.MenuItems(6).MenuItems(2).Enabled = True 'Send To Exchange Server

                                    ' The request submenu appears only when objCache.RunningTray
                                    ' lists this computer and the user lacks ComputerCommands. A
                                    ' user who has command rights gets the direct items below
                                    ' instead.
                                    If objCache.RunningTray.Contains(CInt(sn.Tag)) AndAlso Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.ComputerCommands, CInt(sn.Tag)) Then mnuTreeMain.MenuItems.Add(mnuRequestSS)

                                    If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.ComputerCommands, CInt(sn.Tag)) Then
                                        ' This runs a COUNT query against the redirectors table
                                        ' every time a computer's menu opens. It compares the
                                        ' result with "0" as text, so any nonzero count adds the
                                        ' redirector item.
                                        If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.RedirectorAccess, CInt(sn.Tag)) AndAlso Not "0".Equals(objDB.GetValue("SELECT COUNT(*) FROM redirectors WHERE `name` = 'LabVNC';", "0")) Then
                                            ' When both configuration flags read true, the item
                                            ' goes to startRedirector, with Tag 2 for that handler
                                            ' to read. Otherwise it is a plain command item
                                            ' handled by sendCommand. CBool on a value that isn't
                                            ' a Boolean string throws into the Catch.
                                            If CBool(objConfig.Prop("NewTunnels", "false")) AndAlso CBool(objConfig.Prop("NewTunnelVNC", "false")) Then
                                                Dim mnuvnc As New MenuItem("LabVNC", AddressOf modRedirectorMenus.startRedirector)
                                                mnuvnc.Tag = 2
                                                mnuTreeMain.MenuItems.Add(mnuvnc)
                                            Else
                                                mnuTreeMain.MenuItems.Add(New MenuItem("LabVNC", AddressOf modCommands.sendCommand))
                                            End If
                                        End If
                                        mnuTreeMain.MenuItems.Add(New MenuItem("FasTalk", AddressOf modCommands.sendCommand))
                                    End If
                                    ' The MaintenanceMode computer right gates Edit Config as well
                                    ' as the two maintenance-mode items below.
                                    If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.MaintenanceMode, CInt(sn.Tag)) Then mnuTreeMain.MenuItems.Add(New MenuItem("Edit Config", AddressOf modCommands.sendCommand))

                                    If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.MaintenanceMode, CInt(sn.Tag)) Then
                                        mnuTreeMain.MenuItems.Add(New MenuItem("Set Maintenance Mode", AddressOf modCommands.sendCommand))
                                        mnuTreeMain.MenuItems.Add(New MenuItem("Clear Maintenance Mode", AddressOf modCommands.sendCommand))
                                    End If
                                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Tickets) Then mnuTreeMain.MenuItems.Add(New MenuItem("Create Ticket", AddressOf OpenWindow_Ticket))
                                    ' Both location and group editing sit between separators. They
                                    ' need the Locations_SetLoc system right, not a per-computer
                                    ' right.
                                    If (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Locations_SetLoc)) Then
                                        mnuTreeMain.MenuItems.Add(New MenuItem("-"))
                                        mnuTreeMain.MenuItems.Add(New MenuItem("Edit Location", AddressOf OpenWindow_LocationPicker))
                                        mnuTreeMain.MenuItems.Add(New MenuItem("Edit Groups", AddressOf OpenWindow_GroupPicker))
                                        mnuTreeMain.MenuItems.Add(New MenuItem("-"))
                                    End If
                                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ComputerDelete) Then
                                        mnuTreeMain.MenuItems.Add(New MenuItem("Delete PC", AddressOf modCommands.sendCommand))
                                    End If
                                ElseIf sn.Text = FormLocalizer.GetString("Global.Network") Then
                                    ' The Network, Bookmarks and Retired Assets folders replace
                                    ' the whole menu with Refresh, plus, for Network and Retired
                                    ' Assets, a bulk delete that needs its own system permission.
                                    mnuTreeMain.MenuItems.Clear()
                                    mnuTreeMain.MenuItems.Add(0, New MenuItem("Refresh", AddressOf MenuHandler))
                                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.DeleteOfflineNetDeviceAgent) Then
                                        mnuTreeMain.MenuItems.Add(New MenuItem("Delete All Offline Network Devices", AddressOf modCommands.sendCommand))
                                    End If
                                ElseIf sn.Text = FormLocalizer.GetString("Global.Bookmarks") Then
                                    mnuTreeMain.MenuItems.Clear()
                                    mnuTreeMain.MenuItems.Add(0, New MenuItem("Refresh", AddressOf MenuHandler))
                                ElseIf sn.Text = FormLocalizer.GetString("Global.RetiredAssets") Then
                                    mnuTreeMain.MenuItems.Clear()
                                    mnuTreeMain.MenuItems.Add(0, New MenuItem("Refresh", AddressOf MenuHandler))
                                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.DeleteRetiredAssets) Then
                                        mnuTreeMain.MenuItems.Add(New MenuItem("Delete All Retired Assets", AddressOf modCommands.sendCommand))
                                    End If
                                Else
                                    mnuTreeMain.MenuItems.Clear()
                                End If
                            End If
                        Case 5

                            ' Depth 5 always starts from an empty menu. A Monitors folder under a
                            ' computer gets the agents submenu with Refresh inserted at the top,
                            ' and ComputerAdd is checked against the parent computer's Tag.
                            mnuTreeMain.MenuItems.Clear()
                            'CHECK IF AGENT
                            If sn.Text = FormLocalizer.GetString("Global.Monitors") Then
                                mnuTreeMain.MenuItems.Add(mnuAgents)
                                mnuAgents.MenuItems(0).Enabled = True
                                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.ComputerAdd, CInt(sn.Parent.Tag)) Then
                                    mnuAgents.MenuItems(1).Enabled = True
                                End If
                                mnuTreeMain.MenuItems.Add(0, New MenuItem("Refresh", AddressOf MenuHandler))
                            ElseIf sn.Parent.Text = FormLocalizer.GetString("Global.Network") Then
                                ' A device under the Network folder gets its menu from
                                ' AddNetworkDeviceMenu, which receives mnuTreeMain and the
                                ' device's Tag.
                                Me.AddNetworkDeviceMenu(mnuTreeMain, CInt(sn.Tag))
                            ElseIf sn.Parent.Text = FormLocalizer.GetString("Global.RetiredAssets") Then
                                ' A retired asset gets Delete and Restore items, each gated by its
                                ' own system permission. With neither permission the menu stays
                                ' empty.
                                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.DeleteRetiredAssets) Then
                                    mnuTreeMain.MenuItems.Add(New MenuItem("Delete Asset", AddressOf modCommands.sendCommand))
                                End If
                                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.RestoreAgent) Then
                                    mnuTreeMain.MenuItems.Add(New MenuItem("Restore Agent", AddressOf modCommands.sendCommand))
                                End If
                            ElseIf sn.Parent.Text = FormLocalizer.GetString("Global.Bookmarks") Then
                                Dim bookmarkId As Integer = 0
                                ' A Tag that does not parse as an integer leaves bookmarkId at 0.
                                ' Only an integer is ever put into the query text.
                                Integer.TryParse(sn.Tag.ToString(), bookmarkId)
                                Dim result As Hashtable = objDB.GetValuesTable("SELECT BookmarkName, BookmarkType FROM locationbookmarks WHERE BookmarkId = " & bookmarkId.ToString(), False)
                                ' The menu is built only when the returned table has more than one
                                ' entry, which both looked-up columns need. Otherwise the menu
                                ' stays empty.
                                If (result.Count > 1) Then
                                    ' A separate BookMarkDetails object is created for each
                                    ' right-click and holds this node and bookmark name. The
                                    ' handlers are bound to that object's methods, so each menu
                                    ' item acts on the bookmark it was built for.
                                    Dim details As New BookMarkDetails()
                                    details.currentSN = sn
                                    Dim bookmarkType As Integer = CInt(result("BookmarkType").ToString())
                                    details.bookmarkName = result("BookmarkName").ToString()
                                    ' Only bookmark type 1 adds a graph item. Every bookmark gets
                                    ' Rename and Delete.
                                    Select Case bookmarkType
                                        Case 1 'Variables for Open graph
                                            mnuTreeMain.MenuItems.Add(New MenuItem("Open Graph", AddressOf details.OpenGraph, Shortcut.None))
                                    End Select
                                    mnuTreeMain.MenuItems.Add(New MenuItem("Rename Bookmark", AddressOf details.RenameBookmark, Shortcut.None))
                                    mnuTreeMain.MenuItems.Add(New MenuItem("Delete Bookmark", AddressOf details.DeleteBookmark, Shortcut.None))
                                End If
                            End If

                        Case 6
                            ' Depth 6 also starts empty. A child of "Unknown Devices" is matched
                            ' on that literal text, not a localized one, and gets two items that
                            ' share one handler. Each item's Tag is an array of the action word
                            ' and the node, which the handler reads to tell the two apart.
                            mnuTreeMain.MenuItems.Clear()
                            'CHECK IF AGENT
                            If sn.Parent.Text = "Unknown Devices" Then
                                Dim mnu As MenuItem = Nothing
                                mnu = New MenuItem("Add Device Manually", New System.EventHandler(AddressOf modCommands.NetworkFoundDeviceMenuItems_Click))
                                mnu.Tag = New Object() {"Add", sn}
                                mnuTreeMain.MenuItems.Add(mnu)

                                mnu = New MenuItem("Remove From List", New System.EventHandler(AddressOf modCommands.NetworkFoundDeviceMenuItems_Click))
                                mnu.Tag = New Object() {"Remove", sn}
                                mnuTreeMain.MenuItems.Add(mnu)
                            Else
                                ' Any other depth-6 node is treated as an agent entry. Rights are
                                ' checked against the grandparent's Tag, two levels up, and that
                                ' same id is passed to plugins registered at the Probe position.
                                mnuTreeMain.MenuItems.Add(mnuAgents)
                                mnuAgents.MenuItems(0).Enabled = True
                                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.ComputerAdd, CInt(sn.Parent.Parent.Tag)) Then
                                    mnuAgents.MenuItems(1).Enabled = True
                                End If
                                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.ComputerDelete, CInt(sn.Parent.Parent.Tag)) Then
                                    mnuAgents.MenuItems(2).Enabled = True
                                End If
                                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.ComputerSetLocation, CInt(sn.Parent.Parent.Tag)) Then
                                    mnuAgents.MenuItems(3).Enabled = True
                                End If

                                mnuTreeMain.MenuItems.Add(New MenuItem("-"))
                                For Each modItem As ICustomMenu In objPlugin.CustomMenuPlugin.Values
                                    If modItem.MenuLocation = MenuLocations.Probe AndAlso modItem.ShowMenu(CInt(sn.Parent.Parent.Tag), g_Permissions.UserPermissionLow, SqlHelper.IntegerListToCSV(g_Permissions.User.UserClasses)) Then
                                        Dim menuTag As String = modItem.MenuText & vbNullChar & modItem.MenuGUID
                                        mnuTreeMain.MenuItems.Add(New MenuItem(menuTag, AddressOf modCommands.SendCustomPluginCommand))
                                    End If
                                Next
                                If (mnuTreeMain.MenuItems(mnuTreeMain.MenuItems.Count - 1).Text = "-") Then
                                    mnuTreeMain.MenuItems.RemoveAt(mnuTreeMain.MenuItems.Count - 1)
                                End If
                            End If
                        ' Deeper nodes fall through with nothing changed, so they keep the base
                        ' list built at the start of the Clients branch.
                        Case Else
                            'FILESHARE/OTHER MENU ITEMS
                    End Select

                Case FormLocalizer.GetString("Global.Groups")
                    ' Groups delegates all item building to BuildGroupsContextMenu, passing the
                    ' node and depth. Exit Sub then skips the common tail below, so none of the
                    ' shared-submenu fix-ups run for group nodes.
                    Me.BuildGroupsContextMenu(sn, ndepth)
                    mnuComputerScripts.Visible = ndepth > 1
                    mnuNetDeviceScripts.Visible = ndepth > 1
                    mnuContactScripts.Visible = ndepth > 1
                    mnuComputerScripts.Enabled = ndepth > 1
                    Exit Sub
                Case FormLocalizer.GetString("Global.Searches")

                    mnuTreeMain.MenuItems.Clear()
                    If ndepth > 1 Then
                        ' Search folders (ImageIndex 100, or a node with no parent) need
                        ' ScriptAccess_Full, and only folders that have a parent get Rename and
                        ' Delete. The top level, in the Else branch, gets only Add Folder, gated
                        ' by Searches_EditSystem.
                        If (sn.ImageIndex = 100 Or sn.Parent Is Nothing) And g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ScriptAccess_Full) Then
                            If Not sn.Parent Is Nothing Then
                                mnuTreeMain.MenuItems.Add(New MenuItem("Rename Folder" & vbNullChar & sn.Tag, AddressOf TreeEdit))
                                mnuTreeMain.MenuItems.Add(New MenuItem("Delete Folder" & vbNullChar & sn.Tag, AddressOf TreeEdit))
                            End If
                        ElseIf sn.ImageIndex = 191 Then
                            ' A search node with image 191 gets the commands menu with every
                            ' computer-only command position disabled. Commands stay available
                            ' only with the ComputerCommands_Searches right.
                            mnuReportGen.Enabled = True
                            mnuTreeMain.MenuItems.Add(mnuCommands)
                            mnuTreeMain.MenuItems.Add(New MenuItem("-"))
                            mnuCommands.MenuItems(1).MenuItems(0).Enabled = False 'Waiting Apply 06/30/14
                            mnuCommands.MenuItems(1).MenuItems(1).Enabled = False 'FasTalk
                            mnuCommands.MenuItems(1).MenuItems(6).Enabled = False 'Reload Agent
                            mnuCommands.MenuItems(1).MenuItems(7).Enabled = False 'Reload Agent
                            mnuCommands.MenuItems(1).MenuItems(8).Enabled = False 'Reload Agent
                            mnuCommands.MenuItems(1).MenuItems(10).Enabled = False 'Upgrades
                            mnuCommands.MenuItems(1).MenuItems(11).Enabled = False 'Load Monitors
                            mnuCommands.MenuItems(1).MenuItems(12).Enabled = False 'Reload Alerts
                            mnuCommands.MenuItems(2).MenuItems(6).Enabled = False 'terminal services
                            mnuCommands.MenuItems(3).MenuItems(1).Enabled = False 'Delete all local backups
                            mnuCommands.MenuItems(3).MenuItems(2).Enabled = False
                            mnuCommands.MenuItems(3).MenuItems(3).Enabled = False
                            mnuCommands.MenuItems(4).MenuItems(6).Enabled = False 'Delete PC 
                            mnuCommands.MenuItems(4).MenuItems(7).Enabled = False 'move pc
                            mnuCommands.MenuItems(5).MenuItems(1).Enabled = False
                            mnuCommands.MenuItems(6).MenuItems(2).Enabled = False 'Send To Exchange Server

                            mnuCommands.Enabled = ndepth > 1
                            If (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ScriptAccess_ViewOnly)) Then mnuCCommands.Enabled = True
                            If (Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ComputerCommands_Searches)) Then mnuCommands.Enabled = False
                            mnuCommands.MenuItems(1).MenuItems(6).Enabled = sn.ImageIndex = 191 'terminal services
                            mnuCommands.MenuItems(1).MenuItems(7).Enabled = sn.ImageIndex = 191
                            mnuCommands.MenuItems(1).MenuItems(8).Enabled = sn.ImageIndex = 191
                            mnuTreeMain.MenuItems.Add("-")
                            mnuTreeMain.MenuItems.Add(New MenuItem("Rename Search" & vbNullChar & sn.Tag, AddressOf TreeEdit))
                            mnuTreeMain.MenuItems.Add(New MenuItem("Delete Search" & vbNullChar & sn.Tag, AddressOf TreeEdit))

                            mnuTreeMain.MenuItems.Add(New MenuItem("-"))
                            ' Plugin items registered at the Search position receive the search's
                            ' Tag. The separator is dropped when none matched.
                            For Each modItem As ICustomMenu In objPlugin.CustomMenuPlugin.Values
                                If modItem.MenuLocation = MenuLocations.Search AndAlso modItem.ShowMenu(CInt(sn.Tag), g_Permissions.UserPermissionLow, SqlHelper.IntegerListToCSV(g_Permissions.User.UserClasses)) Then
                                    Dim menuTag As String = modItem.MenuText & vbNullChar & modItem.MenuGUID
                                    mnuTreeMain.MenuItems.Add(New MenuItem(menuTag, AddressOf modCommands.SendCustomPluginCommand))
                                End If
                            Next
                            If (mnuTreeMain.MenuItems(mnuTreeMain.MenuItems.Count - 1).Text = "-") Then
                                mnuTreeMain.MenuItems.RemoveAt(mnuTreeMain.MenuItems.Count - 1)
                            End If
                        ElseIf sn.ImageIndex = 192 OrElse sn.ImageIndex = 193 Then
                            ' Images 192 and 193 get only the rename and delete items, after a
                            ' leading separator.
                            mnuReportGen.Enabled = True
                            mnuTreeMain.MenuItems.Add("-")
                            mnuTreeMain.MenuItems.Add(New MenuItem("Rename Search" & vbNullChar & sn.Tag, AddressOf TreeEdit))
                            mnuTreeMain.MenuItems.Add(New MenuItem("Delete Search" & vbNullChar & sn.Tag, AddressOf TreeEdit))
                        End If
                    Else
                        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Searches_EditSystem) Then
                            mnuTreeMain.MenuItems.Add(New MenuItem("Add Folder" & vbNullChar & sn.Tag, AddressOf TreeEdit))
                        End If
                    End If
            End Select

            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AppEdit) Then mnuApps.MenuItems(0).Enabled = True
            mnuAgents.MenuItems(0).Enabled = True
            mnuUsers.Enabled = True
            mnuScripts.Enabled = True
            mnuTemplates.Enabled = True
            ' The computer scripts submenu ends up enabled only below level 1, whichever branch
            ' ran.
            mnuComputerScripts.Enabled = ndepth > 1

            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UserEdit) Then mnuUsers.MenuItems(0).Enabled = True
            mnuCMDs.Enabled = True
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ScriptAccess_Full) AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AppEdit) Then mnuCMDs.MenuItems(0).Enabled = True
            mnuContacts.Enabled = True
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ContactEdit) Then mnuContacts.MenuItems(0).Enabled = True
            mnuSchedules.Enabled = True
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ScheduleEdit) Then mnuSchedules.MenuItems(0).Enabled = True
            mnuReports.Enabled = True
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ReportRun) Then mnuReports.MenuItems(0).Enabled = True
        Catch ex As Exception
            ' Any failure, such as a non-numeric Tag in a CInt, a missing Parent, or a menu index
            ' out of range, is logged and not rethrown. mnuTreeMain keeps whatever items were
            ' added before the exception, and flags not yet reset keep their earlier values.
            g_Logger.LogEventHandler("None", ex)
        End Try
    End Sub


End Class
