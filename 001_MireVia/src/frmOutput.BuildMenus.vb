' Builds the right-click menus for the form's list, tree, picture and text controls, and a few
' menu items kept in fields. Most actions share one Click handler, modCommands.sendCommand. Menus
' for tasks, users, services and similar lists also get copies of the main form's custom commands.
' Those copies come from the submenu of objFrmMain.mnuCCommands at a fixed index, and each index
' belongs to one kind of data. Two sensor items only appear if the user holds the matching
' computer permission, and one drive item depends on a bit in computersHash("flags"). The whole
' build runs inside one Try, so an exception part way through leaves every later menu unbuilt, and
' the error is only logged.
Imports System.ServiceProcess
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Collections.Generic
Imports System.Net.NetworkInformation
Imports DevExpress.XtraCharts
Imports System.Management
Imports System.IO
Imports System.Drawing.Imaging
Imports DevExpress.XtraPivotGrid
Imports System.ComponentModel
Imports EvvaLinCommon.INIPathFinder
Imports ICSharpCode.SharpZipLib
Imports System.Threading.Tasks


Partial Public Class frmOutput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads ComputerID, computersHash("flags") and the main form's custom command menu, so these
    ''' must be ready before it runs. Each control gets a new ContextMenu instance each time this
    ''' runs. In the custom command blocks, index 0 is drives, 2 printers, 3 processes, 4 software,
    ''' 5 services, 6 memory, 7 processors, 8 users, 9 map drive, 10 shares, 11 network cards, 12
    ''' pending commands, 13 tasks, 14 upload folder, 17 startup, 18 agent display, 19 local address
    ''' and 20 router address; indexes 1, 15 and 16 are not read here.
    ''' </summary>
    Private Sub buildMenus()
        ' rsop menu
        Try

            ' The tree menu only calls this form's ExpandAll and CollapseAll, so nothing in it
            ' goes through the shared command handler.
            Dim office_rsop_treeview As New System.Windows.Forms.ContextMenu
            Dim office_rsop_treeview_expand_all As MenuItem = New MenuItem("Expand All", AddressOf ExpandAll)
            office_rsop_treeview.MenuItems.Add(office_rsop_treeview_expand_all)
            Dim office_rsop_treeview_collapse_all As MenuItem = New MenuItem("Collapse All", AddressOf CollapseAll)
            office_rsop_treeview.MenuItems.Add(office_rsop_treeview_collapse_all)
            treeRSOP.ContextMenu = office_rsop_treeview

            Dim office_available_apps_listview As New System.Windows.Forms.ContextMenu
            ' Like most items below, this one has no Name or Tag, so its Text is the only thing
            ' set here that tells it apart from the other items sharing sendCommand.
            Dim office_available_app_listview_uninstall As MenuItem = New MenuItem("Uninstall", AddressOf modCommands.sendCommand)
            office_available_apps_listview.MenuItems.Add(office_available_app_listview_uninstall)
            lstAvailableApps.ContextMenu = office_available_apps_listview

            'config menu item
            mnuEditConfig = New MenuItem("Edit Configuration", AddressOf EditConfig)

            'cross reference Menu Item
            mnuCrossRef = New MenuItem("Cross Reference", AddressOf CrossReference)
            ' The three sub-items use the same CrossReference handler as their parent, so that
            ' handler gets the clicked item as sender. The parent is a field and is attached to
            ' the startup menu further down.
            Dim cr1 As New MenuItem("This Location", AddressOf CrossReference)
            mnuCrossRef.MenuItems.Add(cr1)
            Dim cr2 As New MenuItem("This Client", AddressOf CrossReference)
            mnuCrossRef.MenuItems.Add(cr2)
            Dim cr3 As New MenuItem("All Clients", AddressOf CrossReference)
            mnuCrossRef.MenuItems.Add(cr3)
            'SoundMenu
            lstSound.ContextMenu = New System.Windows.Forms.ContextMenu
            ' The sensor item is added after the Popup handler is hooked. The handler runs each
            ' time the menu opens, before it is shown, and can change the items then.
            Dim create_sensor_monitor As New MenuItem("Create Sensor Monitor", AddressOf modCommands.sendCommand)
            ' AddHandler targets the ContextMenu object just created. Replacing
            ' lstSound.ContextMenu later would leave this subscription on the old menu.
            AddHandler lstSound.ContextMenu.Popup, New System.EventHandler(AddressOf SensorMenu_PopUp)
            lstSound.ContextMenu.MenuItems.Add(create_sensor_monitor)

            '' Sensor menu
            lstSAgentDisplay.ContextMenu = New System.Windows.Forms.ContextMenu
            Dim sensor_submenu As MenuItem
            ' Permissions are checked against this computer's ComputerID. If the user holds
            ' neither permission, the agent display menu starts empty and only the custom commands
            ' below can fill it.
            If (modMain.g_Permissions.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.ComputerOther_NewSensor, ComputerID)) Then
                sensor_submenu = New MenuItem("Add New Monitor", AddressOf modCommands.sendCommand)
                ' Names are set only on these two items, which makes them the only ones in this
                ' method that can be found by Name rather than by Text.
                sensor_submenu.Name = "AddNewMonitorMenu"
                lstSAgentDisplay.ContextMenu.MenuItems.Add(sensor_submenu)
            End If
            If (modMain.g_Permissions.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.ComputerOther_DeleteSensor, ComputerID)) Then
                sensor_submenu = New MenuItem("Delete Monitor", AddressOf modCommands.sendCommand)
                sensor_submenu.Name = "DeleteMonitorMenu"
                lstSAgentDisplay.ContextMenu.MenuItems.Add(sensor_submenu)
            End If

            'adding custom commands to agent display
            If (modMain.objFrmMain.mnuCCommands.MenuItems.Count > 18) Then
                If (modMain.objFrmMain.mnuCCommands.MenuItems(18).MenuItems.Count > 0) Then
                    lstSAgentDisplay.ContextMenu.MenuItems.Add(New MenuItem("-"))
                    For Each cc As MenuItem In modMain.objFrmMain.mnuCCommands.MenuItems(18).MenuItems
                        ' CloneMenu adds a copy. A WinForms MenuItem can have only one parent, and
                        ' adding the original would take it out of the main form's menu.
                        lstSAgentDisplay.ContextMenu.MenuItems.Add(cc.CloneMenu())
                    Next
                    lstSAgentDisplay.ContextMenu.MenuItems.Add(New MenuItem("-"))
                End If
            End If

            '' Software collection menu
            mnuSoftware = New System.Windows.Forms.ContextMenu
            ' The software items are added in the order they appear, from Resend Software down to
            ' the user uninstall.
            Dim software_submenu As MenuItem = New MenuItem("Resend Software", AddressOf modCommands.sendCommand)
            mnuSoftware.MenuItems.Add(software_submenu)
            Dim print_software_submenu As MenuItem = New MenuItem("Print Software", AddressOf modCommands.sendCommand)
            mnuSoftware.MenuItems.Add(print_software_submenu)
            Dim software_submenu_blacklist_add As MenuItem = New MenuItem("Add to Blacklist", AddressOf modCommands.sendCommand)
            mnuSoftware.MenuItems.Add(software_submenu_blacklist_add)
            Dim software_submenu_blacklist_remove As MenuItem = New MenuItem("Remove from Blacklist", AddressOf modCommands.sendCommand)
            mnuSoftware.MenuItems.Add(software_submenu_blacklist_remove)
            Dim software_submenu_whitelist_add As MenuItem = New MenuItem("Add to Whitelist", AddressOf modCommands.sendCommand)
            mnuSoftware.MenuItems.Add(software_submenu_whitelist_add)
            Dim software_submenu_whitelist_remove As MenuItem = New MenuItem("Remove from Whitelist", AddressOf modCommands.sendCommand)
            mnuSoftware.MenuItems.Add(software_submenu_whitelist_remove)
            Dim software_submenu_uninstall As MenuItem = New MenuItem("Uninstall Application", AddressOf modCommands.sendCommand)
            mnuSoftware.MenuItems.Add(software_submenu_uninstall)
            Dim software_submenu_uninstalluser As MenuItem = New MenuItem("Uninstall Application User", AddressOf modCommands.sendCommand)
            mnuSoftware.MenuItems.Add(software_submenu_uninstalluser)

            ' Same guarded pattern as above: index 4 must exist and have children before its
            ' copies are added between separators.
            If (modMain.objFrmMain.mnuCCommands.MenuItems.Count > 4) Then
                If (modMain.objFrmMain.mnuCCommands.MenuItems(4).MenuItems.Count > 0) Then
                    mnuSoftware.MenuItems.Add(New MenuItem("-"))
                    For Each cc As MenuItem In modMain.objFrmMain.mnuCCommands.MenuItems(4).MenuItems
                        mnuSoftware.MenuItems.Add(cc.CloneMenu())
                    Next
                    mnuSoftware.MenuItems.Add(New MenuItem("-"))
                End If
            End If


            ' The menu is attached only after all its items, including the copied custom commands,
            ' have been added.
            lstSoftware.ContextMenu = mnuSoftware

            ' The hotfix list gets its menu from a separate helper of this form, with True passed
            ' as its second argument.
            AddHotfixMenus(lstHotFixes, True)

            '' Tasks collection menu
            mnuTasks = New System.Windows.Forms.ContextMenu
            Dim task_submenu_add As MenuItem = New MenuItem("New Task", AddressOf modCommands.sendCommand)
            mnuTasks.MenuItems.Add(task_submenu_add)
            Dim task_submenu_edit As MenuItem = New MenuItem("Edit Task", AddressOf modCommands.sendCommand)
            mnuTasks.MenuItems.Add(task_submenu_edit)
            Dim task_submenu_delete As MenuItem = New MenuItem("Delete Task", AddressOf modCommands.sendCommand)
            mnuTasks.MenuItems.Add(task_submenu_delete)

            ' Index 13 holds the custom commands for the task list; with no children, mnuTasks
            ' keeps just its three fixed items.
            If (modMain.objFrmMain.mnuCCommands.MenuItems.Count > 13) Then
                If (modMain.objFrmMain.mnuCCommands.MenuItems(13).MenuItems.Count > 0) Then
                    mnuTasks.MenuItems.Add(New MenuItem("-"))
                    For Each cc As MenuItem In modMain.objFrmMain.mnuCCommands.MenuItems(13).MenuItems
                        mnuTasks.MenuItems.Add(cc.CloneMenu())
                    Next
                    mnuTasks.MenuItems.Add(New MenuItem("-"))
                End If
            End If
            lstTasks.ContextMenu = mnuTasks

            '' User collection menu
            mnuUsers = New System.Windows.Forms.ContextMenu
            Dim user_submenu_add As MenuItem = New MenuItem("Add User", AddressOf modCommands.sendCommand)
            mnuUsers.MenuItems.Add(user_submenu_add)
            Dim user_submenu_changepw As MenuItem = New MenuItem("Change Password", AddressOf modCommands.sendCommand)
            mnuUsers.MenuItems.Add(user_submenu_changepw)
            Dim user_submenu_unlock As MenuItem = New MenuItem("Unlock Account", AddressOf modCommands.sendCommand)
            mnuUsers.MenuItems.Add(user_submenu_unlock)
            Dim user_submenu_resetpw As MenuItem = New MenuItem("Reset Password", AddressOf modCommands.sendCommand)
            mnuUsers.MenuItems.Add(user_submenu_resetpw)
            Dim user_submenu_makeadmin As MenuItem = New MenuItem("Make Administrator", AddressOf modCommands.sendCommand)
            mnuUsers.MenuItems.Add(user_submenu_makeadmin)

            ' Index 8 supplies the user list's custom commands, appended after the five account
            ' actions.
            If (modMain.objFrmMain.mnuCCommands.MenuItems.Count > 8) Then
                If (modMain.objFrmMain.mnuCCommands.MenuItems(8).MenuItems.Count > 0) Then
                    mnuUsers.MenuItems.Add(New MenuItem("-"))
                    For Each cc As MenuItem In modMain.objFrmMain.mnuCCommands.MenuItems(8).MenuItems
                        mnuUsers.MenuItems.Add(cc.CloneMenu())
                    Next
                    mnuUsers.MenuItems.Add(New MenuItem("-"))
                End If
            End If

            lstUsers.ContextMenu = mnuUsers

            '' Service collection menu
            mnuServices = New System.Windows.Forms.ContextMenu
            ' Images(5) needs at least six images in imgListMenu; with fewer, it throws, and the
            ' Catch skips every menu after this point.
            Dim b As New Bitmap(imgListMenu.Images(5))
            ' GetHicon allocates an unmanaged icon handle that Icon.FromHandle wraps without
            ' owning. The handle is therefore released explicitly with DestroyIcon, and the bitmap
            ' is disposed right after.
            Dim serv As Icon = Icon.FromHandle(b.GetHicon)
            LibWrap.DestroyIcon(serv.Handle)
            b.Dispose()
            Dim service_submenu_resend As MenuItem = New MenuItem("Resend Services", AddressOf modCommands.sendCommand)
            mnuServices.MenuItems.Add(service_submenu_resend)
            ' Adding the string "-" through the text overload of Add creates a separator item with
            ' no handler.
            mnuServices.MenuItems.Add("-")

            Dim service_submenu_stop As MenuItem = New MenuItem("Stop Service", AddressOf modCommands.sendCommand)
            mnuServices.MenuItems.Add(service_submenu_stop)

            Dim service_submenu_start As MenuItem = New MenuItem("Start Service", AddressOf modCommands.sendCommand)
            mnuServices.MenuItems.Add(service_submenu_start)

            Dim service_submenu_restart As MenuItem = New MenuItem("Restart Service", AddressOf modCommands.sendCommand)
            mnuServices.MenuItems.Add(service_submenu_restart)

            mnuServices.MenuItems.Add("-")
            Dim service_submenu_disable As MenuItem = New MenuItem("Disable Service", AddressOf modCommands.sendCommand)
            mnuServices.MenuItems.Add(service_submenu_disable)
            Dim service_submenu_starttype_auto As MenuItem = New MenuItem("AutoStart Service", AddressOf modCommands.sendCommand)
            mnuServices.MenuItems.Add(service_submenu_starttype_auto)
            Dim service_submenu_starttype_manual As MenuItem = New MenuItem("Manual Service", AddressOf modCommands.sendCommand)
            mnuServices.MenuItems.Add(service_submenu_starttype_manual)

            mnuServices.MenuItems.Add("-")

            Dim service_submenu As MenuItem = New MenuItem("Create Service Monitor", AddressOf modCommands.sendCommand)
            mnuServices.MenuItems.Add(service_submenu)

            Dim service_submenu_bl As MenuItem = New MenuItem("Blacklist Service", AddressOf modCommands.sendCommand)
            mnuServices.MenuItems.Add(service_submenu_bl)
            Dim service_submenu_blr As MenuItem = New MenuItem("Remove Blacklisted Service", AddressOf modCommands.sendCommand)
            mnuServices.MenuItems.Add(service_submenu_blr)

            mnuServices.MenuItems.Add("-")

            ' The menu is attached before the custom commands are appended. That works because the
            ' control holds this same ContextMenu object, so items added afterwards still show.
            lstServices.ContextMenu = mnuServices

            ' Index 5 feeds the services menu; its copies come after the separator already added
            ' at the end of the fixed items.
            If (modMain.objFrmMain.mnuCCommands.MenuItems.Count > 5) Then
                If (modMain.objFrmMain.mnuCCommands.MenuItems(5).MenuItems.Count > 0) Then
                    mnuServices.MenuItems.Add(New MenuItem("-"))
                    For Each cc As MenuItem In modMain.objFrmMain.mnuCCommands.MenuItems(5).MenuItems
                        mnuServices.MenuItems.Add(cc.CloneMenu())
                    Next
                    mnuServices.MenuItems.Add(New MenuItem("-"))
                End If
            End If

            '' Process collection menu
            mnuProcess = New System.Windows.Forms.ContextMenu
            ' The first three process items differ only in how widely the end command applies, but
            ' all use the same handler.
            Dim process_submenu As MenuItem = New MenuItem("End Process", AddressOf modCommands.sendCommand)
            mnuProcess.MenuItems.Add(process_submenu)
            Dim process_submenu2 As MenuItem = New MenuItem("End Process by Name", AddressOf modCommands.sendCommand)
            mnuProcess.MenuItems.Add(process_submenu2)
            Dim process_submenu3 As MenuItem = New MenuItem("End Process on All Agents", AddressOf modCommands.sendCommand)
            mnuProcess.MenuItems.Add(process_submenu3)
            mnuProcess.MenuItems.Add("-")
            Dim process_submenu_LockDownOn As MenuItem = New MenuItem("LockDown", AddressOf modCommands.sendCommand)
            mnuProcess.MenuItems.Add(process_submenu_LockDownOn)
            Dim process_submenu_LockDownOff As MenuItem = New MenuItem("Disable LockDown", AddressOf modCommands.sendCommand)
            mnuProcess.MenuItems.Add(process_submenu_LockDownOff)
            '' Process collection menu
            mnuProcess.MenuItems.Add("-")
            ' The classify parent has no handler of its own; it only opens its submenu. Its
            ' children are added through the Add(text, handler) overload, which builds each
            ' MenuItem inline.
            Dim process_submenu_classify As New MenuItem("Classify Process")
            process_submenu_classify.MenuItems.Add("Virus or Spyware", AddressOf modCommands.sendCommand)
            process_submenu_classify.MenuItems.Add("Good Program", AddressOf modCommands.sendCommand)
            process_submenu_classify.MenuItems.Add("Grayware", AddressOf modCommands.sendCommand)
            process_submenu_classify.MenuItems.Add("-")
            process_submenu_classify.MenuItems.Add("Update Description", AddressOf modCommands.sendCommand)
            mnuProcess.MenuItems.Add(process_submenu_classify)
            Dim process_submenu_resend As MenuItem = New MenuItem("Resend List", AddressOf modCommands.sendCommand)
            mnuProcess.MenuItems.Add(process_submenu_resend)
            Dim process_submenu_toggleall As MenuItem = New MenuItem("Toggle All", AddressOf modCommands.sendCommand)
            mnuProcess.MenuItems.Add(process_submenu_toggleall)
            mnuProcess.MenuItems.Add("-")

            Dim process_submenu_monitor As MenuItem = New MenuItem("Create Process Monitor", AddressOf modCommands.sendCommand)
            mnuProcess.MenuItems.Add(process_submenu_monitor)

            ' Index 3 supplies the process list's custom commands, added after Create Process
            ' Monitor.
            If (modMain.objFrmMain.mnuCCommands.MenuItems.Count > 3) Then
                If (modMain.objFrmMain.mnuCCommands.MenuItems(3).MenuItems.Count > 0) Then
                    mnuProcess.MenuItems.Add(New MenuItem("-"))
                    For Each cc As MenuItem In modMain.objFrmMain.mnuCCommands.MenuItems(3).MenuItems
                        mnuProcess.MenuItems.Add(cc.CloneMenu())
                    Next
                    mnuProcess.MenuItems.Add(New MenuItem("-"))
                End If
            End If

            lstProcesses.ContextMenu = mnuProcess

            mnuScreenshot = New System.Windows.Forms.ContextMenu
            Dim screenshot_submenu_request As MenuItem = New MenuItem("Request Screenshot", AddressOf modCommands.sendCommand)
            mnuScreenshot.MenuItems.Add(screenshot_submenu_request)
            ' Refresh and Save call this form's RefreshSS and saveScreenShot directly. Request and
            ' Clear go through sendCommand.
            Dim screenshot_submenu_refresh As MenuItem = New MenuItem("Refresh Screenshot", AddressOf RefreshSS)
            mnuScreenshot.MenuItems.Add(screenshot_submenu_refresh)
            Dim screenshot_submenu_save As MenuItem = New MenuItem("Save Screenshot", AddressOf saveScreenShot)
            mnuScreenshot.MenuItems.Add(screenshot_submenu_save)
            Dim screenshot_submenu_clearall As MenuItem = New MenuItem("Clear All Screenshots", AddressOf modCommands.sendCommand)
            mnuScreenshot.MenuItems.Add(screenshot_submenu_clearall)
            ' A blank MenuItem whose Text is set to "-" becomes a separator, the same as the
            ' string overload used elsewhere.
            Dim screenshot_submenu_sep As MenuItem = New MenuItem
            screenshot_submenu_sep.Text = "-"
            mnuScreenshot.MenuItems.Add(screenshot_submenu_sep)
            ' The screenshot menu takes no custom commands, so its items are fixed.
            pbxScreenShot.ContextMenu = mnuScreenshot

            '' Printer menu
            mnuPrinters = New System.Windows.Forms.ContextMenu
            Dim printer_submenu_resync As MenuItem = New MenuItem("Resend Printers", AddressOf modCommands.sendCommand)
            mnuPrinters.MenuItems.Add(printer_submenu_resync)
            Dim printer_submenu_cancel As MenuItem = New MenuItem("Cancel All Jobs", AddressOf modCommands.sendCommand)
            mnuPrinters.MenuItems.Add(printer_submenu_cancel)
            Dim printer_submenu_resume As MenuItem = New MenuItem("Resume", AddressOf modCommands.sendCommand)
            mnuPrinters.MenuItems.Add(printer_submenu_resume)
            Dim printer_submenu_default As MenuItem = New MenuItem("Set as Default", AddressOf modCommands.sendCommand)
            mnuPrinters.MenuItems.Add(printer_submenu_default)
            Dim printer_submenu_print_test_page As MenuItem = New MenuItem("Print Test Page", AddressOf modCommands.sendCommand)
            mnuPrinters.MenuItems.Add(printer_submenu_print_test_page)

            ' Index 2 feeds the printer menu; its copied items appear after Print Test Page.
            If (modMain.objFrmMain.mnuCCommands.MenuItems.Count > 2) Then
                If (modMain.objFrmMain.mnuCCommands.MenuItems(2).MenuItems.Count > 0) Then
                    mnuPrinters.MenuItems.Add(New MenuItem("-"))
                    For Each cc As MenuItem In modMain.objFrmMain.mnuCCommands.MenuItems(2).MenuItems
                        mnuPrinters.MenuItems.Add(cc.CloneMenu())
                    Next
                    mnuPrinters.MenuItems.Add(New MenuItem("-"))
                End If
            End If

            lstPrinters.ContextMenu = mnuPrinters

            '' DriveInfo menu
            mnuDrives = New System.Windows.Forms.ContextMenu
            ' The drive menu has ten fixed items in pairs of set and unset actions. The optional
            ' backup item and the custom commands follow them.
            Dim drive_submenu_refresh As MenuItem = New MenuItem("Resend Disk Info", AddressOf modCommands.sendCommand)
            mnuDrives.MenuItems.Add(drive_submenu_refresh)
            Dim drive_submenu_scan As MenuItem = New MenuItem("Scan Disk", AddressOf modCommands.sendCommand)
            mnuDrives.MenuItems.Add(drive_submenu_scan)
            Dim drive_submenu_defrag As MenuItem = New MenuItem("Defrag", AddressOf modCommands.sendCommand)
            mnuDrives.MenuItems.Add(drive_submenu_defrag)
            Dim drive_submenu_eject As MenuItem = New MenuItem("Eject CD", AddressOf modCommands.sendCommand)
            mnuDrives.MenuItems.Add(drive_submenu_eject)
            Dim drive_submenu_delete As MenuItem = New MenuItem("Delete", AddressOf modCommands.sendCommand)
            mnuDrives.MenuItems.Add(drive_submenu_delete)
            Dim drive_submenu_unmap As MenuItem = New MenuItem("UnMap", AddressOf modCommands.sendCommand)
            mnuDrives.MenuItems.Add(drive_submenu_unmap)
            Dim drive_submenu_setssd As MenuItem = New MenuItem("Set SSD Drive", AddressOf modCommands.sendCommand)
            mnuDrives.MenuItems.Add(drive_submenu_setssd)
            Dim drive_submenu_unssd As MenuItem = New MenuItem("Unset SSD Drive", AddressOf modCommands.sendCommand)
            mnuDrives.MenuItems.Add(drive_submenu_unssd)
            Dim drive_submenu_setinternaldrive As MenuItem = New MenuItem("Set Internal Drive", AddressOf modCommands.sendCommand)
            mnuDrives.MenuItems.Add(drive_submenu_setinternaldrive)
            Dim drive_submenu_unsetinternaldrive As MenuItem = New MenuItem("Unset Internal Drive", AddressOf modCommands.sendCommand)
            mnuDrives.MenuItems.Add(drive_submenu_unsetinternaldrive)

            ' Only bit &H100 is tested. For example, flags 261 (&H105) And &H100 gives &H100, so
            ' the item is added, while 255 (&HFF) gives 0. A value CInt cannot convert throws, and
            ' the Catch then skips all later menus.
            If (CInt(computersHash("flags")) And &H100) = &H100 Then ' IsLTShadowRunning
                ' This item goes to the form's own NewShadowProtect handler rather than the shared
                ' command handler.
                Dim mnuShadowProtect As New MenuItem("LTBackup Drive", AddressOf NewShadowProtect)
                mnuDrives.MenuItems.Add(mnuShadowProtect)
            End If

            ' Index 0 is the first main menu entry, so the Count > 0 guard only rules out an empty
            ' custom command menu.
            If (modMain.objFrmMain.mnuCCommands.MenuItems.Count > 0) Then
                If (modMain.objFrmMain.mnuCCommands.MenuItems(0).MenuItems.Count > 0) Then
                    mnuDrives.MenuItems.Add(New MenuItem("-"))
                    For Each cc As MenuItem In modMain.objFrmMain.mnuCCommands.MenuItems(0).MenuItems
                        mnuDrives.MenuItems.Add(cc.CloneMenu())
                    Next
                    mnuDrives.MenuItems.Add(New MenuItem("-"))
                End If
            End If

            lstDrives.ContextMenu = mnuDrives

            ' The startup menu builds each item with the parameterless constructor and wires Click
            ' through AddHandler. This gives the same result as passing the handler to the
            ' constructor.
            Dim startup_contextmenu As New System.Windows.Forms.ContextMenu
            Dim startup_copy_details As New MenuItem
            Dim startup_resend_startup As New MenuItem
            Dim startup_delete_value As New MenuItem
            Dim startup_delete_value_and_file As New MenuItem
            Dim startup_kill_and_delete As New MenuItem
            Dim startup_kill_and_delete_parent As New MenuItem
            Dim startup_delete_on_boot As New MenuItem
            Dim startup_submenu_edit_value As New MenuItem

            startup_copy_details.Text = "Copy Details"
            ' Copy Details goes to the form's Copy2Clip; every other startup action uses
            ' sendCommand.
            AddHandler startup_copy_details.Click, AddressOf Copy2Clip
            startup_contextmenu.MenuItems.Add(startup_copy_details)

            startup_resend_startup.Text = "Resend Startup List"
            AddHandler startup_resend_startup.Click, AddressOf modCommands.sendCommand
            startup_contextmenu.MenuItems.Add(startup_resend_startup)

            startup_contextmenu.MenuItems.Add("-")

            startup_submenu_edit_value.Text = "Edit Value"
            AddHandler startup_submenu_edit_value.Click, AddressOf modCommands.sendCommand
            startup_contextmenu.MenuItems.Add(startup_submenu_edit_value)

            startup_delete_value.Text = "Delete Value"
            AddHandler startup_delete_value.Click, AddressOf modCommands.sendCommand
            startup_contextmenu.MenuItems.Add(startup_delete_value)

            startup_delete_value_and_file.Text = "Delete File and Value"
            AddHandler startup_delete_value_and_file.Click, AddressOf modCommands.sendCommand
            startup_contextmenu.MenuItems.Add(startup_delete_value_and_file)

            startup_kill_and_delete.Text = "Kill and Delete"
            AddHandler startup_kill_and_delete.Click, AddressOf modCommands.sendCommand
            startup_contextmenu.MenuItems.Add(startup_kill_and_delete)

            startup_kill_and_delete_parent.Text = "Kill and Delete Parent"
            AddHandler startup_kill_and_delete_parent.Click, AddressOf modCommands.sendCommand
            startup_contextmenu.MenuItems.Add(startup_kill_and_delete_parent)


            startup_delete_on_boot.Text = "Delete on Boot"
            AddHandler startup_delete_on_boot.Click, AddressOf modCommands.sendCommand
            startup_contextmenu.MenuItems.Add(startup_delete_on_boot)
            startup_contextmenu.MenuItems.Add("-")
            ' The mnuCrossRef field itself is added, not a clone, so this menu becomes its parent.
            ' Adding that same instance to another menu later would move it out of the startup
            ' menu.
            startup_contextmenu.MenuItems.Add(mnuCrossRef)

            ' Index 17 gives the startup list's custom commands, placed after the cross reference
            ' submenu.
            If (modMain.objFrmMain.mnuCCommands.MenuItems.Count > 17) Then
                If (modMain.objFrmMain.mnuCCommands.MenuItems(17).MenuItems.Count > 0) Then
                    startup_contextmenu.MenuItems.Add(New MenuItem("-"))
                    For Each cc As MenuItem In modMain.objFrmMain.mnuCCommands.MenuItems(17).MenuItems
                        startup_contextmenu.MenuItems.Add(cc.CloneMenu())
                    Next
                    startup_contextmenu.MenuItems.Add(New MenuItem("-"))
                End If
            End If


            lstStartup.ContextMenu = startup_contextmenu

            '' Share collection menu
            mnuSharing = New System.Windows.Forms.ContextMenu
            Dim share_submenu_add As MenuItem = New MenuItem("New Share Folder", AddressOf modCommands.sendCommand)
            mnuSharing.MenuItems.Add(share_submenu_add)
            Dim share_submenu_remove As MenuItem = New MenuItem("UnShare Folder", AddressOf modCommands.sendCommand)
            mnuSharing.MenuItems.Add(share_submenu_remove)

            'adding custom commands to mnuSharing
            If (modMain.objFrmMain.mnuCCommands.MenuItems.Count > 10) Then
                If (modMain.objFrmMain.mnuCCommands.MenuItems(10).MenuItems.Count > 0) Then
                    mnuSharing.MenuItems.Add(New MenuItem("-"))
                    For Each cc As MenuItem In modMain.objFrmMain.mnuCCommands.MenuItems(10).MenuItems
                        mnuSharing.MenuItems.Add(cc.CloneMenu())
                    Next
                    mnuSharing.MenuItems.Add(New MenuItem("-"))
                End If
            End If

            lstShares.ContextMenu = mnuSharing

            ' With Nothing as the handler, clicking this item raises no action; it is stored in a
            ' field and not attached to a control here.
            mnuReDirectors = New MenuItem("Redirectors", Nothing, Shortcut.None)

            ' Run... calls the form's runCommand and is also kept in a field rather than attached
            ' in this method.
            mnuRunCMD = New MenuItem("Run...", AddressOf runCommand, Shortcut.None)

            '' MapNetworkDirve collection menu
            mnuMapDrive = New System.Windows.Forms.ContextMenu

            Dim map_network_drive As MenuItem = New MenuItem("Map Network Drive", AddressOf modCommands.sendCommand)
            mnuMapDrive.MenuItems.Add(map_network_drive)

            ' Unlike the other groups, this block adds only a leading separator before the copies
            ' from index 9, with none after them.
            If (modMain.objFrmMain.mnuCCommands.MenuItems.Count > 9) Then
                If (modMain.objFrmMain.mnuCCommands.MenuItems(9).MenuItems.Count > 0) Then
                    mnuMapDrive.MenuItems.Add(New MenuItem("-"))
                    For Each cc As MenuItem In modMain.objFrmMain.mnuCCommands.MenuItems(9).MenuItems
                        mnuMapDrive.MenuItems.Add(cc.CloneMenu())
                    Next
                End If
            End If

            '' PendingCommands menu
            mnuPendingCommands = New System.Windows.Forms.ContextMenu
            Dim mnuRemoveCommand As MenuItem = New MenuItem("Remove Command", AddressOf modCommands.sendCommand)
            mnuPendingCommands.MenuItems.Add(mnuRemoveCommand)
            Dim mnuCreateScript As MenuItem = New MenuItem("Create Script", AddressOf modCommands.sendCommand)
            mnuPendingCommands.MenuItems.Add(mnuCreateScript)

            ' Index 12 supplies the pending command list's custom commands.
            If (modMain.objFrmMain.mnuCCommands.MenuItems.Count > 12) Then
                If (modMain.objFrmMain.mnuCCommands.MenuItems(12).MenuItems.Count > 0) Then
                    mnuPendingCommands.MenuItems.Add(New MenuItem("-"))
                    For Each cc As MenuItem In modMain.objFrmMain.mnuCCommands.MenuItems(12).MenuItems
                        mnuPendingCommands.MenuItems.Add(cc.CloneMenu())
                    Next
                    mnuPendingCommands.MenuItems.Add(New MenuItem("-"))
                End If
            End If

            lstCommands.ContextMenu = mnuPendingCommands

            ' The memory list gets a ContextMenu only when index 6 has children. Otherwise this
            ' method leaves whatever menu the control already had. The processor, network card,
            ' upload folder and address blocks below work the same way.
            If (modMain.objFrmMain.mnuCCommands.MenuItems.Count > 6) Then
                If (modMain.objFrmMain.mnuCCommands.MenuItems(6).MenuItems.Count > 0) Then
                    lstMemory.ContextMenu = New System.Windows.Forms.ContextMenu
                    For Each cc As MenuItem In modMain.objFrmMain.mnuCCommands.MenuItems(6).MenuItems
                        lstMemory.ContextMenu.MenuItems.Add(cc.CloneMenu())
                    Next
                End If
            End If

            If (modMain.objFrmMain.mnuCCommands.MenuItems.Count > 7) Then
                If (modMain.objFrmMain.mnuCCommands.MenuItems(7).MenuItems.Count > 0) Then
                    lstProcessors.ContextMenu = New System.Windows.Forms.ContextMenu
                    For Each cc As MenuItem In modMain.objFrmMain.mnuCCommands.MenuItems(7).MenuItems
                        lstProcessors.ContextMenu.MenuItems.Add(cc.CloneMenu())
                    Next
                End If
            End If

            If (modMain.objFrmMain.mnuCCommands.MenuItems.Count > 11) Then
                If (modMain.objFrmMain.mnuCCommands.MenuItems(11).MenuItems.Count > 0) Then
                    lstNic.ContextMenu = New System.Windows.Forms.ContextMenu
                    For Each cc As MenuItem In modMain.objFrmMain.mnuCCommands.MenuItems(11).MenuItems
                        lstNic.ContextMenu.MenuItems.Add(cc.CloneMenu())
                    Next
                End If
            End If

            ' Index 14 feeds the upload folder list.
            If (modMain.objFrmMain.mnuCCommands.MenuItems.Count > 14) Then
                If (modMain.objFrmMain.mnuCCommands.MenuItems(14).MenuItems.Count > 0) Then
                    lstUploadDir.ContextMenu = New System.Windows.Forms.ContextMenu
                    For Each cc As MenuItem In modMain.objFrmMain.mnuCCommands.MenuItems(14).MenuItems
                        lstUploadDir.ContextMenu.MenuItems.Add(cc.CloneMenu())
                    Next
                End If
            End If

            ' The text boxes need index 19 or 20 to exist, which means 20 or 21 entries in the
            ' main custom command menu.
            If (modMain.objFrmMain.mnuCCommands.MenuItems.Count > 19) Then
                If (modMain.objFrmMain.mnuCCommands.MenuItems(19).MenuItems.Count > 0) Then
                    txtLocalAddress.ContextMenu = New System.Windows.Forms.ContextMenu
                    For Each cc As MenuItem In modMain.objFrmMain.mnuCCommands.MenuItems(19).MenuItems
                        txtLocalAddress.ContextMenu.MenuItems.Add(cc.CloneMenu())
                    Next
                End If
            End If

            If (modMain.objFrmMain.mnuCCommands.MenuItems.Count > 20) Then
                If (modMain.objFrmMain.mnuCCommands.MenuItems(20).MenuItems.Count > 0) Then
                    txtRouterAddress.ContextMenu = New System.Windows.Forms.ContextMenu
                    For Each cc As MenuItem In modMain.objFrmMain.mnuCCommands.MenuItems(20).MenuItems
                        txtRouterAddress.ContextMenu.MenuItems.Add(cc.CloneMenu())
                    Next
                End If
            End If

            ' All quick link items share MenuHandler and start checked. The handler gets the
            ' clicked item as sender, so it can read that item's Text and Checked state.
            mnuQuickLinks = New System.Windows.Forms.ContextMenu

            ' The local name Refresh hides the form's Refresh method for the rest of this method.
            ' It only ever holds the menu item.
            Dim Refresh As New MenuItem("Refresh", AddressOf MenuHandler)
            Refresh.Checked = True
            mnuQuickLinks.MenuItems.Add(Refresh)
            Dim FasTalk As New MenuItem("FasTalk", AddressOf MenuHandler)
            mnuQuickLinks.MenuItems.Add(FasTalk)
            FasTalk.Checked = True
            Dim History As New MenuItem("History", AddressOf MenuHandler)
            mnuQuickLinks.MenuItems.Add(History)
            History.Checked = True
            Dim Inventory As New MenuItem("Inventory", AddressOf MenuHandler)
            mnuQuickLinks.MenuItems.Add(Inventory)
            Inventory.Checked = True
            Dim Network As New MenuItem("Network", AddressOf MenuHandler)
            mnuQuickLinks.MenuItems.Add(Network)
            Network.Checked = True
            Dim Browsers As New MenuItem("Browsers", AddressOf MenuHandler)
            mnuQuickLinks.MenuItems.Add(Browsers)
            Browsers.Checked = True
            Dim ReDirectors As New MenuItem("ReDirectors", AddressOf MenuHandler)
            mnuQuickLinks.MenuItems.Add(ReDirectors)
            ReDirectors.Checked = True
            Dim EvvaLin As New MenuItem("EvvaLin", AddressOf MenuHandler)
            mnuQuickLinks.MenuItems.Add(EvvaLin)
            EvvaLin.Checked = True

            ' The quick links menu opens from a right-click on btnBegin.
            btnBegin.ContextMenu = mnuQuickLinks


            Dim script_status_contextmenu As New System.Windows.Forms.ContextMenu
            Dim script_pending_contextmenu As New System.Windows.Forms.ContextMenu
            ' The queued script list gets a single delete item.
            Dim confirm_delete_script As New MenuItem("Delete Queued Script", AddressOf modCommands.sendCommand)
            script_pending_contextmenu.MenuItems.Add(confirm_delete_script)

            lstScripts.ContextMenu = script_pending_contextmenu

            mnuPendingProbeCommands = New System.Windows.Forms.ContextMenu
            ' pc_submenu_refresh is reused for four items. Each Add has already stored the
            ' previous item, so reassigning the variable only changes the local reference.
            Dim pc_submenu_refresh As MenuItem = New MenuItem("Refresh List", AddressOf mnuPendingProbeCommands_Click)
            mnuPendingProbeCommands.MenuItems.Add(pc_submenu_refresh)
            ' Remove Command on the probe list calls the form's own mnuProbeTempCMD_Click, not
            ' sendCommand.
            pc_submenu_refresh = New MenuItem("Remove Command", AddressOf mnuProbeTempCMD_Click)
            mnuPendingProbeCommands.MenuItems.Add(pc_submenu_refresh)

            lstProbeCommands.ContextMenu = mnuPendingProbeCommands


            mnuProbeSNMPTrapsReceived = New System.Windows.Forms.ContextMenu
            ' The trap list has the same Refresh and Remove layout, with the form's own SNMP trap
            ' handlers.
            pc_submenu_refresh = New MenuItem("Refresh List", AddressOf mnuProbeSNMPTrapsReceived_Click)
            mnuProbeSNMPTrapsReceived.MenuItems.Add(pc_submenu_refresh)
            pc_submenu_refresh = New MenuItem("Remove Trap Entry", AddressOf mnuProbeTempSNMPTrapsReceived_Click)
            mnuProbeSNMPTrapsReceived.MenuItems.Add(pc_submenu_refresh)


            lstSNMPTrapsReceived.ContextMenu = mnuProbeSNMPTrapsReceived

        Catch ex As Exception
            ' Only the message is logged and the exception is not rethrown. The form keeps running
            ' with the menus that were finished before the failure, and later controls keep their
            ' earlier menus.
            LogEvent("Error at 'frmOutput.vb -> buildMenus'.  Message: " & ex.Message)
        End Try
    End Sub


End Class
