Imports EvvaLin.Data
Imports MireVia.Commands.History

' The OpenWindow_* routines, status-bar setters and tunnel buttons of the main window that the
' rest of the program calls. Each opens its window the way the OpenWindow_* routines of
' frmMain.ScriptWindows.vb, frmMain.TicketWindows.vb and frmMain.AdminWindows.vb do: an open window (by key in g_OpenWindows) is brought to front, a new one is
' registered, set up (SetupWindow) and audited.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Status bar"

    ''' <summary>
    ''' Shows a status text on the status bar. Safe from any thread.
    ''' </summary>
    Public Sub setStatus(ByVal status As String)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Action(Of String)(AddressOf setStatus), status)
            Return
        End If
        lblStatus.Text = status
    End Sub

    ''' <summary>
    ''' Shows progress on the status bar; a maximum of 0 hides the bar.
    ''' </summary>
    Public Sub setProgress(ByVal value As Integer, ByVal maxValue As Integer)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Action(Of Integer, Integer)(AddressOf setProgress), value, maxValue)
            Return
        End If
        If maxValue <= 0 Then
            pbMain.Visible = False
            pbMain.Value = 0
        Else
            pbMain.Maximum = maxValue
            pbMain.Value = Math.Max(0, Math.Min(value, maxValue))
            pbMain.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the number of unread news items on the news button.
    ''' </summary>
    Friend Sub RefreshLTNewsFeedButtonUnviewedCount()
        Dim unviewed As Integer = 0
        If objFrmLTNewsFeed IsNot Nothing AndAlso Not objFrmLTNewsFeed.IsDisposed Then unviewed = objFrmLTNewsFeed.UnviewedCount
        btnLTNews.UnviewedCount = unviewed
    End Sub

#End Region

#Region "Tunnel buttons"

    ''' <summary>
    ''' Adds a button for an open tunnel window to the tunnel bar; a click brings the window up.
    ''' </summary>
    Public Sub add_TunnelButton(ByVal f As System.Windows.Forms.Form, ByVal p As System.Windows.Forms.Panel)
        Try
            If m_Buttons.ContainsKey(f) Then Exit Sub
            Dim btn As New Button With {.Text = f.Text, .Tag = f, .Dock = DockStyle.Left, .Width = 180, .TextAlign = ContentAlignment.MiddleLeft}
            AddHandler btn.Click, Sub(s, ev) BringFormToFront(CType(CType(s, Button).Tag, Form))
            AddHandler f.FormClosed, Sub(s, ev) del_TunnelButton(CType(s, Form), p)
            m_Buttons.Add(f, btn)
            p.Controls.Add(btn)
        Catch ex As Exception
            g_Logger.LogEventHandler("add_TunnelButton", ex)
        End Try
    End Sub

    Public Sub del_TunnelButton(ByVal f As System.Windows.Forms.Form, ByVal p As System.Windows.Forms.Panel)
        Try
            If Not m_Buttons.ContainsKey(f) Then Exit Sub
            Dim btn As Button = CType(m_Buttons(f), Button)
            m_Buttons.Remove(f)
            p.Controls.Remove(btn)
            btn.Dispose()
        Catch ex As Exception
            g_Logger.LogEventHandler("del_TunnelButton", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a tunnel's state on its button: status, bytes moved, open channels and, when not -1,
    ''' the countdown.
    ''' </summary>
    Public Sub Set_TunnelButton(ByVal f As System.Windows.Forms.Form, ByVal Status As String, ByVal Bytes As String, ByVal Channels As String, ByVal Count As Integer)
        Try
            If Not m_Buttons.ContainsKey(f) Then add_TunnelButton(f, pnlTunnels)
            Dim btn As Button = CType(m_Buttons(f), Button)
            Dim text As String = f.Text & " - " & Status
            If Not String.IsNullOrEmpty(Bytes) Then text &= " " & Bytes
            If Not String.IsNullOrEmpty(Channels) Then text &= " (" & Channels & ")"
            If Count <> -1 Then text &= " [" & Count & "]"
            btn.Text = text
            tTip.SetToolTip(btn, text)
        Catch ex As Exception
            g_Logger.LogEventHandler("Set_TunnelButton", ex)
        End Try
    End Sub

#End Region

#Region "Open windows"

    ''' <summary>
    ''' The id a tree node or a list row stands for: its numeric Tag, else 0.
    ''' </summary>
    Private Function SelectedTagID(ByVal sender As Object, ByVal e As System.EventArgs) As Integer
        Dim Child As TreeNode = getSelectedNode(sender, e)
        If Child IsNot Nothing AndAlso Child.Tag IsNot Nothing AndAlso IsNumeric(Child.Tag) Then Return CInt(Child.Tag)
        If TypeOf sender Is MenuItem Then
            Dim src As Control = CType(sender, MenuItem).GetContextMenu()?.SourceControl
            If TypeOf src Is ListView AndAlso CType(src, ListView).SelectedItems.Count > 0 AndAlso IsNumeric(CType(src, ListView).SelectedItems(0).Tag) Then
                Return CInt(CType(src, ListView).SelectedItems(0).Tag)
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' A menu item at index 0 of a tree menu means "add new": it opens the form without an id.
    ''' </summary>
    Private Function IsNewItemMenu(ByVal sender As Object) As Boolean
        Return TypeOf sender Is MenuItem AndAlso CType(sender, MenuItem).Index = 0 AndAlso TypeOf CType(sender, MenuItem).Parent Is MenuItem
    End Function

    ''' <summary>
    ''' Brings the window under key to front, or registers, sets up and audits the one that create makes.
    ''' </summary>
    Private Function ShowWindow(Of T As Form)(ByVal key As String, ByVal create As Func(Of T), ByVal maximized As Boolean, ByVal id As Integer) As T
        Dim frm As T
        If g_OpenWindows.List.ContainsKey(key) Then
            frm = CType(g_OpenWindows.List(key), T)
            BringFormToFront(frm)
        Else
            frm = create()
            If frm Is Nothing Then Return Nothing
            g_OpenWindows.List.Add(key, frm)
            SetupWindow(frm, key, maximized)
            g_Audit.AuditAction((key & "-" & frm.Text), AuditActions.OpenWindow, id, objDB)
        End If
        Return frm
    End Function

    Private Function WindowSetting(ByVal name As String) As Boolean
        Try
            Return CBool(objConfig.Windows(name))
        Catch
            Return False
        End Try
    End Function

    Friend Sub OpenWindow_Console()
        Try
            Dim key As String = "CONSOLE\Console"
            If g_OpenWindows.List.ContainsKey(key) AndAlso objFrmConsole IsNot Nothing AndAlso Not objFrmConsole.IsDisposed Then
                If objFrmConsole.WindowState = FormWindowState.Minimized Then objFrmConsole.WindowState = FormWindowState.Normal
                BringFormToFront(objFrmConsole)
            Else
                If g_OpenWindows.List.ContainsKey(key) Then g_OpenWindows.List.Remove(key)
                objFrmConsole = New frmConsole(Me)
                g_OpenWindows.List.Add(key, objFrmConsole)
                objFrmConsole.Tag = key
                SetupWindow(objFrmConsole, key, False)
            End If
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_Console'.  Message: " & ex.Message)
        End Try
    End Sub

    Public Sub OpenWindow_Clients(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenWindow_ClientsToSection(sender, e, If(IsNewItemMenu(sender), 0, SelectedTagID(sender, e)), Nothing)
    End Sub

    Public Sub OpenWindow_Clients(ByVal sender As Object, ByVal e As System.EventArgs, ByVal ClientID As Integer)
        OpenWindow_ClientsToSection(sender, e, ClientID, Nothing)
    End Sub

    Public Function OpenWindow_ClientsToSection(ByVal sender As Object, ByVal e As System.EventArgs, ByVal ClientID As Integer, Optional ByVal section As String = Nothing) As Form
        Try
            If ClientID = 0 AndAlso Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ClientEdit) Then
                MsgBox("Permission Denied.", MsgBoxStyle.Exclamation)
                Return Nothing
            End If
            Dim nKey As String = If(ClientID > 0, "Clients\Client - " & ClientID, "New Client\New Client")
            Dim frm As frmClients = ShowWindow(nKey, Function() New frmClients(ClientID), WindowSetting("Clients"), ClientID)
            If frm IsNot Nothing AndAlso Not String.IsNullOrEmpty(section) Then focusTabOnWindow(frm, section)
            Return frm
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_Clients'.  Message: " & ex.Message)
        End Try
        Return Nothing
    End Function

    Public Sub OpenWindow_Location(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A location node's parent is its client; on a client node a new location is opened.
        Dim Child As TreeNode = getSelectedNode(sender, e)
        If Child Is Nothing Then Exit Sub
        If IsNewItemMenu(sender) OrElse NodeDepth(Child.FullPath) = 2 Then
            OpenWindow_LocationToSection(Child.Tag, e, 0, Nothing)
        Else
            OpenWindow_LocationToSection(Child.Parent.Tag, e, CInt(Child.Tag), Nothing)
        End If
    End Sub

    Public Sub OpenWindow_Location(ByVal sender As Object, ByVal e As System.EventArgs, ByVal LocationID As Integer)
        OpenWindow_LocationToSection(sender, e, LocationID, Nothing)
    End Sub

    ''' <summary>
    ''' A numeric sender is the client id (for a new location); otherwise the client comes from the
    ''' location cache.
    ''' </summary>
    Public Function OpenWindow_LocationToSection(ByVal sender As Object, ByVal e As System.EventArgs, ByVal LocationID As Integer, Optional ByVal section As String = Nothing) As Form
        Try
            Dim ClientID As Integer = 0
            If sender IsNot Nothing AndAlso IsNumeric(sender) Then ClientID = CInt(sender)
            If LocationID > 0 AndAlso objCache.LocationClientID.ContainsKey(LocationID) Then ClientID = CInt(objCache.LocationClientID(LocationID))
            If ClientID < 1 Then Return Nothing
            Dim nKey As String = If(LocationID > 0, "Locations\Location - " & LocationID, "Locations\New Location")
            Dim frm As frmLocation = ShowWindow(nKey, Function() New frmLocation(Me, ClientID, LocationID), WindowSetting("Locations"), ClientID)
            If frm IsNot Nothing AndAlso Not String.IsNullOrEmpty(section) Then focusTabOnWindow(frm, section)
            Return frm
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_Location'.  Message: " & ex.Message)
        End Try
        Return Nothing
    End Function

    Public Sub OpenWindow_Computer(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenWindow_ComputerToSection(sender, e, SelectedTagID(sender, e), Nothing)
    End Sub

    Public Sub OpenWindow_Computer(ByVal sender As Object, ByVal e As System.EventArgs, ByVal ComputerID As Integer)
        OpenWindow_ComputerToSection(sender, e, ComputerID, Nothing)
    End Sub

    ''' <summary>
    ''' Opens the computer screen: the WPF one when the user uses the new screen, else frmOutput.
    ''' </summary>
    Public Function OpenWindow_ComputerToSection(ByVal sender As Object, ByVal e As System.EventArgs, ByVal ComputerID As Integer, Optional ByVal section As String = Nothing) As Form
        Try
            If ComputerID < 1 Then Return Nothing
            If Not g_Permissions.ComputerAccess(0, ComputerID) Then
                MsgBox("Permission Denied.", MsgBoxStyle.Exclamation)
                Return Nothing
            End If
            If UseNewComputerScreen.GetValueOrDefault(False) AndAlso String.IsNullOrEmpty(section) Then
                OpenWindow_NewComputerScreen(New Integer() {ComputerID}, False, Nothing, Nothing, Nothing)
                Return Nothing
            End If
            Dim nKey As String = "Computers\" & getComputerName(ComputerID) & " (" & ComputerID & ")"
            Dim frm As frmOutput = ShowWindow(nKey, Function() New frmOutput(ComputerID), WindowSetting("Computers"), ComputerID)
            If frm IsNot Nothing AndAlso Not String.IsNullOrEmpty(section) Then focusTabOnWindow(frm, section)
            Return frm
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_Computer'.  Message: " & ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Opens the (WPF) computer screen of each computer. An open screen of that computer is
    ''' activated unless inNewScreen asks for another one; tileGuid, when given, maximizes that tile.
    ''' </summary>
    Public Sub OpenWindow_NewComputerScreen(ByVal computerIds As IEnumerable(Of Integer), ByVal inNewScreen As Boolean, ByVal workspaceGuid As Object, ByVal contextGuid As Object, ByVal tileGuid As Object)
        Try
            For Each id As Integer In computerIds
                If id < 1 OrElse Not g_Permissions.ComputerAccess(0, id) Then Continue For
                Dim key As String = "ComputerScreen\" & id
                Dim screen As ComputerScreen.Views.ComputerScreenView = Nothing
                If Not inNewScreen AndAlso g_OpenWindows.List.ContainsKey(key) Then
                    screen = CType(g_OpenWindows.List(key), ComputerScreen.Views.ComputerScreenView)
                    If screen.WindowState = System.Windows.WindowState.Minimized Then screen.WindowState = System.Windows.WindowState.Normal
                    screen.Activate()
                Else
                    screen = New ComputerScreen.Views.ComputerScreenView(id, New EvvaLin.Data.Access.UnitOfWorkFactory(objConfig.WebServerAddress, objConfig.Username, objConfig.Password))
                    If g_OpenWindows.List.ContainsKey(key) Then key &= "\" & Guid.NewGuid().ToString("N")
                    g_OpenWindows.List.Add(key, screen)
                    screen.Tag = key
                    SetupWindow(screen, key, False)
                    g_Audit.AuditAction(key & "-" & getComputerName(id), AuditActions.OpenWindow, id, objDB)
                End If
                If TypeOf tileGuid Is Guid Then screen.MaximizeTile(CType(tileGuid, Guid))
            Next
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_NewComputerScreen'.  Message: " & ex.Message)
        End Try
    End Sub

    Public Sub OpenWindow_Contacts(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenWindow_ContactsToSection(sender, e, If(IsNewItemMenu(sender), -1, SelectedTagID(sender, e)), Nothing)
    End Sub

    Public Sub OpenWindow_Contacts(ByVal sender As Object, ByVal e As System.EventArgs, ByVal ContactID As Integer)
        OpenWindow_ContactsToSection(sender, e, ContactID, Nothing)
    End Sub

    Public Function OpenWindow_ContactsToSection(ByVal sender As Object, ByVal e As System.EventArgs, ByVal ContactID As Integer, Optional ByVal section As String = Nothing) As Form
        Try
            If ContactID < 1 Then ContactID = -1
            Dim nKey As String = If(ContactID > 0, "Contact\" & getContactName(ContactID), "New Contact\New Contact")
            Dim frm As frmContacts = ShowWindow(nKey, Function() New frmContacts(ContactID), WindowSetting("Contacts"), ContactID)
            If frm IsNot Nothing AndAlso Not String.IsNullOrEmpty(section) Then focusTabOnWindow(frm, section)
            Return frm
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_Contacts'.  Message: " & ex.Message)
        End Try
        Return Nothing
    End Function

    Public Sub OpenWindow_NetDevice(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenWindow_NetDeviceToSection(sender, e, SelectedTagID(sender, e), Nothing)
    End Sub

    Public Sub OpenWindow_NetDevice(ByVal sender As Object, ByVal e As System.EventArgs, ByVal DeviceID As Integer)
        OpenWindow_NetDeviceToSection(sender, e, DeviceID, Nothing)
    End Sub

    Public Function OpenWindow_NetDeviceToSection(ByVal sender As Object, ByVal e As System.EventArgs, ByVal DeviceID As Integer, Optional ByVal section As String = Nothing) As Form
        Try
            If DeviceID < 1 Then Return Nothing
            Dim nKey As String = "NetworkDevice\" & DeviceID
            Dim frm As frmNetDevice = ShowWindow(nKey, Function() New frmNetDevice(DeviceID, 0, frmNetDevice.NetworkDeviceTabPages.Main), WindowSetting("Computers"), DeviceID)
            If frm IsNot Nothing AndAlso Not String.IsNullOrEmpty(section) Then focusTabOnWindow(frm, section)
            Return frm
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_NetDevice'.  Message: " & ex.Message)
        End Try
        Return Nothing
    End Function

    Public Sub OpenWindow_Agent(ByVal sender As Object, ByVal e As System.EventArgs)
        ' "Add Monitor" (index 1) opens a new monitor of the selected computer, "Edit Monitor"
        ' the selected monitor.
        Dim Child As TreeNode = getSelectedNode(sender, e)
        If Child Is Nothing Then Exit Sub
        If TypeOf sender Is MenuItem AndAlso CType(sender, MenuItem).Index = 1 Then
            OpenWindow_AgentToSection(CInt(Child.Tag), e, 0, Nothing)
        ElseIf Child.Parent IsNot Nothing AndAlso Child.Parent.Parent IsNot Nothing AndAlso IsNumeric(Child.Parent.Parent.Tag) Then
            OpenWindow_AgentToSection(CInt(Child.Parent.Parent.Tag), e, CInt(Child.Tag), Nothing)
        End If
    End Sub

    Public Sub OpenWindow_Agent(ByVal sender As Object, ByVal e As System.EventArgs, ByVal AgentID As Integer)
        OpenWindow_AgentToSection(sender, e, AgentID, Nothing)
    End Sub

    ''' <summary>
    ''' A numeric sender is the computer id (negative: a network device id); without it the
    ''' target is read from the Agents row.
    ''' </summary>
    Public Function OpenWindow_AgentToSection(ByVal sender As Object, ByVal e As System.EventArgs, ByVal AgentID As Integer, Optional ByVal section As String = Nothing) As Form
        Try
            Dim TargetID As Integer = 0
            If sender IsNot Nothing AndAlso IsNumeric(sender) Then TargetID = CInt(sender)
            Dim DeviceType As frmAgents.RemoteDeviceType = frmAgents.RemoteDeviceType.ComputerMonitor
            If TargetID = 0 AndAlso AgentID > 0 Then
                Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "SELECT ComputerID, DeviceID FROM Agents WHERE AgentID=@id"}
                query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", AgentID.ToString()))
                Dim ds As DataSet = objDB.ParameterizedQuery(query)
                If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                    Dim computerID As Integer = CInt(Val(ds.Tables(0).Rows(0)("ComputerID").ToString))
                    Dim deviceID As Integer = CInt(Val(ds.Tables(0).Rows(0)("DeviceID").ToString))
                    TargetID = If(deviceID > 0, -deviceID, computerID)
                End If
            End If
            If TargetID < 0 Then DeviceType = frmAgents.RemoteDeviceType.NetDeivceMonitor
            Dim nKey As String = If(AgentID > 0, "Monitor\" & TargetID & "\Monitor - " & AgentID, "New Monitor\" & TargetID)
            Dim frm As frmAgents = ShowWindow(nKey, Function() New frmAgents(TargetID, AgentID, DeviceType), WindowSetting("Agents"), AgentID)
            If frm IsNot Nothing AndAlso Not String.IsNullOrEmpty(section) Then focusTabOnWindow(frm, section)
            Return frm
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_Agent'.  Message: " & ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' The history rows of a monitor, shown in the monitor window's history section.
    ''' </summary>
    Public Sub OpenWindow_AgentHistory(ByVal sender As Object, ByVal e As System.EventArgs, ByVal AgentID As Object)
        If AgentID Is Nothing OrElse Not IsNumeric(AgentID) Then Exit Sub
        OpenWindow_AgentToSection(Nothing, e, CInt(AgentID), "History")
    End Sub

    Friend Sub OpenWindow_AgentWizard(ByVal ComputerID As Integer)
        Try
            If g_OpenWindows.List.ContainsKey("GettingStarted\Getting Started") Then Exit Sub
            Dim nKey As String = "AgentWizard\Monitor Wizard " & ComputerID
            ShowWindow(nKey, Function() New frmAgentWizard(ComputerID), WindowSetting("AgentWizard"), ComputerID)
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_AgentWizard'.  Message: " & ex.Message)
        End Try
    End Sub

    Public Sub OpenWindow_DAgent(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenWindow_DAgentToSection(sender, e, 0, Nothing)
    End Sub

    Public Sub OpenWindow_DAgent(ByVal sender As Object, ByVal e As System.EventArgs, ByVal AgentID As Integer)
        OpenWindow_DAgentToSection(sender, e, AgentID, Nothing)
    End Sub

    Public Function OpenWindow_DAgentToSection(ByVal sender As Object, ByVal e As System.EventArgs, ByVal AgentID As Integer, Optional ByVal section As String = Nothing) As Form
        Try
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.SystemAdmin) AndAlso AgentID = 0 Then
                MsgBox("Permission Denied.", MsgBoxStyle.Exclamation)
                Return Nothing
            End If
            Dim nKey As String = If(AgentID > 0, "Internal Monitor\Monitor - " & AgentID, "New Internal Monitor\New Internal Monitor")
            Dim frm As frmDAgents = ShowWindow(nKey, Function() New frmDAgents(0, AgentID), WindowSetting("Agents"), AgentID)
            If frm IsNot Nothing AndAlso Not String.IsNullOrEmpty(section) Then focusTabOnWindow(frm, section)
            Return frm
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_DAgent'.  Message: " & ex.Message)
        End Try
        Return Nothing
    End Function

    Friend Sub OpenWindow_ViewAgents(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The monitors of the selected client, location or computer; without a node, all of them.
        Dim Child As TreeNode = getSelectedNode(sender, e)
        Dim ComputerID As Integer = 0, LocationID As Integer = 0, ClientID As Integer = 0
        Dim nKey As String = "All Monitors"
        Try
            If Child IsNot Nothing AndAlso IsNumeric(Child.Tag) Then
                Select Case NodeDepth(Child.FullPath)
                    Case 2 : ClientID = CInt(Child.Tag)
                    Case 3 : LocationID = CInt(Child.Tag)
                    Case 4 : ComputerID = CInt(Child.Tag)
                End Select
                If ClientID + LocationID + ComputerID > 0 Then nKey = Child.Text & " (" & CInt(Child.Tag) & ") Monitors"
            End If
            ShowWindow(nKey, Function() New frmAgentsList(ClientID, LocationID, ComputerID), WindowSetting("Monitors"), ComputerID)
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_ViewAgents'.  Message: " & ex.Message)
        End Try
    End Sub

    Friend Sub OpenWindow_ViewAgentsList(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ShowWindow("All Monitors", Function() New frmAgentsList(0, 0, 0), WindowSetting("Monitors"), 0)
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_ViewAgentsList'.  Message: " & ex.Message)
        End Try
    End Sub

    Friend Sub OpenWindow_CustomCommands(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim CmdID As Integer = If(IsNewItemMenu(sender), 0, SelectedTagID(sender, e))
            Dim nKey As String = If(CmdID > 0, "Commands\Command - " & CmdID, "New Command\New Command")
            ShowWindow(nKey, Function() New frmCustomCommands(Me, CmdID), False, CmdID)
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_CustomCommands'.  Message: " & ex.Message)
        End Try
    End Sub

    Friend Sub OpenWindow_DistributedApps(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim AppID As Integer = If(IsNewItemMenu(sender), 0, SelectedTagID(sender, e))
            Dim nKey As String = If(AppID > 0, "Tools\Tool - " & AppID, "New Tool\New Tool")
            ShowWindow(nKey, Function() New frmDistributedApps(Me, AppID), False, AppID)
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_DistributedApps'.  Message: " & ex.Message)
        End Try
    End Sub

    Public Sub OpenWindow_Templates(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenWindow_Templates(sender, e, If(IsNewItemMenu(sender), 0, SelectedTagID(sender, e)), 0)
    End Sub

    Public Sub OpenWindow_Templates(ByVal sender As Object, ByVal e As System.EventArgs, ByVal TemplateID As Integer, ByVal ComputerID As Integer)
        OpenWindow_TemplatesToSection(sender, e, TemplateID, ComputerID, Nothing)
    End Sub

    Public Function OpenWindow_TemplatesToSection(ByVal sender As Object, ByVal e As System.EventArgs, ByVal TemplateID As Integer, ByVal ComputerID As Integer, Optional ByVal section As String = Nothing) As Form
        Try
            Dim nKey As String
            If ComputerID > 0 Then
                nKey = "ComputerConfig\Config " & getComputerName(ComputerID)
            ElseIf TemplateID > 0 Then
                nKey = "Templates\Template - " & TemplateID
            Else
                nKey = "New Template\New Template"
            End If
            Dim frm As frmTemplate = ShowWindow(nKey, Function() New frmTemplate(TemplateID, ComputerID), False, TemplateID)
            If frm IsNot Nothing AndAlso Not String.IsNullOrEmpty(section) Then focusTabOnWindow(frm, section)
            Return frm
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_Templates'.  Message: " & ex.Message)
        End Try
        Return Nothing
    End Function

    Public Sub OpenWindow_Schedule(ByVal sender As Object, ByVal e As System.EventArgs, ByVal ScheduleID As Integer)
        Try
            If ScheduleID = 0 AndAlso Not IsNewItemMenu(sender) Then ScheduleID = SelectedTagID(sender, e)
            Dim nKey As String = If(ScheduleID > 0, "frmSchedule\Schedule - " & ScheduleID, "New Schedule\New Schedule")
            ShowWindow(nKey, Function() New frmSchedule(ScheduleID), False, ScheduleID)
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_Schedule'.  Message: " & ex.Message)
        End Try
    End Sub

    Friend Sub OpenWindow_Reports(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenWindow_ViewReports("Reports\Reports")
    End Sub

    Public Sub OpenWindow_Search(ByVal searchString As String)
        OpenWindow_Search(searchString, modEnums.SearchCategory.Computers_Fast)
    End Sub

    ''' <summary>
    ''' The search window, searching searchString (if any) in the given category.
    ''' </summary>
    Public Sub OpenWindow_Search(ByVal searchString As String, ByVal category As modEnums.SearchCategory)
        Try
            Dim key As String = "TicketSearch\Search"
            Dim frm As frmDataMine
            If g_OpenWindows.List.ContainsKey(key) Then
                frm = CType(g_OpenWindows.List(key), frmDataMine)
                BringFormToFront(frm)
                If Not String.IsNullOrEmpty(searchString) Then frm.DoSearch(searchString, category)
            Else
                frm = ShowWindow(key, Function() New frmDataMine(searchString, category), WindowSetting("Search"), 0)
            End If
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_Search'.  Message: " & ex.Message)
        End Try
    End Sub

    Public Sub OpenWindow_History(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The history of the selected client (depth 2), location (3) or computer (4).
        Try
            Dim Child As TreeNode = getSelectedNode(sender, e)
            If Child Is Nothing OrElse Not IsNumeric(Child.Tag) Then Exit Sub
            Dim type As HistoryTable
            Select Case NodeDepth(Child.FullPath)
                Case 2 : type = HistoryTable.Client
                Case 3 : type = HistoryTable.Location
                Case Else : type = HistoryTable.Computer
            End Select
            Dim id As Integer = CInt(Child.Tag)
            ShowWindow("HISTORY\" & Child.Text & " History", Function() New frmHistory(id, type, ""), WindowSetting("History"), id)
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_History'.  Message: " & ex.Message)
        End Try
    End Sub

    Friend Sub OpenWindow_Asset(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim AssetID As Integer = SelectedTagID(sender, e)
            ShowWindow("Assets\Asset - " & AssetID, Function() New frmAsset(AssetID), False, AssetID)
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_Asset'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a link: in the built-in browser, or (inDefaultBrowser) in the system's browser.
    ''' </summary>
    Public Sub OpenWindow_Link(ByVal url As String, ByVal e As System.EventArgs, ByVal inDefaultBrowser As Boolean)
        Try
            If String.IsNullOrEmpty(url) Then Exit Sub
            If inDefaultBrowser Then
                g_WindowOpener.WebsiteInDefaultBrowser(url)
            Else
                g_WindowOpener.EvvaLinBrowserWindow(url, False)
            End If
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_Link'.  Message: " & ex.Message)
        End Try
    End Sub

    Friend Sub OpenWindow_HUD(ByVal sender As Object, ByVal e As System.EventArgs, ByVal HudID As Integer)
        Try
            If HudID < 1 Then Exit Sub
            ShowWindow("Heads Up Display\HUD - " & HudID, Function() New frmHUD(HudID), WindowSetting("HUD"), HudID)
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_HUD'.  Message: " & ex.Message)
        End Try
    End Sub

    Friend Sub OpenWindow_userdash()
        Try
            ShowWindow("Tech Center", Function() New frmUserDash(), True, 0)
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_userdash'.  Message: " & ex.Message)
        End Try
    End Sub

    Friend Sub OpenWindow_TicketWizard(ByVal PhoneNumber As String, ByVal ComputerOrContactID As Integer)
        Try
            If g_OpenWindows.List.ContainsKey("GettingStarted\Getting Started") Then Exit Sub
            ShowWindow("TicketWizard\Ticket Wizard", Function() New frmTicketWizard(PhoneNumber), WindowSetting("TicketWizard"), ComputerOrContactID)
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_TicketWizard'.  Message: " & ex.Message)
        End Try
    End Sub

    Friend Sub OpenWindow_GettingStarted()
        Try
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.SystemSettings) Then
                MsgBox("Permission Denied.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            ShowWindow("GettingStarted\Getting Started", Function() New frmGetStarted(), False, 0)
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_GettingStarted'.  Message: " & ex.Message)
        End Try
    End Sub

    Friend Sub OpenWindow_DeployWizard()
        Try
            If g_OpenWindows.List.ContainsKey("GettingStarted\Getting Started") Then Exit Sub
            ShowWindow("AppWizard\Deploy Wizard", Function() New frmDeployWizard(), WindowSetting("AgentWizard"), 0)
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_DeployWizard'.  Message: " & ex.Message)
        End Try
    End Sub

    Friend Sub OpenWindow_DatabaseRestore()
        Try
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.SystemAdmin) Then
                MsgBox("Permission Denied.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            ShowWindow("Database Restore\Database Restore Utility", Function() New frmDatabaseRestore(), False, 0)
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_DatabaseRestore'.  Message: " & ex.Message)
        End Try
    End Sub

    Friend Sub OpenWindow_LanguagePackEditor(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ShowWindow("Language Pack Editor", Function() New LanguagePackEditor(), False, 0)
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> OpenWindow_LanguagePackEditor'.  Message: " & ex.Message)
        End Try
    End Sub

    Friend Sub OpenWindow_PermissionsManager(ByVal sender As Object, ByVal e As System.EventArgs)
        g_WindowOpener.UserClassManager()
    End Sub

    Friend Sub OpenWindow_PatchManger()
        g_WindowOpener.PatchManager()
    End Sub

    Friend Sub OpenWindow_Quotes(ByVal sender As Object, ByVal e As System.EventArgs)
        g_WindowOpener.LegacyQuoteRequest()
    End Sub

    Friend Sub OpenWindow_Parts(ByVal sender As Object, ByVal e As System.EventArgs)
        g_WindowOpener.LegacyPartsOnOrder()
    End Sub

    ''' <summary>
    ''' The e-mail settings of the server (evvalin:configmail).
    ''' </summary>
    Friend Sub OpenWindow_Mail()
        g_WindowOpener.Configuration("Config", "Mail")
    End Sub

    ''' <summary>
    ''' The redirector settings (evvalin:configredir).
    ''' </summary>
    Friend Sub OpenWindow_Redir()
        g_WindowOpener.Configuration("Redirectors", "General")
    End Sub

#End Region

End Class
