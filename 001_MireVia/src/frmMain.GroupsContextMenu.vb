' Builds the tree view's right-click menu for the node that was clicked, and passes a double-click
' on a leaf node on to the mouse-up handler. The menu is rebuilt from scratch on each call. The
' node's image index decides which shared submenus are attached: commands, scripts, contacts,
' install and report. Permission checks on the user, the group or the computer then decide which
' items appear or are enabled. The shared submenus are form-level objects whose Enabled flags
' persist between calls, so each build resets them by fixed item positions, and the computer-node
' path turns them back on. Node ids come from each node's Tag, which must convert with CInt.
Imports System.Management
Imports EvvaLin
Imports EvvaLin.Controls
Imports EvvaLin.UpdateLauncher
Imports MireVia.DviewForm
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
Imports DevExpress.XtraToolbox
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports DevExpress.Utils.Doc
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient
Imports EvvaLin.Framework.Installer
Imports EvvaLin.DoubleBuffered
Imports EvvaLin.Framework
Imports System.Windows.Forms.Control
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports EvvaLin.SimpleDebugLogging
Imports System.NotSupportedException
Imports EvvaLin.Framework.Services

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Objects"


#End Region


#Region "ContextMenus"

    ''' <summary>
    ''' sn is the clicked node, and nodeDepth gates most actions: many items are enabled only when
    ''' nodeDepth is above 1. Items are collected in five local lists and appended in a fixed order
    ''' (data view, data, template, group changes, maintenance commands), and the separator rules
    ''' below depend on that order.
    ''' </summary>
    Private Sub BuildGroupsContextMenu(ByVal sn As TreeNode, ByVal nodeDepth As Integer)
        'Add Various Menu Options
        mnuTreeMain.MenuItems.Clear()

        Dim agentOS As Boolean
        Dim manageParents As Boolean
        Dim showCmds As Boolean
        Dim netDevice As Boolean
        Dim contact As Boolean
        Dim group As Boolean
        Dim topGroup As Boolean

        ' The flags are tested in priority order in the If chain below. An image index in this
        ' six-value set makes the node agentOS even if ImageIsComputer would also match it, so the
        ' node gets the group menus rather than the computer ones.
        agentOS = sn.ImageIndex = 37 Or sn.ImageIndex = 31 Or sn.ImageIndex = 30 Or sn.ImageIndex = 166 Or sn.ImageIndex = 167 Or sn.ImageIndex = 168
        showCmds = ImageIsComputer(sn.ImageIndex)
        netDevice = ImageIsNetworkDevice(sn.ImageIndex)
        contact = ImageIsContact(sn.ImageIndex)
        group = ImageIsGroup(sn.ImageIndex)
        ' topGroup uses the node's tree level, not the nodeDepth argument, and it only blocks the
        ' group maintenance-mode items.
        topGroup = sn.Level = 0

        ' Inserted at position 0 of the freshly cleared collection, so Refresh is always the first
        ' item.
        mnuTreeMain.MenuItems.Add(0, New MenuItem("Refresh", New EventHandler(AddressOf MenuHandler)))

        If agentOS Then
            mnuTreeMain.MenuItems.Add(mnuCommands)
            mnuTreeMain.MenuItems.Add(mnuComputerScripts)
            mnuTreeMain.MenuItems.Add(mnuNetDeviceScripts)
            mnuTreeMain.MenuItems.Add(mnuContactScripts)
        ElseIf showCmds Then
            mnuTreeMain.MenuItems.Add(mnuCommands)
            mnuTreeMain.MenuItems.Add(mnuComputerScripts)
        ElseIf netDevice Then
            ' Network devices get their menu from AddNetworkDeviceMenu, keyed by the node's Tag as
            ' an integer id.
            AddNetworkDeviceMenu(mnuTreeMain, CInt(sn.Tag))
        ElseIf contact Then
            mnuTreeMain.MenuItems.Add(mnuContacts)
            mnuTreeMain.MenuItems.Add(mnuContactScripts)

            ' mnuContacts is shared, so all four item states are reset on each build: items 0 and
            ' 1 stay off here, item 2 needs canSetPassword, and item 3 needs the contact to be
            ' linked to a client.
            mnuContacts.Enabled = True
            mnuContacts.MenuItems(0).Enabled = False
            mnuContacts.MenuItems(1).Enabled = False
            mnuContacts.MenuItems(2).Enabled = False
            If (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.canSetPassword)) Then mnuContacts.MenuItems(2).Enabled = True
            mnuContacts.MenuItems(3).Enabled = False
            ' IFNULL maps a missing clientid to 0, and -9999 is passed as the default value;
            ' neither is above zero, so item 3 is enabled only for a stored clientid such as 12.
            If CInt(objDB.GetValue(String.Format("SELECT IFNULL(clientid, 0) as clientid from contacts where contactid={0}", CInt(sn.Tag)), "-9999")) > 0 Then
                mnuContacts.MenuItems(3).Enabled = True
            End If
        End If
        ' This separator is added unconditionally, so the collection holds at least two items and
        ' the trailing-separator check at the end always has an item to read.
        mnuTreeMain.MenuItems.Add(New MenuItem("-"))
        If showCmds OrElse agentOS Then
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.canManageApplications) Then
                mnuTreeMain.MenuItems.Add(mnuInstallApp)
            End If
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.canCreateView) Then
                mnuTreeMain.MenuItems.Add(mnuReportGen)
                mnuReportGen.Enabled = True
                ' The location and client report entries are turned off whenever the report
                ' generator is attached to a computer or group node.
                If Not LocationReportIndex Is Nothing Then LocationReportIndex.Enabled = False
                If Not ClientReportIndex Is Nothing Then ClientReportIndex.Enabled = False
            End If

        End If


        'ComputerNode Menus
        Dim mnuMain As New List(Of MenuItem)
        Dim mnuData As New List(Of MenuItem)
        Dim mnuTemplate As New List(Of MenuItem)
        Dim mnuMod As New List(Of MenuItem)
        Dim mnuCommand As New List(Of MenuItem)

        'add dataview menu here
        If Not mnuDataView Is Nothing Then
            If mnuDataView.MenuItems.Count > 0 Then
                If (agentOS OrElse showCmds) Then
                    ' The data view submenu is attached only when it already holds entries, and it
                    ' is greyed out at depth 1 or less.
                    mnuDataView.Enabled = (nodeDepth > 1)
                    mnuMain.Add(mnuDataView)
                End If
            End If
        End If

        ' Add Clients, Add Searches and the template and schedule edits all need a group node
        ' deeper than depth 1; the template and schedule edits also skip root nodes, which have no
        ' parent.
        If (agentOS AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.canAddSearchesAndClients)) AndAlso (nodeDepth > 1) Then
            If mnuMain.Count > 0 Then mnuData.Add(New MenuItem("-"))
            ' The item text joins the action name and the node's Tag with a NUL character, so the
            ' one TreeEdit handler gets both the action and the node id from the clicked item.
            mnuData.Add(New MenuItem("Add Clients" & Chr(0) & sn.Tag, New EventHandler(AddressOf TreeEdit)))
            mnuData.Add(New MenuItem("Add Searches" & Chr(0) & sn.Tag, New EventHandler(AddressOf TreeEdit)))
            mnuData.Add(New MenuItem("-"))
            If (sn.Parent IsNot Nothing) Then
                mnuTemplate.Add(New MenuItem("Edit Template" & Chr(0) & sn.Tag, New EventHandler(AddressOf TreeEdit)))
            End If
            If (sn.Parent IsNot Nothing) Then
                mnuTemplate.Add(New MenuItem("Edit Schedule" & Chr(0) & sn.Tag, New EventHandler(AddressOf TreeEdit)))
            End If
        End If

        If (agentOS AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.canManageGroups)) Then
            ' mnuData always ends with its own separator, so another one is needed only when
            ' template items follow it or when mnuData is empty. Example: data present and
            ' template empty gives no extra separator; data and template both present gives one
            ' between Edit Schedule and Add Group.
            If ((mnuData.Count > 0) AndAlso (mnuTemplate.Count > 0)) OrElse (mnuData.Count = 0) Then mnuMod.Add(New MenuItem("-"))
            mnuMod.Add(New MenuItem("Add Group" & Chr(0) & sn.Tag, New EventHandler(AddressOf TreeEdit)))
        End If
        If (agentOS AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.canAddSearchesAndClients)) Then
            ' A root node with no parent gets none of the edit, rename or delete items, and the
            ' leading separator is added only if Add Group did not already start the list.
            If (sn.Parent IsNot Nothing) AndAlso (mnuMod.Count = 0) Then mnuMod.Add(New MenuItem("-"))
            If (sn.Parent IsNot Nothing) Then
                mnuMod.Add(New MenuItem("Edit Group" & Chr(0) & sn.Tag, New EventHandler(AddressOf TreeEdit)))
            End If
            If (sn.Parent IsNot Nothing) Then
                mnuMod.Add(New MenuItem("Rename Group" & Chr(0) & sn.Tag, New EventHandler(AddressOf TreeEdit)))
            End If
        End If
        If (agentOS AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.canDeleteGroups)) Then
            If (sn.Parent IsNot Nothing) AndAlso (mnuMod.Count = 0) Then mnuMod.Add(New MenuItem("-"))
            If (sn.Parent IsNot Nothing) Then
                mnuMod.Add(New MenuItem("Delete Group" & Chr(0) & sn.Tag, New EventHandler(AddressOf TreeEdit)))
            End If
        End If

        ' Add Remote Monitor and the plugin entries are not gated by depth. A plugin is listed
        ' only when its location is DataView and ShowMenu accepts this node id, the user's low
        ' permission value and the user's classes as CSV.
        If (agentOS AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.canAddSearchesAndClients)) Then
            mnuMod.Add(New MenuItem("Add Remote Monitor", New EventHandler(AddressOf MenuHandler)))
            mnuMod.Add(New MenuItem("-"))
            For Each customMenu As EvvaLin.Interfaces.ICustomMenu In objPlugin.CustomMenuPlugin.Values
                If (customMenu.MenuLocation = EvvaLin.Interfaces.MenuLocations.DataView) Then
                    If customMenu.ShowMenu(CInt(sn.Tag), g_Permissions.UserPermissionLow, SqlHelper.IntegerListToCSV(g_Permissions.User.UserClasses)) Then
                        ' As with the TreeEdit items, the plugin's GUID follows a NUL in the text,
                        ' where SendCustomPluginCommand receives it with the clicked item.
                        Dim mnuPlug As String = customMenu.MenuText + Chr(0) + customMenu.MenuGUID
                        mnuMod.Add(New MenuItem(mnuPlug, New EventHandler(AddressOf SendCustomPluginCommand)))
                    End If
                End If
            Next
            ' mnuMod cannot be empty here because two items were just added. If no plugin was
            ' listed, the list already ends in the separator added above, so a second one is
            ' skipped.
            If (mnuMod.Last.Text <> "-") Then mnuMod.Add(New MenuItem("-"))
        End If

        ' Maintenance-mode items appear for a computer, or for a non-root group, that the user may
        ' run scripts on. A separator leads them only when mnuMod is empty but mnuMain is not.
        If (showCmds AndAlso g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.canRunScripts, CInt(sn.Tag))) Then
            If (mnuMod.Count = 0) AndAlso (mnuMain.Count > 0) Then mnuCommand.Add(New MenuItem("-"))
            mnuCommand.Add(New MenuItem("Set Maintenance Mode", New EventHandler(AddressOf sendCommand)))
            mnuCommand.Add(New MenuItem("Clear Maintenance Mode", New EventHandler(AddressOf sendCommand)))
        ElseIf (group AndAlso Not topGroup AndAlso g_Permissions.GroupAccess(PermissionsManager.ComputerPermissions.canRunScripts, CInt(sn.Tag))) Then
            If (mnuMod.Count = 0) AndAlso (mnuMain.Count > 0) Then mnuCommand.Add(New MenuItem("-"))
            mnuCommand.Add(New MenuItem("Set Maintenance Mode", New EventHandler(AddressOf sendCommand)))
            mnuCommand.Add(New MenuItem("Clear Maintenance Mode", New EventHandler(AddressOf sendCommand)))
        End If

        ' The lists are appended in this fixed order, and the separator decisions above assume it.
        mnuTreeMain.MenuItems.AddRange(mnuMain.ToArray)
        mnuMain = Nothing
        mnuTreeMain.MenuItems.AddRange(mnuData.ToArray)
        mnuData = Nothing
        mnuTreeMain.MenuItems.AddRange(mnuTemplate.ToArray)
        mnuTemplate = Nothing
        mnuTreeMain.MenuItems.AddRange(mnuMod.ToArray)
        mnuMod = Nothing
        mnuTreeMain.MenuItems.AddRange(mnuCommand.ToArray)
        mnuCommand = Nothing

        'added (nodeDepth > 1) to below
        mnuCommands.Enabled = (nodeDepth > 1)
        'disable runnow/sched items in cmds menu (these are only available to computer node cmds menu)
        mnuCommands.MenuItems(1).MenuItems(0).Enabled = False
        ' These toggles address mnuCommands children by position, so adding, removing or
        ' reordering items in that submenu changes which item each line affects, and it throws if
        ' an index no longer exists. The computer-node block below re-enables the same positions
        ' and must be kept in step.
        mnuCommands.MenuItems(1).MenuItems(1).Enabled = False
        'disable reports menu options   -  remote control (VNC) technician menu options - probe menu options
        mnuCommands.MenuItems(1).MenuItems(6).Enabled = (nodeDepth > 1)
        mnuCommands.MenuItems(1).MenuItems(7).Enabled = (nodeDepth > 1)
        mnuCommands.MenuItems(1).MenuItems(8).Enabled = (nodeDepth > 1)
        'disable technican menu items which are specific for computer node context menu only
        mnuCommands.MenuItems(1).MenuItems(10).Enabled = False
        mnuCommands.MenuItems(1).MenuItems(11).Enabled = False
        mnuCommands.MenuItems(1).MenuItems(12).Enabled = False



        'disable sep bar - line is super long and goes way past ComputerName string
        mnuCommands.MenuItems(2).MenuItems(6).Enabled = False

        'disable custom redirections on groups context menu
        mnuCommands.MenuItems(3).MenuItems(1).Enabled = False
        mnuCommands.MenuItems(3).MenuItems(2).Enabled = False
        mnuCommands.MenuItems(3).MenuItems(3).Enabled = False

        'disable sep bar
        mnuCommands.MenuItems(4).MenuItems(6).Enabled = False
        mnuCommands.MenuItems(4).MenuItems(7).Enabled = False

        'disable edit config  menu option
        mnuCommands.MenuItems(5).MenuItems(1).Enabled = False

        'disable Alerts menu option
        mnuCommands.MenuItems(6).MenuItems(2).Enabled = False

        ' This re-applies the depth rule after the items were attached, overriding the
        ' unconditional Enabled = True given to the report generator above.
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.canManageApplications) Then
            mnuInstallApp.Enabled = (nodeDepth > 1)
        End If
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.canCreateView) Then
            mnuReportGen.Enabled = (nodeDepth > 1)
        End If
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.canSendCustomCommands) Then
            ' mnuCCommands is only changed when the user holds canSendCustomCommands; otherwise it
            ' keeps the state left by the previous build.
            mnuCCommands.Enabled = (nodeDepth > 1)
        End If

        If (agentOS) Then
            ' For group nodes, the group-level permissions can only turn items off after the depth
            ' rules have run; they never turn anything back on.
            If Not g_Permissions.GroupAccess(PermissionsManager.ComputerPermissions.canManageApplications, CInt(sn.Tag)) Then
                mnuInstallApp.Enabled = False
            End If
            If (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.canViewScriptsAndTemplates)) Then
                ' The commands menu needs three system rights: viewing scripts and templates,
                ' maintenance and actions, and policy and patching. Missing any one of them
                ' disables it.
                If (Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.canViewMaintenanceAndActions)) OrElse (Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.canViewPolicyAndPatching)) Then
                    mnuCommands.Enabled = False
                End If
            Else
                mnuCommands.Enabled = False
            End If
            If Not g_Permissions.GroupAccess(PermissionsManager.ComputerPermissions.canViewCommandsMenu, CInt(sn.Tag)) Then mnuCommands.Enabled = False
        Else
            If (showCmds) Then
                'check computer node permissions and disable menu options
                If Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.canViewCommandsMenu, CInt(sn.Tag)) Then mnuCommands.Enabled = False
                If Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.canManageApplications, CInt(sn.Tag)) Then mnuInstallApp.Enabled = False

                mnuTreeMain.MenuItems.Add(New MenuItem("-"))

                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.canViewCommandsMenu, CInt(sn.Tag)) Then
                    mnuTreeMain.MenuItems.Add(New MenuItem("FasTalk", New EventHandler(AddressOf sendCommand)))
                    If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.canManageRedirectors, CInt(sn.Tag)) Then
                        mnuTreeMain.MenuItems.Add(GetAgentRedirectorMenus(CInt(sn.Tag)))
                        ' The count comes back as text and is compared with "0", which is also the
                        ' default passed in. Any other text adds the LabVNC item, whose Tag holds
                        ' the default redirector that objCache gives for this computer.
                        If "0".Equals(objDB.GetValue("SELECT COUNT(*) FROM redirectors WHERE `name` = 'LabVNC';", "0")) = False Then
                            Dim _controlBrokerMenu = New MenuItem("LabVNC", New EventHandler(AddressOf startRedirector)) With {
                                .Tag = CInt(objCache.DefaultRedirectors(CInt(sn.Tag)))
                            }
                            mnuTreeMain.MenuItems.Add(_controlBrokerMenu)
                        End If
                    End If
                End If
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.canRunScripts, CInt(sn.Tag)) Then mnuTreeMain.MenuItems.Add(New MenuItem("Edit Config", New EventHandler(AddressOf sendCommand)))
                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.canCreateTickets) Then mnuTreeMain.MenuItems.Add(New MenuItem("Create Ticket", New EventHandler(AddressOf OpenWindow_Ticket)))

                mnuTreeMain.MenuItems.Add(New MenuItem("-"))
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.canViewHistory, CInt(sn.Tag)) Then mnuTreeMain.MenuItems.Add(New MenuItem("History", New EventHandler(AddressOf OpenWindow_History)))
                mnuTreeMain.MenuItems.Add(New MenuItem("Monitors", New EventHandler(AddressOf OpenWindow_ViewAgents)))
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.canViewSchedule, CInt(sn.Tag)) Then mnuTreeMain.MenuItems.Add(New MenuItem("Scheduled", New EventHandler(AddressOf OpenWindow_ScheduledCommands)))


                ' These lines undo the group-level disabling above, using the same positions.
                mnuCommands.MenuItems(1).MenuItems(0).Enabled = True
                mnuCommands.MenuItems(1).MenuItems(1).Enabled = True
                mnuCommands.MenuItems(1).MenuItems(6).Enabled = True
                mnuCommands.MenuItems(1).MenuItems(7).Enabled = True
                mnuCommands.MenuItems(1).MenuItems(8).Enabled = True
                mnuCommands.MenuItems(1).MenuItems(10).Enabled = True
                mnuCommands.MenuItems(1).MenuItems(11).Enabled = True
                mnuCommands.MenuItems(1).MenuItems(12).Enabled = True
                mnuCommands.MenuItems(2).MenuItems(6).Enabled = True
                mnuCommands.MenuItems(3).MenuItems(1).Enabled = True
                mnuCommands.MenuItems(3).MenuItems(2).Enabled = True
                mnuCommands.MenuItems(3).MenuItems(3).Enabled = True
                mnuCommands.MenuItems(4).MenuItems(6).Enabled = True
                mnuCommands.MenuItems(4).MenuItems(7).Enabled = True
                mnuCommands.MenuItems(5).MenuItems(1).Enabled = True
                mnuCommands.MenuItems(6).MenuItems(2).Enabled = True

                'if this is a probe node, then turn on technicians menu
                If objCache.ProbePCs.Contains(CInt(sn.Tag)) Then
                    mnuProbeCommands.Visible = (nodeDepth > 1)
                End If
            End If

            ' Remove from Group is offered on every non-agentOS node type, including network
            ' devices and contacts, when the user may remove computers and contacts.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.canRemoveComputersAndContacts) Then mnuTreeMain.MenuItems.Add(New MenuItem("Remove from Group", New EventHandler(AddressOf RemoveFromGroup)))
        End If

        ' Only one trailing separator is dropped. The item count is at least two here because of
        ' Refresh and the unconditional separator.
        If mnuTreeMain.MenuItems(mnuTreeMain.MenuItems.Count - 1).Text = "-" Then
            mnuTreeMain.MenuItems.RemoveAt(mnuTreeMain.MenuItems.Count - 1)
        End If
    End Sub

    ''' <summary>
    ''' Only leaf nodes react. The node and its full path are stored first, and then the event is
    ''' passed on to treeMain_MouseUP; TreeNodeMouseClickEventArgs derives from MouseEventArgs, so
    ''' the same argument object can be forwarded.
    ''' </summary>
    Private Sub treeView_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs)
        If e.Node.Nodes.Count = 0 Then
            m_SaVedNode = e.Node
            TreeLeftClick = m_SaVedNode.FullPath
            treeMain_MouseUP(sender, e)
        End If
    End Sub

#End Region

End Class
