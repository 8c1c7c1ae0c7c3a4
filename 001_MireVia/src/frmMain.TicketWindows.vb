' These methods open child windows of the main form, or bring an existing one forward: config
' panels, new and existing tickets, a user's ticket list, projects, licenses, product keys and
' data views. Each method builds a string NodeKey from its inputs and looks it up in the shared
' g_OpenWindows.List dictionary. On a hit it focuses the stored form. On a miss it constructs the
' form, stores it under that key, passes it to SetupWindow and records an OpenWindow audit entry.
' The key alone decides which requests share a window. Every method except the two data view ones
' catches exceptions, shows a generic message and logs the exception text.
Imports System.Data.SqlClient
Imports System.Deployment.Application
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports EvvaLin.Classes.Security
Imports EvvaLin.Controls
Imports EvvaLin.Defaults
Imports EvvaLin.Extensions
Imports EvvaLin.Forms
Imports EvvaLin.Properties
Imports EvvaLin.wcf
Imports Microsoft.Win32

Imports EvvaLin.Interfaces
Imports IxbeDor.Extensions
Imports IxbeDor.wcf
Imports MireVia.Extensions
Imports PM = EvvaLinCommon.PermissionsManager

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "System Config Related"
	''' <summary>
	''' Maps a config tree node's text to a frmConfig panel number, for example "Regions" gives
	''' panel 19 under key "Regions". Any unrecognised text is treated as a SQL key. For example
	''' "MyQuery" gives iPanel 99 and SQLKey "MyQuery", and NodeKey becomes "SQL Results", so every
	''' such query shares one window.
	''' </summary>
	Friend Sub OpenWindow_Config(ByVal NodeKey As String)
		Try
		    Dim iPanel As Integer
		    Dim SQLKey As String = ""
		    Dim InMultiView As Boolean = False
		    Select Case NodeKey
		        Case "System"
		            iPanel = 1
		        Case "AutoStartup"
		            iPanel = 2
		        Case "Virus Scanners"
		            iPanel = 3
		        ' Compared against the localized label, so the node text must match the current
		        ' language. Only this panel reads its multi-view setting from objConfig; all other
		        ' panels stay out of the multi-view.
		        Case FormLocalizer.GetString("Global.RouterList")
		            iPanel = 4
		            InMultiView = CBool(objConfig.Windows("RouterList"))
		        Case "Links"
		            iPanel = 5
		        Case "Smart Attributes"
		            iPanel = 6
		        Case "Redirection Apps"
		            iPanel = 7
		        Case "Auto Fix Actions"
		            iPanel = 8
		        Case "Process List"
		            iPanel = 9
		        Case "Extra Fields"
		            iPanel = 10
		        Case "Extra Fields"
		            iPanel = 10
		        Case "Time Categories"
		            iPanel = 11
		        Case "Custom Commands"
		            iPanel = 12
		        Case "Disk Cleanup"
		            iPanel = 13
		        Case "Tweaks"
		            iPanel = 14
		        Case "Application Blacklist"
		            iPanel = 15
		        Case "Application Whitelist"
		            iPanel = 16
		        Case "Information Base"
		            iPanel = 17
		        Case "Failed Emails"
		            iPanel = 18
		        Case "Regions"
		            iPanel = 19
		        ' The original node text is kept in SQLKey before NodeKey is overwritten, because
		        ' it is the only record of which query was requested.
		        Case Else
		            iPanel = 99
		            SQLKey = NodeKey
		            NodeKey = "SQL Results"
		    End Select
		    ' For an open "SQL Results" window, the new query is pushed into it through SetSQL
		    ' rather than opening a second window. For keyed panels SQLKey is empty, so the window
		    ' is only focused.
		    If g_OpenWindows.List.ContainsKey(NodeKey) Then
		        Dim f = DirectCast(g_OpenWindows.List(NodeKey), frmConfig)
		        ' Errors while retargeting or focusing an existing window are swallowed, so the
		        ' method just returns with no message.
		        Try
		            If SQLKey <> "" Then
		                f.SetSQL(SQLKey)
		            End If
		            BringFormToFront(f)
		        Catch
		        End Try
		        Exit Sub
		    Else
		        ' Panel 99 uses the frmConfig constructor that takes the query string; all other
		        ' panels use the integer panel constructor.
		        If iPanel = 99 Then
		            g_OpenWindows.List.Add(NodeKey, New frmConfig(SQLKey))
		        Else
		            g_OpenWindows.List.Add(NodeKey, New frmConfig(iPanel))
		        End If
		        Dim frm = DirectCast(g_OpenWindows.List(NodeKey), frmConfig)

		        SetupWindow(frm, NodeKey, InMultiView, True, False)
		        g_Audit.AuditAction(NodeKey & "-" + frm.Text, AuditActions.OpenWindow, 0, objDB, "")

		    End If

		Catch ex As Exception
			MessageBox.Show("Could not open Config Window. Check logs for more details.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			LogEvent("Error opening Config Window.  Message: " & ex.Message)
		End Try
	End Sub
#End Region

#Region "Browse Tickets"
	''' <summary>
	''' Event-handler form with no explicit ticket id; resolution is left entirely to the sender.
	''' </summary>
	Public Sub OpenWindow_Ticket(ByVal sender As Object, ByVal e As EventArgs)
		OpenWindow_Ticket(sender, e, 0)
	End Sub

	''' <summary>
	''' Opens a new ticket prefilled from an email-like source. The key is the fixed "Ticket\New
	''' Ticket", so if a new-ticket window is already open it is only focused and the given subject,
	''' body, email and cc are not applied to it.
	''' </summary>
	Public Sub OpenWindow_Ticket(ByVal subject As String, ByVal body As String, ByVal email As String, ByVal cc As String)
		Try
			'Create the NodeKey that will uniquely ID this window.


				Dim NodeKey As String = "Ticket" & "\New Ticket"

				' If a "Ticket\New Ticket" window is already open, it is brought forward instead.
				If g_OpenWindows.List.ContainsKey(NodeKey) Then
					BringFormToFront(DirectCast(g_OpenWindows.List(NodeKey), Form))
				Else
				g_OpenWindows.List.Add(NodeKey, New frmTicket(subject, body, email, cc))
				Dim f = DirectCast(g_OpenWindows.List.Item(NodeKey), frmTicket)
				SetupWindow(f, NodeKey, CBool(objConfig.Windows("Ticket")), True, False)
				g_Audit.AuditAction(NodeKey & "-" + f.Text, AuditActions.OpenWindow, 0, objDB, "")
				End If

		Catch ex As Exception
			MessageBox.Show("Could not open Ticket Window. Check logs for more details.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			LogEvent("Error opening Ticket Window.  Message: " & ex.Message)
		End Try
	End Sub

	''' <summary>
	''' Resolves a ticket id and an id key for frmNTicket from whatever raised the request, then
	''' opens or reuses the window and optionally switches it to a tab. The branches are checked in
	''' order: integer sender, explicit TicketID, no sender, ListView, then tree node. The method
	''' returns the form, or Nothing on permission denial, no list selection or an error.
	''' </summary>
	Public Function OpenWindow_TicketToSection(ByVal sender As Object, ByVal e As EventArgs, ByVal TicketID As Integer, Optional ByVal section As String = Nothing) As Form
		If Not g_Permissions.SystemAccess(PM.UserPermissions.Tickets) Then
			MsgBox("Permission Denied.", MsgBoxStyle.Exclamation)
			Return Nothing
		End If
		Dim NodeKey As String = "Ticket" & "\New Ticket"
		Dim IDKey As Integer = 0
		Try
			' An integer sender overrides the TicketID argument. A negative value means a new
			' ticket and is passed through as the id key, for example sender -3 gives IDKey -3
			' under the new-ticket key. A positive value opens that ticket for the current user.
			If TypeOf sender Is Integer Then
				If CInt(sender) < 0 Then
					IDKey = CInt(sender)
					NodeKey = "Ticket" & "\New Ticket"
				Else
					TicketID = CInt(sender)
					NodeKey = "Ticket\" & "Ticket#" & TicketID
					IDKey = g_Permissions.User.UserID
				End If
			ElseIf TicketID > 0 Then
				NodeKey = "Ticket\" & "Ticket#" & TicketID
				IDKey = g_Permissions.User.UserID
			ElseIf sender Is Nothing Then
				IDKey = g_Permissions.User.UserID
				TicketID = 0
				NodeKey = "Ticket" & "\New Ticket"
			ElseIf TypeOf sender Is ListView Then
				Dim lv = (DirectCast(sender, ListView))
				If lv.SelectedItems.Count > 0 Then
					Dim lvi = (lv.Items(lv.SelectedIndices(0)))
					IDKey = g_Permissions.User.UserID
					TicketID = CInt(lvi.Tag)
					NodeKey = "Ticket" & "\Ticket#" & CStr(lvi.Tag)
				Else
					Return Nothing
				End If
			Else
				' Tree nodes under the localized Clients root get negative id keys that depend on
				' depth. At depth 4 the node's Tag is the ticket with key -1. At depth 3 the
				' parent's Tag is used with key -2. At depth 2 the node's Tag is used with key -2.
				' Any other depth leaves the defaults. The window key is built from the node's own
				' Tag at every depth.
				Dim n As TreeNode = getSelectedNode(sender, e)
				If n IsNot Nothing Then
					If n.FullPath.StartsWith(FormLocalizer.GetString("Global.Clients")) Then
						Dim depth As Integer = NodeDepth(n.FullPath)
						If depth = 4 Then
							IDKey = -1
							TicketID = CInt(n.Tag)
						ElseIf depth = 3 Then
							IDKey = -2
							TicketID = CInt(n.Parent.Tag)
						ElseIf depth = 2 Then
							IDKey = -2
							TicketID = CInt(n.Tag)
						End If
						NodeKey = "Ticket" & "\Ticket#" & CStr(n.Tag)
					ElseIf n.FullPath.StartsWith(FormLocalizer.GetString("Global.Tickets")) Then
						IDKey = g_Permissions.User.UserID
						TicketID = CInt(n.Tag)
						NodeKey = "Ticket" & "\Ticket#" & CStr(n.Tag)
					Else
						' NodeKey keeps its initial new-ticket value on this path, even though
						' TicketID is taken from the node.
						IDKey = -1
						TicketID = CInt(n.Tag)
					End If
				End If
			End If


			' Declared outside both branches so a reused window and a new one can both get the tab
			' switch and be returned.
			Dim frm As Form
			If g_OpenWindows.List.ContainsKey(NodeKey) Then
				frm = DirectCast(g_OpenWindows.List(NodeKey), Form)
				BringFormToFront(frm)
			Else
				g_OpenWindows.List.Add(NodeKey, New frmNTicket(TicketID, IDKey))
				frm = DirectCast(g_OpenWindows.List(NodeKey), frmNTicket)

				SetupWindow(frm, NodeKey, CBool(objConfig.Windows("Ticket")), True, False)
				g_Audit.AuditAction(NodeKey & "-" + frm.Text, AuditActions.OpenWindow, TicketID, objDB, "")
			End If

			' The section is applied to reused windows too, so reopening an open ticket can still
			' jump to a tab.
			If Not String.IsNullOrEmpty(section) Then
				focusTabOnWindow(frm, section)
			End If
			Return frm

		Catch ex As Exception
			MessageBox.Show("Could not open Ticket Window to section. Check logs for more details.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			LogEvent("Error opening Ticket Window to section.  Message: " & ex.Message)
		End Try
		' Reached only after an exception has been reported.
		Return Nothing
	End Function

	''' <summary>
	''' Keeps the older Sub signature; the returned form is discarded.
	''' </summary>
	Public Sub OpenWindow_Ticket(ByVal sender As Object, ByVal e As EventArgs, ByVal TicketID As Integer)
		OpenWindow_TicketToSection(sender, e, TicketID, Nothing)
	End Sub
#End Region


#Region "Browse Tickets"
	Public Sub OpenWindow_Tickets(ByVal sender As Object, ByVal e As EventArgs)
		OpenWindow_Tickets(sender, e, 0)
	End Sub

	''' <summary>
	''' Opens the ticket list for one user; the window key is that user's name plus " Tickets", so
	''' each user has at most one list window.
	''' </summary>
	Public Sub OpenWindow_Tickets(ByVal sender As Object, ByVal e As EventArgs, ByVal UserID As Integer)
		If Not g_Permissions.SystemAccess(PM.UserPermissions.Tickets) Then
			MsgBox("Permission Denied.", MsgBoxStyle.Exclamation)
			Return
		End If
		Dim n As TreeNode = getSelectedNode(sender, e)

		Try

			If n IsNot Nothing Then
				' GetNodeCount(False) counts only direct children. A leaf node's Tag is taken as
				' the user id, and any parent node falls back to the current user.
				Dim bLeaf As Boolean = n.GetNodeCount(False) = 0
				If bLeaf Then
					UserID = CInt(n.Tag)
				Else
					UserID = g_Permissions.User.UserID
				End If
			ElseIf UserID <= 0 Then
				UserID = g_Permissions.User.UserID
			End If

			'Create the NodeKey that will uniquely ID this window.
			Dim NodeKey As String = getUserName(UserID) & " Tickets"

			'See if a Tickets Window Is already open
			If g_OpenWindows.List.ContainsKey(NodeKey) Then

				Dim f = DirectCast(g_OpenWindows.List(NodeKey), frmTickets)
				BringFormToFront(f)
			Else
				'Open The Tickets Window
				g_OpenWindows.List.Add(NodeKey, New frmTickets(UserID))

				Dim f = DirectCast(g_OpenWindows.List.Item(NodeKey), frmTickets)
				Dim WithinOtherWindow As Boolean = False
				' Only the current user's own list honours the multi-view setting; other users'
				' lists always open as separate windows.
				If UserID = g_Permissions.User.UserID Then
					WithinOtherWindow = CBool(objConfig.Windows("Tickets"))
				End If
				SetupWindow(f, NodeKey, WithinOtherWindow, True, False)
				g_Audit.AuditAction(NodeKey & "-" + f.Text, AuditActions.OpenWindow, UserID, objDB, "")

			End If
		Catch ex As Exception
			MessageBox.Show("Could not open Tickets Window. Check logs for more details.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			LogEvent("Error opening Tickets Window.  Message: " & ex.Message)
		End Try
	End Sub
#End Region

#Region "Browse Projects"
	Public Sub OpenWindow_Project(ByVal sender As Object, ByVal e As EventArgs)
		OpenWindow_Project(sender, e, 0)

	End Sub

	''' <summary>
	''' Works out the client and the project from the sender, which may be a context-menu item whose
	''' source control is a ListView, or a ListView itself, and then opens a new or existing project
	''' window.
	''' </summary>
	Public Sub OpenWindow_Project(ByVal sender As Object, ByVal e As EventArgs, ByVal projectID As Integer)
		If sender Is Nothing Then Exit Sub
		Dim ClientID As Integer
		Dim lv As ListView = Nothing
                If sender Is Nothing And projectID > 0 Then

                ElseIf TypeOf sender Is MenuItem Then
                    'This came from a menu item that prob has a list view as the source...
                    If TypeOf DirectCast(sender, MenuItem).GetContextMenu.SourceControl Is ListView Then
                        lv = DirectCast(DirectCast(sender, MenuItem).GetContextMenu.SourceControl, ListView)
                    End If
                ElseIf TypeOf sender Is ListView Then
                lv = DirectCast(sender, ListView)
            End If

            Try
                'Permission check
                If lv IsNot Nothing AndAlso lv.Items.Count > 0 Then
                    If TypeOf lv.Tag Is EvvaLinListArguments Then
                        ClientID = CInt(lv.Items(0).SubItems(DirectCast(lv.Tag, EvvaLinListArguments).ClientColumn).Tag)
                    Else
                        ClientID = CInt(lv.Tag)
                    End If

                    If Not g_Permissions.ClientAccess(PM.ClientPermissions.Projects, ClientID) Then
                        MsgBox("Permission Denied.", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                End If

                Dim NodeKey As String
                ' A menu item whose text starts with "add" asks the user to pick a client in a
                ' dialog. It checks the permission again for that client and always opens the
                ' shared new-project key with project id 0.
                If TypeOf sender Is MenuItem AndAlso DirectCast(sender, MenuItem).Text.ToLower.StartsWith("add") Then
                    Dim objForm As New frmSelectID("SELECT ClientID AS 'ID', NAME, Phone AS 'Notes' FROM clients order by Name", "", False)
                    objForm.ShowDialog()
                    ClientID = CInt(objForm.ID)
                    objForm.Dispose()
                    objForm = Nothing
                    If Not g_Permissions.ClientAccess(PM.ClientPermissions.Projects, ClientID) Then
                        MsgBox("Permission Denied.", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                    projectID = 0
                    NodeKey = "Project" & "\" & "Project"
                ElseIf projectID > 0 Then
                    NodeKey = "Project" & "\" & "Project#" & projectID
                ElseIf lv IsNot Nothing AndAlso lv.SelectedItems.Count > 0 Then
                    If TypeOf lv.Tag Is EvvaLinListArguments Then
                        projectID = CInt(lv.SelectedItems(0).Tag)
                    Else

                        Dim lvi = (lv.Items(lv.SelectedIndices.Item(0)))
                        projectID = CInt(lvi.Tag)

                    End If
                    NodeKey = "Project" & "\" & "Project#" & projectID
                Else
                    NodeKey = "Project" & "\" & "Project"
                End If

                'See if a Project Window Is already open
                If g_OpenWindows.List.ContainsKey(NodeKey) Then
                    'Bring to the Front
                    Dim f = DirectCast(g_OpenWindows.List(NodeKey), frmProjects)
                    BringFormToFront(f)
                Else
                    ' The owning frmClients is passed along only when the list lives on one;
                    ' otherwise the project window gets no parent form.
                    If lv IsNot Nothing AndAlso (TypeOf lv.FindForm Is frmClients) Then
                        'Open The Project Window
                        g_OpenWindows.List.Add(NodeKey, New frmProjects(ClientID, projectID, DirectCast(lv.FindForm, frmClients)))
                    Else
                        g_OpenWindows.List.Add(NodeKey, New frmProjects(ClientID, projectID, Nothing))
                    End If
					Dim f = DirectCast(g_OpenWindows.List.Item(NodeKey), frmProjects)
					SetupWindow(f, NodeKey, False, False, False)
					g_Audit.AuditAction(NodeKey & "-" + f.Text, AuditActions.OpenWindow, projectID, objDB, "")
				End If
            Catch ex As Exception
                MessageBox.Show("Could not open Project Window. Check logs for more details.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                LogEvent("Error opening Project Window.  Message: " & ex.Message)
            End Try
    End Sub
#End Region


#Region "Browse License Details)"
	''' <summary>
	''' The sender must be a ListView. The cast runs before the Try, so any other sender type raises
	''' an error to the caller instead of the message box. The list's Tag is taken as the client id
	''' for the permission check.
	''' </summary>
	Public Sub OpenWindow_License(ByVal sender As Object, ByVal e As EventArgs)
		Dim ClientID As Integer
		Dim LicenseID As Integer
		Dim lv As ListView = DirectCast(sender, ListView)
		Try
			'Permission check
			ClientID = CInt(lv.Tag)
			If Not g_Permissions.ClientAccess(PM.ClientPermissions.Licenses, ClientID) Then
				MsgBox("Permission Denied.", MsgBoxStyle.Exclamation)
				Exit Sub
			End If


			Dim NodeKey As String

			' With no selection a blank license opens under the shared "License\License" key.
			' Otherwise the first selected row's Tag gives the license id and its own key.
			If lv.SelectedItems.Count = 0 Then
				LicenseID = 0
				NodeKey = "License" & "\" & "License"
			Else
				Dim lvi = (lv.Items(lv.SelectedIndices.Item(0)))
				LicenseID = CInt(lvi.Tag)
				NodeKey = "License" & "\" & "License#" & LicenseID
			End If

			'See if a License Window Is already open
			If g_OpenWindows.List.ContainsKey(NodeKey) Then

				Dim f = DirectCast(g_OpenWindows.List(NodeKey), frmLicense)
				BringFormToFront(f)
			Else
				'Open The License Window
				g_OpenWindows.List.Add(NodeKey, New frmLicense(ClientID, LicenseID, DirectCast(lv.FindForm, frmClients)))

				Dim f = DirectCast(g_OpenWindows.List(NodeKey), frmLicense)
				SetupWindow(f, NodeKey, False, False, False)
				g_Audit.AuditAction(NodeKey & "-" + f.Text, AuditActions.OpenWindow, LicenseID, objDB, "")

			End If
		Catch ex As Exception
			MessageBox.Show("Could not open License Window. Check logs for more details.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			LogEvent("Error opening License Window.  Message: " & ex.Message)
		End Try
	End Sub
#End Region

#Region "Browse ProductKey Details)"
	Public Sub OpenWindow_ProductKey(ByVal sender As Object, ByVal e As EventArgs)
		OpenWindow_ProductKey(sender, e, 0)
	End Sub
	''' <summary>
	''' When no id is given, the first selected row supplies it. The owning client is then looked up
	''' from ProductKeys by that id before the permission check.
	''' </summary>
	Public Sub OpenWindow_ProductKey(ByVal sender As Object, ByVal e As EventArgs, ByVal ProductKeyID As Integer)
		Dim ClientID As Integer
		Dim lv As ListView = DirectCast(sender, ListView)
		Try
			If ProductKeyID = 0 AndAlso lv.SelectedItems.Count > 0 Then
				ProductKeyID = CInt(lv.Items(lv.SelectedIndices.Item(0)).Tag)
			End If
			'Permission check
			ClientID = CInt(objDB.GetValue("Select ClientID from ProductKeys Where ID=" & ProductKeyID, "-9999"))
			If Not g_Permissions.ClientAccess(PM.ClientPermissions.Licenses, ClientID) Then
				MsgBox("Permission Denied.", MsgBoxStyle.Exclamation)
				Exit Sub
			End If


			Dim NodeKey As String

			' An id of 0 here means nothing usable was selected, so the shared new product key
			' window is used.
			If ProductKeyID = 0 Then
				If lv.SelectedItems.Count = 0 Then
					ProductKeyID = 0
					NodeKey = "ProductKey" & "\" & "ProductKey"
				Else
					Dim lvi = (lv.Items(lv.SelectedIndices.Item(0)))
					ProductKeyID = CInt(lvi.Tag)
					NodeKey = "ProductKey" & "\" & "ProductKey#" & ProductKeyID
				End If
			Else
				NodeKey = "ProductKey" & "\" & "ProductKey#" & ProductKeyID
				ClientID = CInt(objDB.GetValue("Select ClientID from ProductKeys Where ID=" & ProductKeyID, "-9999"))
			End If

			'See if a Product Key Window Is already open
			If g_OpenWindows.List.ContainsKey(NodeKey) Then

				Dim f = DirectCast(g_OpenWindows.List(NodeKey), frmProductKey)
				BringFormToFront(f)
			Else
				'Open The Product Key Window
				g_OpenWindows.List.Add(NodeKey, New frmProductKey(ClientID, ProductKeyID, Nothing))

				Dim f = DirectCast(g_OpenWindows.List(NodeKey), frmProductKey)
				SetupWindow(f, NodeKey, False, False, False)
				g_Audit.AuditAction(NodeKey & "-" + f.Text, AuditActions.OpenWindow, ProductKeyID, objDB, "")

			End If
		Catch ex As Exception
			MessageBox.Show("Could not open Product Key Window. Check logs for more details.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			LogEvent("Error opening Product Key Window.  Message: " & ex.Message)
		End Try
	End Sub
#End Region


#Region "Browse DataView"
	''' <summary>
	''' Translates command arguments into a view id, a scope type and a scope id. Only the first
	''' non-null argument is used. Scope flags are tested in priority order: all clients gives type
	''' 0 with id 0, all locations gives 1 with the client id, all computers gives 2 with the
	''' location id, a group gives 4 and a computer gives 3. If no flag matches, the type stays 0
	''' and the id stays 0.
	''' </summary>
	Public Sub OpenWindow_DataView(ByVal sender As Object, ByVal e As EventArgs)
		Dim Type As Integer = 0
		Dim ID As Integer
		Dim args() As EvvaLinCommandArgs = GetCommandLocation(sender, e)
		Dim NodeKey As String = ""
		Dim ViewID As Integer

		For Each arg As EvvaLinCommandArgs In args
			If arg IsNot Nothing Then

				If (arg.bAllClients) Then
					Type = 0
					ID = 0
				ElseIf (arg.bAllLocations) Then
					Type = 1
					ID = arg.ClientID
				ElseIf (arg.bAllComputers) Then
					Type = 2
					ID = arg.LocationID
				ElseIf (arg.GroupID > 0) Then
					Type = 4
					ID = arg.GroupID
				ElseIf (arg.computerID > 0) Then
					Type = 3
					ID = arg.computerID
				End If
				ViewID = arg.CommandID
				If arg.Nodekey.Length = 0 Then
					NodeKey = "Dataview" & "\" & arg.Node.FullPath.ToString() & "\" & arg.CommandName & " " & arg.Node.Text
				Else
					NodeKey = arg.Nodekey
				End If
				' Without a command id, a numeric tagData acts as the view id. With no explicit
				' node key the window then goes to the shared "Dataview Main".
				If ViewID = 0 Then
					If Not arg.tagData Is Nothing And IsNumeric(arg.tagData) Then
						ViewID = CInt(arg.tagData)
						If arg.Nodekey.Length = 0 Then
							NodeKey = "Dataview Main"
						Else
							NodeKey = arg.Nodekey
						End If
					End If
				End If
				Exit For
			End If
		Next
		' An integer sender overrides everything above and always targets "Dataview Main".
		If TypeOf sender Is Integer Then
			ViewID = CInt(sender)
			NodeKey = "Dataview Main"
		End If
		' No view id means nothing to show, so no window opens.
		If ViewID = 0 Then Exit Sub
		OpenWindow_DataView(ViewID, Type, ID, NodeKey, "", False)
	End Sub

	''' <summary>
	''' Opens a data view under the given key. For an existing window only "Dataview Main" is
	''' reloaded with the new view, scope and filter, and only if it is not already loading. Any
	''' other existing key is just focused with its old parameters.
	''' </summary>
	Public Sub OpenWindow_DataView(ByVal ViewID As Integer, ByVal Type As Integer, ByVal ID As Integer, ByVal NodeKey As String, Optional ByVal ExtraWhere As String = "", Optional ByVal extraWhereOnly As Boolean = False)
		If g_OpenWindows.List.ContainsKey(NodeKey) Then
			'Bring to the Front
			Dim f = DirectCast(g_OpenWindows.List(NodeKey), frmDataView)
			If NodeKey = "Dataview Main" Then
				If Not f.LoadingList Then
					f.UpdateList(ViewID, Type, ID, ExtraWhere, extraWhereOnly)
				End If
			End If

			BringFormToFront(f)
		Else
			g_OpenWindows.List.Add(NodeKey, New frmDataView(ViewID, Type, ID, ExtraWhere, extraWhereOnly))
			Dim frm = DirectCast(g_OpenWindows.List(NodeKey), frmDataView)
			Dim InMultiView As Boolean = False
			' The main view and keys containing "navigation\" open inside the multi-view. The
			' substring check is case-sensitive.
			If NodeKey = "Dataview Main" Or NodeKey.Contains("navigation\") Then
				InMultiView = True
			End If
			SetupWindow(frm, NodeKey, InMultiView, True, False)
			g_Audit.AuditAction(NodeKey & "-" + frm.Text, AuditActions.OpenWindow, ViewID, objDB, "")

		End If
	End Sub
#End Region

End Class
