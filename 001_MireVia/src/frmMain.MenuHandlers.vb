' Handles clicks from the main form's menus and context menus. A shared dispatcher works out a
' routing caption from the clicked item's parent menu and then chooses an action by that caption
' and by the item's position in its menu. Separate handlers cover importing, help, user status,
' the update check and opening single windows. The status handlers write the user's row in
' users_extend and then ask any open Alerts window to reload its technician list. Most handlers
' swallow exceptions; the dispatcher logs them, and the import and update handlers show them to
' the user.
#Region "Imports"

Imports EvvaLin.Core
Imports EvvaLin.Velriren.Psa.Managers
Imports EvvaLin.Controls
Imports EvvaLin.Data
Imports System.ComponentModel
Imports System.Data.Odbc
Imports System.Drawing.Printing.PrinterSettings
Imports System.IO
Imports System.IO.Ports
Imports System.Net
Imports System.Net.Mail
Imports System.Net.Sockets
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Web.HttpUtility
Imports System.Windows.Forms.Control
Imports MireVia.modCommands
Imports MireVia.modConstant
Imports MireVia.modDeclares
Imports MireVia.modUtil
Imports AxVISIOVIEWERLib
Imports EvvaLin.Data.Queries

#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Routines"

#Region "Menu"

    ''' <summary>
    ''' Dispatcher for tree and context-menu items. It has no Handles clause, so it runs only for
    ''' items attached to it at runtime. It resolves a routing caption first, then switches on that
    ''' caption and, inside most cases, on the item's Index. Captions that match no case fall
    ''' through to a second switch on the item's own text, and that switch ends in sendCommand.
    ''' </summary>
    Friend Sub MenuHandler(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim selectedMenuItem As MenuItem = CType(sender, MenuItem)
            Dim selectedMenuItemParent As String = selectedMenuItem.Parent.ToString()
            ' MenuItem.ToString ends with ", Text: " followed by the caption, so the substring
            ' starts six characters after "Text: ". A parent captioned Monitors yields "Monitors".
            Dim selectedMenuItemParentName As String =
                    selectedMenuItemParent.Substring(selectedMenuItemParent.IndexOf("Text: ") + 6)

            If TypeOf selectedMenuItem.Parent Is ContextMenu Then
                'ContextMenu's don't track back to their menuitems like menuitems track back to their parents.
                selectedMenuItemParentName = selectedMenuItem.Text
            ElseIf TypeOf selectedMenuItem.Parent Is MenuItem AndAlso
               TypeOf (CType(selectedMenuItem.Parent, MenuItem)).Parent Is MenuItem AndAlso
               (CType(selectedMenuItem.Parent, MenuItem)).Parent.ToString().EndsWith("View Report") Then
                'If menuitem's parent's parent is View Report, then need to get the report name from the parent (submenuitem "Report Name)")'s parent.
                'This is to avoid report names with "|" characters to break the parents[0].text split in ctxMenuReport_MenuHandler().
                selectedMenuItemParent = CType(selectedMenuItem.Parent, MenuItem).Parent.ToString()
                ' For a report item, the grandparent's caption ("View Report") becomes the key, so
                ' the View Report case runs ReportGen whatever the report's own name is.
                selectedMenuItemParentName =
                selectedMenuItemParent.Substring(selectedMenuItemParent.IndexOf("Text: ") + 6)
            ElseIf TypeOf selectedMenuItem.Parent Is MenuItem AndAlso
               TypeOf (CType(selectedMenuItem.Parent, MenuItem)).Parent Is MenuItem AndAlso
               (CType(selectedMenuItem.Parent, MenuItem)).Parent.ToString().EndsWith("Dataviews") Then
                'EvvaLin dataview names can contain asterisks, so routines such as OpenWindow_DataView() start breaking.
                selectedMenuItemParent = CType(selectedMenuItem.Parent, MenuItem).Parent.ToString()
                ' The grandparent caption here is "Dataviews", which matches the Data Views case
                ' below.
                selectedMenuItemParentName =
                selectedMenuItemParent.Substring(selectedMenuItemParent.IndexOf("Text: ") + 6)
            Else
                'Always use this code for menuitems
                selectedMenuItemParent = selectedMenuItem.Parent.ToString()
                selectedMenuItemParentName =
                    selectedMenuItemParent.Substring(selectedMenuItemParent.IndexOf("Text: ") + 6)
            End If

            ' Except for the clients case, keys are compared with fixed English captions. Renaming
            ' a parent menu or reordering its children therefore changes which branch and Index
            ' case runs.
            Select Case selectedMenuItemParentName
                Case "Data Views", "Dataviews"
                    OpenWindow_DataView(sender, e)
                Case "Monitors"
                    ' Index is the item's position in its parent menu. Under Monitors, item 0
                    ' lists agents, items 1 and 2 open one agent, and item 3 deletes the monitor
                    ' whose ID is the selected node's Tag.
                    Select Case selectedMenuItem.Index
                        Case 0
                            OpenWindow_ViewAgents(sender, e)
                        Case 1, 2
                            OpenWindow_Agent(sender, e)
                        Case 3
                            ' CInt throws when the Tag is not numeric, and the error reaches the
                            ' logger at the end of this method.
                            DeleteMonitor(CInt(getSelectedNode(sender, e).Tag))

                        Case Else

                    End Select
                Case "Tools"
                    Select Case selectedMenuItem.Index
                        Case 0, 1
                            OpenWindow_DistributedApps(sender, e)
                        Case 2
                            DeleteTool(getSelectedNode(sender, e))

                        Case Else
                    End Select
                Case "Commands"
                    Select Case selectedMenuItem.Index
                        Case 0, 1
                            OpenWindow_CustomCommands(sender, e)
                        Case 2
                            DeleteCommand(getSelectedNode(sender, e))

                        Case Else
                    End Select
                Case "Templates"
                    Select Case selectedMenuItem.Index
                        Case 0, 1
                            OpenWindow_Templates(sender, e)
                        Case 2
                            DeleteTemplate(getSelectedNode(sender, e))

                        Case Else
                    End Select
                Case "Scripts"
                    Select Case selectedMenuItem.Index
                        Case 0, 1
                            OpenWindow_Script(sender, e)
                        Case 2
                            ' Only the Scripts case removes the tree node itself, and only when
                            ' DeleteScript returns True. getSelectedNode is called a second time
                            ' to find the node.
                            If DeleteScript(getSelectedNode(sender, e)) Then getSelectedNode(sender, e).Remove()

                        Case Else
                    End Select
                Case "Contacts"
                    Select Case selectedMenuItem.Index
                        Case 0, 1
                            OpenWindow_Contacts(sender, e)
                        Case 2
                            DeleteContact(getSelectedNode(sender, e))
                        Case 3
                            ' Only the first located command argument is used. The contact's ID
                            ' goes in the second argument, with the other two IDs set to zero.
                            Dim commandargs As EvvaLinCommandArgs() = GetCommandLocation(sender, e)
                            If commandargs.Length > 0 Then
                                Dim objTable As EvvaLinCommandArgs = commandargs(0)
                                If IsNumeric(objTable.Node.Tag) Then
                                    SetWebPasswords(objDB, CInt(objTable.Node.Tag), 0, 0)
                                End If
                            End If

                        Case Else
                    End Select
                Case "Users"
                    Select Case selectedMenuItem.Index
                        Case 0, 1
                            OpenWindow_Users(sender, e)
                        Case 2
                            ' Items 2 and 5 both call sendCommand. It receives the sender, so it
                            ' can tell the two items apart.
                            sendCommand(sender, e)
                        Case 3
                            OpenWindow_TimeSheet(sender, e)
                        Case 4
                            OpenWindow_Tickets(sender, e)
                        Case 5
                            sendCommand(sender, e)
                        Case 6
                            OpenWindow_UserPerm(sender, e)
                        Case 7
                            OpenWindow_CopyUser(sender, e)
                        Case Else
                    End Select
                Case "Schedules"
                    Select Case selectedMenuItem.Index
                        Case 0, 1
                            OpenWindow_Schedule(sender, e, 0)
                        Case 2
                            DeleteSchedule(getSelectedNode(sender, e))

                        Case Else
                    End Select
                Case "Reports"
                    Select Case selectedMenuItem.Index
                        Case 0
                            OpenWindow_Reports(sender, e)
                        Case 1
                            OpenWindow_ReportManager(sender, e)
                        Case 2
                            sendCommand(sender, e)

                        Case Else
                    End Select

                Case "View Report"
                    ReportGen(sender, e)
                Case "Install Tool"
                    InstallApp(sender, e)
                Case "Network Map"
                    PlotEntireNetwork()
                Case "App Deploy Wizard"
                    OpenWindow_DeployWizard()
                ' This case matches the localized caption, so it follows the current language. The
                ' items inside it are matched by their lower-cased English text rather than by
                ' Index.
                Case FormLocalizer.GetString("Global.Clients")
                    Dim mnuText As String = selectedMenuItem.Text.ToLower()
                    If (mnuText = "add new client") OrElse (mnuText = "modify client") Then
                        OpenWindow_Clients(sender, e)
                    ElseIf mnuText = "delete client" Then
                        DeleteClient(getSelectedNode(sender, e))
                    ElseIf mnuText = "network map" Then
                        PlotEntireNetwork()
                    ElseIf mnuText = "link to groups" Then
                        OpenWindow_GroupPicker(sender, e)
                    ElseIf mnuText = "send web password email" Then
                        Dim commandargs As EvvaLinCommandArgs() = GetCommandLocation(sender, e)
                        If commandargs.Length > 0 Then
                            Dim objTable As EvvaLinCommandArgs = commandargs(0)
                            If IsNumeric(objTable.Node.Tag) Then
                                ' The client's ID goes in the fourth argument here, whereas a
                                ' contact's ID goes in the second.
                                SetWebPasswords(objDB, 0, 0, CInt(objTable.Node.Tag))
                            End If
                        End If
                    End If
                Case "Locations"
                    Select Case selectedMenuItem.Index
                        Case 0, 1
                            OpenWindow_Location(sender, e)
                        Case 2
                            ' The location whose ID is the selected node's Tag is deleted through
                            ' a command object, with Nothing as the constructor's second argument.
                            Call New Commands.Location.LocationDeleteCommand(objDB, Nothing, g_WindowService).Execute(CInt(getSelectedNode(sender, e).Tag))
                    End Select

                    ' This text check runs after the Index switch for every Locations item. An
                    ' item at index 0 to 2 whose text is "link to groups" would therefore trigger
                    ' both actions.
                    Dim mnuText As String = selectedMenuItem.Text.ToLower()
                    If mnuText = "link to groups" Then OpenWindow_GroupPicker(sender, e)
                Case Else
                    Select Case selectedMenuItem.Text 'Case translations never translate back to their english counterparts. Always use codeside names here.
                        Case "Limit to Primary Clients"
                            ' The flag is flipped on each click, and the client tree is then
                            ' refilled through objdbMain.
                            OnlyPrimaryClients = Not OnlyPrimaryClients
                            FillClientNode(objdbMain)
                        Case "Server Pass"
                        Case "Add Remote Monitor"
                            Dim selectedNode As TreeNode = getSelectedNode(sender, e)
                            ' The wizard receives the negated node Tag, so a Tag of 12 arrives as
                            ' -12.
                            OpenWindow_AgentWizard(-CInt(selectedNode.Tag))
                        Case "Refresh"
                            'This menu item is in a selected tree node's context menu. It's meant to refresh selected tree node and sub nodes.
                            'Old code relied on expansion collapsion (not expanded via checking IsExpanded, but failing to implement InstantAdd Event),
                            'instead of more useful expand (IF not expanded), then collapse (but only if originally not expanded).
                            'This code basically forces a refresh regardless of expansion state.
                            Dim n As TreeNode = getSelectedNode(sender,
                                                                Nothing) 'Expansion not required, just get node. Function usually expects nodes to be expanded for their menu actions.
                            ' A path beginning with the localized clients caption means the node
                            ' is in the client tree; any other path is treated as the group tree.
                            If n.FullPath.StartsWith(FormLocalizer.GetString("Global.Clients")) Then
                                'Nodes in client tree need (re)filled according to depth.
                                Select Case NodeDepth(n.FullPath)
                                    ' Depth 3 is a Contacts node, filled from its parent's Tag, or
                                    ' a location filled from its own Tag. Depth 4 is a network,
                                    ' bookmark or retired node. Depth 5 is a monitor node. Any
                                    ' other depth refreshes nothing.
                                    Case 3
                                        If n.FullPath.Contains("Contacts") Then
                                            FillContactsNode(n, CInt(n.Parent.Tag))
                                        Else
                                            FillLocationNode(n, CInt(n.Tag))
                                        End If
                                    Case 4
                                        If n.FullPath.Contains(FormLocalizer.GetString("Global.Network")) Then
                                            FillNetworkDevices(n, CInt(n.Parent.Tag))
                                        ElseIf n.FullPath.Contains("Bookmark") Then
                                            ReloadBookmarksTreeNode(n)
                                        Else
                                            FillRetiredNode(n, CInt(n.Parent.Tag))
                                        End If
                                    Case 5
                                        FillMonitorNode(n, CInt(n.Parent.Tag))
                                End Select
                            Else
                                'Group tree maintenance just needs one refresh routine for all groups.
                                FillGroupNode(n, CInt(n.Tag))
                            End If
                        Case Else
                            sendCommand(sender, e)
                    End Select
            End Select
        Catch ex As Exception
            ' The user sees no message. The failing action is only logged under this handler's
            ' name.
            g_Logger.LogEventHandler("MenuHandler", ex)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves three import items. The item's text selects the INSERT IGNORE prefix, the
    ''' field-order hint and the table name. With MySQL's IGNORE, rows that clash with an existing
    ''' unique key are skipped instead of failing the import. Text that matches no case leaves all
    ''' three strings empty, but the prompt still appears.
    ''' </summary>
    Private Sub menuImport_Contacts_Click(ByVal sender As Object, ByVal e As EventArgs) _
            Handles ImportMenu_Contacts.Click, ImportMenu_Clients.Click, ImportMenu_Links.Click
        Try
            Dim tsmi As MenuItem = CType(sender, MenuItem)
            Dim strSQL As String = ""
            Dim strFieldOrder As String = ""
            Dim strTable As String = ""

            Select Case tsmi.Text
                Case "Contacts"
                    strSQL = _
                        "Insert IGNORE INTO Contacts (Firstname,Lastname,Address1,Address2,City,State,Zip,Phone,Fax,Email) "
                    strFieldOrder =
                        "Field Order is (Firstname,Lastname,Address1,Address2,City,State,Zip,Phone,Fax,Email). "
                    strTable = "Contacts"
                Case FormLocalizer.GetString("Global.Clients")
                    strSQL =
                        "Insert IGNORE INTO Clients (Name,Firstname,Lastname,Company,Address1,Address2,City,State,Zip,Phone,Fax,Comment) "
                    strFieldOrder =
                        "Field Order is (Name,Firstname,Lastname,Company,Address1,Address2,City,State,Zip,Phone,Fax,Comment)"
                    strTable = FormLocalizer.GetString("Global.Clients")
                Case "Links"
                    strSQL = "Insert IGNORE INTO Links (Name,URL,Category) "
                    strFieldOrder = "Field Order is (Name,URL,Category)"
                    strTable = "Links"
            End Select

            ' Cancel leaves before the file picker opens. OK goes on to choose the file.
            If _
                MsgBox(
                    "The Import File is Comma Separated and all fields are enclosed in quotes." & vbCrLf &
                    " All lines are terminated by Carriage-Return+LineFeed and the first list is skipped. " & vbCrLf &
                    strFieldOrder, MsgBoxStyle.OkCancel, "Start Importing to " & strTable) = MsgBoxResult.Cancel Then _
                Exit Sub

            Dim importFile As String = getFile("Comma Separated(*.csv)|*.csv")
            ' A cancelled picker or a path to a missing file makes File.Exists false, so nothing
            ' is imported and the tree is not refreshed.
            If File.Exists(importFile) Then
                ' The import receives the SQL prefix and the file path. The tree nodes are then
                ' refreshed so that new rows appear.
                objDB.Import(strSQL, importFile, "", Nothing)
                refreshNodes(True, False)
            End If
        Catch ex As Exception
            ' Errors from the file picker or the import are shown to the user rather than logged.
            MsgBox("Import could not be completed: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub menuHelp_OnlineManual_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles HelpMenu_OnlineManual.Click

        Try
            ' The manual opens through the form's own link window; any error is ignored.
            objFrmMain.OpenWindow_Link("http://docs.vendor.example/", Nothing, False)
        Catch
        End Try
    End Sub

    Private Sub menuHelp_About_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HelpMenu_About.Click
        Try
            Dim frmAbt As New frmAbout
            With frmAbt
                ' The About box is modal to this form and is disposed once it closes.
                .ShowDialog(Me)
                .Dispose()
            End With
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Index selects the status. Item 0 sets Status=1 (in the office), item 1 sets Status=2 with a
    ''' reason, and item 2 sets Status=3 (out). Each clears ClientID, and the menu caption is
    ''' updated to match.
    ''' </summary>
    Private Sub menuStatus_InTheOffice_Click(ByVal sender As Object, ByVal e As EventArgs) _
            Handles StatusMenu_InTheOffice.Click, StatusMenu_DoNotDisturb.Click, StatusMenu_OutOffice.Click

        Try
            Dim tsmi As MenuItem = CType(sender, MenuItem)

            Select Case tsmi.Index
                Case 0
                    objDB.Execute(
                        "Update users_extend Set Status=1,ClientID=0,StatusMSG='' where UserID=" & g_Permissions.User.UserID)
                    StatusMenu.Text = FormLocalizer.GetString("StatusMenu_IN.Text")
                Case 1
                    ' InputBox returns an empty string on Cancel, so nothing is written and the
                    ' menu caption keeps its old status.
                    Dim value As String = InputBox("Reason?", "Reason for Privacy", "In Meeting", " "c, Nothing)
                    If value <> "" Then
                        ' The next fragment starts directly with UserID, so the text built from
                        ' the reason must end with the " where" keyword passed in.
                        objDB.Execute(
                            "Update users_extend Set Status=2,ClientID=0,StatusMSG=" & CheckString(value, " where", True) &
                            " UserID=" & g_Permissions.User.UserID)
                        StatusMenu.Text = FormLocalizer.GetString("StatusMenu_DND.Text")
                    End If
                Case 2
                    objDB.Execute(
                        "Update users_extend Set Status=3,ClientID=0,StatusMSG='' where UserID=" & g_Permissions.User.UserID)
                    StatusMenu.Text = FormLocalizer.GetString("StatusMenu_Out.Text")
            End Select

            ' An open Alerts window is told to reload its technicians so that it shows the new
            ' status.
            If g_OpenWindows.List.ContainsKey("Alerts") Then
                With CType(g_OpenWindows.List("Alerts"), frmAlerts)
                    .getTechs()
                End With
            End If
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Sets a status for the current user or, when the item's context menu was opened on a
    ''' ListView, for the user in the first selected row's Tag. The Home, Lunch and Break items also
    ''' stop that user's running timers. The Custom and In items change only the status row.
    ''' </summary>
    Public Sub OutOfOfficeClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim tsmi As MenuItem = CType(sender, MenuItem)
            Dim userID As Integer = g_Permissions.User.UserID
            If TypeOf tsmi.GetContextMenu() Is ContextMenu Then
                If TypeOf tsmi.GetContextMenu().SourceControl Is ListView Then
                    userID = CInt(CType(tsmi.GetContextMenu().SourceControl, ListView).SelectedItems(0).Tag)
                End If
            End If
            Dim Info As String
            Select Case tsmi.Text
                Case FormLocalizer.GetString("StatusMenu_OutOffice_Home.Text")
                    objDB.Execute(
                        "Update users_extend Set Status=3,ClientID=0,StatusMSG='Gone Home' where UserID=" & userID)

                    ' Elapsed time since TimerStart is converted from seconds to minutes and added
                    ' before the timer is stopped. A timer started 90 seconds ago adds 1.5 to
                    ' Minutes.
                    objDB.Execute(
                        "Update Timers Set Minutes=Minutes+(TIME_TO_SEC(TIMEDIFF(Now(),TimerStart))/60),Running=0 where Running=1 and UserID=" &
                        userID)
                    ' The local timer display is refreshed only when the changed user is the one
                    ' logged in.
                    If userID = g_Permissions.User.UserID Then RefreshTimers()

                Case FormLocalizer.GetString("StatusMenu_OutOffice_Lunch.Text")
                    objDB.Execute(
                        "Update users_extend Set Status=3,ClientID=0,StatusMSG='Out to Lunch' where UserID=" & userID)

                    objDB.Execute(
                        "Update Timers Set Minutes=Minutes+(TIME_TO_SEC(TIMEDIFF(Now(),TimerStart))/60),Running=0 where Running=1 and UserID=" &
                        userID)
                    If userID = g_Permissions.User.UserID Then RefreshTimers()

                Case FormLocalizer.GetString("StatusMenu_OutOffice_Break.Text")
                    objDB.Execute(
                        "Update users_extend Set Status=3,ClientID=0,StatusMSG='On Break' where UserID=" & userID)

                    objDB.Execute(
                        "Update Timers Set Minutes=Minutes+(TIME_TO_SEC(TIMEDIFF(Now(),TimerStart))/60),Running=0 where Running=1 and UserID=" &
                        userID)
                    If userID = g_Permissions.User.UserID Then RefreshTimers()
                Case FormLocalizer.GetString("StatusMenu_OutOffice_Custom.Text")
                    Info = InputBox("Where?", "Where are you going", "", " "c, Nothing)
                    ' Cancel or an empty answer writes nothing, and the status is left as it was.
                    If Info.Length > 0 Then
                        objDB.Execute(
                            "Update users_extend Set Status=3,ClientID=0,StatusMSG=" & CheckString(Info, " where", True) &
                            " UserID=" & userID)
                    End If
                    Info = Nothing

                Case FormLocalizer.GetString("StatusMenu_OutOffice_IN.Text")
                    objDB.Execute("Update users_extend Set Status=1,ClientID=0,StatusMSG='' where UserID=" & userID)
                ' The client ID is parsed from the text after a null character. For example,
                ' "Site" followed by a null and "42" sets ClientID=42. Text with no null character
                ' is parsed whole, and unless it is numeric, CInt throws and the error is
                ' swallowed.
                Case Else
                    objDB.Execute(
                        "Update users_extend Set Status=3,ClientID=" & CInt(tsmi.Text.Substring(tsmi.Text.IndexOf(ControlChars.NullChar) + 1)) &
                        ",StatusMSG='' where UserID=" & userID)
            End Select

            ' The main form's status display is updated before the open Alerts windows reload.
            UpdateFormMainTechStatus()

            If g_OpenWindows.List.ContainsKey("Alerts") Then
                CType(g_OpenWindows.List("Alerts"), frmAlerts).getTechs()
            End If

            ' This cast runs last. When the item has no context menu, or its form is not
            ' frmAlerts, the exception is swallowed only after every update above has been made.
            CType(tsmi.GetContextMenu().SourceControl.FindForm(), frmAlerts).getTechs()
        Catch
        End Try
    End Sub

    Private Sub menuHelp_CheckForUpdates_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles HelpMenu_CheckForUpdates.Click

        Try
            Dim wr As WebRequest = WebRequest.Create("http://license.vendor.example/license/version.aspx")
            ' The timeout is in milliseconds, so the server has 10 seconds to answer before an
            ' exception reports that the check failed.
            wr.Timeout = 10000
            Dim resp As WebResponse = wr.GetResponse()
            Try
                ' The version header and ClientVersion are compared as versions. ClientVersion
                ' holds its digits without dots, the first three being the major version, and is
                ' read as StartMe reads it, so "110245" is 110.245. A missing header throws, and
                ' the outer Catch reports that the check could not be completed.
                If New Version(resp.Headers("WKSVersion3").ToString()) > New Version(objConfig.Main("ClientVersion").ToString().Insert(3, ".")) Then
                    MsgBox(
                        "An Update is available for your system, please download it at support.vendor.example",
                        MsgBoxStyle.Exclamation)
                Else
                    MsgBox("System is current no updates are available.", MsgBoxStyle.Information)
                End If
            Finally
                ' The response is closed even when the header is missing or cannot be parsed as a
                ' version.
                resp.Close()
            End Try

            wr = Nothing
            resp = Nothing
        Catch ex As Exception
            MsgBox("Unable to check for updates: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub menuMain_Quotes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MainMenu_Quotes.Click
        Try
            OpenWindow_Quotes(sender, e)
        Catch
        End Try
    End Sub

    Private Sub menuMain_PartsOrder_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles MainMenu_PartsOrder.Click

        Try
            OpenWindow_Parts(sender, e)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The search window opens with an empty search term, and both the menu item and the toolbar
    ''' button use this handler.
    ''' </summary>
    Private Sub menuMain_Search_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MainMenu_Search.Click, btnSearch.Click
        Try
            OpenWindow_Search("")
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Only one Server Status window may exist. It is tracked in g_OpenWindows under its title, and
    ''' an existing window is brought to the front rather than opened again.
    ''' </summary>
    Private Sub menuHelp_ServerStatus_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles HelpMenu_ServerStatus.Click

        Try
            Dim winTitle As String = "Server Status"
            If g_OpenWindows.List.ContainsKey(winTitle) Then
                Dim frmSS As frmServerStatus
                frmSS = CType(g_OpenWindows.List(winTitle), frmServerStatus)
                BringFormToFront(frmSS)
            Else
                ' The window is registered under its title before SetupWindow runs, so later
                ' clicks find it and reuse it.
                g_OpenWindows.List.Add(winTitle, New frmServerStatus)
                Dim frmSS As frmServerStatus
                frmSS = CType(g_OpenWindows.List(winTitle), frmServerStatus)
                SetupWindow(frmSS, winTitle, False, True, False)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TrayMenu(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The path is wrapped in quotes so that spaces in progPath survive, and any %VAR%
            ' references in it are expanded.
            RunProcess(System.Environment.ExpandEnvironmentVariables("""" & progPath & "\EvvaLin Client\CCTray.exe"" "),
                       "")
        Catch
        End Try
    End Sub

    Private Sub STrayMenu(ByVal sender As Object, ByVal e As EventArgs)

        Try
            ' This launches the same way as the tray program above, but from a different folder
            ' under progPath.
            RunProcess(System.Environment.ExpandEnvironmentVariables("""" & progPath & "\EvvaLin\LTATray.exe"" "), "")
        Catch
        End Try
    End Sub

    Private Sub WireSharkRun(ByVal sender As Object, ByVal e As EventArgs)

        Try
            RunProcess(System.Environment.ExpandEnvironmentVariables("""" & progPath & "\Wireshark\Wireshark.exe"" "),
                       "")
        Catch
        End Try
    End Sub

    Private Sub HelpMenuShare(ByVal sender As Object, ByVal e As EventArgs) Handles HelpMenu_HelpDocs.Click
        Try
            ' The path is quoted so that spaces in the configured folder or in the item's text
            ' still form one file name.
            Dim tsmi As MenuItem = CType(sender, MenuItem)
            ' The help file name is the menu item's text, so each item must match a .doc file
            ' under Help in the ElnoLin folder.
            RunProcess("""" & objConfig.Main("ElnoLin").ToString & "\Help\" & tsmi.Text & ".doc"" ", "")
        Catch
        End Try
    End Sub

#End Region

    Private Sub menuMain_Dashboard_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MainMenu_Dashboard.Click, btnDashboard.Click
        ' This handler has no Try block, so errors from opening the dashboard reach the caller,
        ' unlike in the other handlers.
        OpenWindow_DashBoard(sender, e)
    End Sub

    Private Sub MenuLink_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim tsmi As MenuItem = CType(sender, MenuItem)
        Try
            ' The URL is the text after the null character, URL-decoded, so "%20" becomes a space.
            ' The cast of sender above sits outside the Try block, so a sender that is not a
            ' MenuItem throws to the caller.
            objFrmMain.OpenWindow_Link(UrlDecode(tsmi.Text.Substring(tsmi.Text.IndexOf(ControlChars.NullChar) + 1)), Nothing, False)
        Catch ex As Exception

        End Try

    End Sub

#End Region

    Private Sub menuMain_Timesheet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MainMenu_Timesheet.Click, btnTimesheet.Click
        Try
            ' The timesheet opens for the logged-in user, with no sender or event arguments passed
            ' on.
            OpenWindow_TimeSheet(Nothing, Nothing, g_Permissions.User.UserID)
        Catch
        End Try
    End Sub
End Class
