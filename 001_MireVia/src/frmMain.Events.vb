' Handlers of the main window's menu items, tool bar buttons and timers that had none, and the
' small tree/menu helpers the other frmMain parts call.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Menus"

    Private Sub menuHelp_GettingStartedWizard_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HelpMenu_GettingStartedWizard.Click
        OpenWindow_GettingStarted()
    End Sub

    Private Sub menuHelp_PluginManager_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HelpMenu_PluginManager.Click
        g_WindowOpener.PluginManager()
    End Sub

    Private Sub menuHelp_ShowTips_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HelpMenu_ShowTips.Click
        OpenTips()
    End Sub

    ''' <summary>
    ''' Zips the Control Center's log files and opens the bug submission page, so the user can
    ''' attach the archive.
    ''' </summary>
    Private Sub menuHelp_SubmitLogs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HelpMenu_SubmitLogs.Click
        Try
            Dim logFolder As String = IO.Path.GetDirectoryName(Application.ExecutablePath)
            Dim zipName As String = IO.Path.Combine(IO.Path.GetTempPath(), "ControlCenterLogs_" & Now.ToString("yyyyMMddHHmmss") & ".zip")
            Using zip As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(IO.File.Create(zipName))
                For Each logFile As String In IO.Directory.GetFiles(logFolder, "*.log")
                    zip.PutNextEntry(New ICSharpCode.SharpZipLib.Zip.ZipEntry(IO.Path.GetFileName(logFile)))
                    Using fs As New IO.FileStream(logFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                        fs.CopyTo(zip)
                    End Using
                    zip.CloseEntry()
                Next
            End Using
            MessageBox.Show("The logs were saved to " & zipName & ". Please attach this file to your report.", "Submit Logs", MessageBoxButtons.OK, MessageBoxIcon.Information)
            OpenWindow_Link(objConfig.Prop("CCURLBugSubmit", "http://support.vendor.example/bugreport"), Nothing, False)
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> SubmitLogs'.  Message: " & ex.Message)
        End Try
    End Sub

    Private Sub menuMain_ClientSummary_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MainMenu_ClientSummary.Click
        Try
            Dim nKey As String = "ClientSummary\Client Summary"
            ShowWindow(nKey, Function() New frmClientSummmary(), False, 0)
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> ClientSummary'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The script manager is a user control: it opens docked in a window of its own.
    ''' </summary>
    Private Sub menuMain_ScriptManager_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MainMenu_ScriptManager.Click
        Try
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.OpenScripts) Then
                MsgBox("Permission Denied.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            ShowWindow("Scripts\Script Manager", Function()
                                                     Dim frm As New Form With {.Text = "Script Manager", .Size = New Size(900, 600)}
                                                     frm.Controls.Add(New ucScriptManager With {.Dock = DockStyle.Fill})
                                                     Return frm
                                                 End Function, False, 0)
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> ScriptManager'.  Message: " & ex.Message)
        End Try
    End Sub

    Private Sub menuMain_TicketWizard_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MainMenu_TicketWizard.Click
        OpenWindow_TicketWizard("", 0)
    End Sub

    Private Sub menuTools_Import_XMLExpansion_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuTools_Import_XMLExpansion.Click
        g_WindowOpener.Import(modEnums.ImportType.XmlExpansion)
        refreshNodes(True, True)
    End Sub

    Private Sub menuTools_ChangeSystemPassword_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolsMenu_ChangeSystemPassword.Click
        g_WindowOpener.ChangeSystemPassword()
    End Sub

    Private Sub menuTools_PermissionsManager_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolsMenu_PermissionsManager.Click
        OpenWindow_PermissionsManager(sender, e)
    End Sub

    Private Sub menuTools_QuickConnect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolsMenu_QuickConnect.Click
        OpenWindow_QuickConnect(sender, e)
    End Sub

    Private Sub menuTools_RefreshNavigationTree_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolsMenu_RefreshNavigationTree.Click
        refreshNodes()
    End Sub

    Private Sub menuTools_ReloadNavigationTree_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolsMenu_ReloadNavigationTree.Click
        refreshNodes(True, False)
    End Sub

    Private Sub menuTools_ReloadSystemCache_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolsMenu_ReloadSystemCache.Click
        Try
            setStatus("Reloading System Cache")
            ' As FullReloadSystemCacheCommand does: without the loaded dates every part reloads.
            objCache.CurrentCacheDates = Nothing
            objCache.ReloadCache(objDB)
            refreshNodes(True, True)
            setStatus()
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> ReloadSystemCache'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A new timer (the timer dialog with no timer), kept as the dialog asks; the timers menus follow.
    ''' </summary>
    Private Sub menuTimers_AddTimer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TimersMenu_AddTimer.Click
        g_Timers.TimersClick(sender, e)
        refreshTimers()
    End Sub

    Private Sub menuTools_Reporting_ReportManager_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolsMenu_Reporting_ReportManager.Click
        OpenWindow_ReportManager(sender, e)
    End Sub

#End Region

#Region "Tool bar"

    ''' <summary>
    ''' Ctrl+click reloads the tree with the cache, Shift+click reloads it, a plain click refreshes it.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRefresh.Click
        ShowTipToUser("TreeRefresh", My.Resources.tipTreeRefresh)
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
            refreshNodes(True, True)
        ElseIf (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
            refreshNodes(True, False)
        Else
            refreshNodes()
        End If
    End Sub

    ''' <summary>
    ''' The main window's navigation holds every pane (navMain_ToolStrip_ItemClicked fills each),
    ''' so the pane buttons ucNavigation_Load takes off for the kind of navigation come back.
    ''' </summary>
    Private Sub navMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles navMain.Load
        With navMain.navButtons
            .tsMain.Items.AddRange(New ToolStripItem() {.btnDataViews, .btnTickets, .btnClients, .btnClientSummary, .btnAlerts, .btnGroups, .btnSensors, .btnShortcuts})
            .RedrawButtons()
        End With
    End Sub

    ''' <summary>
    ''' Opens the NOC dashboard, the "NOC" item fillHUDS puts into the Dashboards menu.
    ''' </summary>
    Private Sub btnNOC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNOC.Click
        For Each mi As MenuItem In DashboardsMenu.MenuItems
            If mi.Text = EvvaLin.Interfaces.Localization.FormLocalizer.GetString("DashboardsMenu_NOC.Text") Then
                mi.PerformClick()
                Exit For
            End If
        Next
    End Sub

    Private Sub btnLTNews_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLTNews.Click
        OpenWindow_LTNewsFeed()
    End Sub

    Private Sub btnMyTickets_ButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnMyTickets.ButtonClick
        OpenWindow_Tickets(sender, e, g_Permissions.User.UserID)
    End Sub

    Private Sub btnMyTimers_ButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnMyTimers.ButtonClick
        OpenWindow_TimeSheet(Nothing, Nothing, g_Permissions.User.UserID)
    End Sub

    Private Sub labelSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles labelSearch.Click
        OpenWindow_Search(txtSearch.Text.Trim())
    End Sub

    Private Sub txtSearch_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtSearch.KeyUp
        If e.KeyCode = Keys.Enter AndAlso txtSearch.Text.Trim().Length > 0 Then
            OpenWindow_Search(txtSearch.Text.Trim())
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' F1 opens the help, F5 refreshes the tree (Ctrl+F5 reloads it).
    ''' </summary>
    Private Sub frmMain_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.F1
                OpenHelp("frmMain")
            Case Keys.F5
                If e.Control Then refreshNodes(True, True) Else refreshNodes()
        End Select
    End Sub

#End Region

#Region "Timers"

    ''' <summary>
    ''' Reads the evvalin: requests that another instance sent to this one (SendMail: "0420" and
    ''' the request, to the UDP socket sSock) and carries them out (ProcessMessages).
    ''' </summary>
    Private Sub tmMail_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmMail.Elapsed
        Try
            Do While sSock IsNot Nothing AndAlso sSock.Available <> 0
                Dim endpoint As New System.Net.IPEndPoint(System.Net.IPAddress.Any, 0)
                Dim Mail As String = System.Text.Encoding.GetEncoding(1252).GetString(sSock.Receive(endpoint))
                If Mail.StartsWith("0420") Then ProcessMessages(Mail.Substring(4))
            Loop
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> tmMail_Elapsed'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the status of the expanded client nodes and the counts on the My Tickets and
    ''' My Timers buttons.
    ''' </summary>
    Friend Sub tmRefresh_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmRefresh.Elapsed
        Try
            If objdbtmr Is Nothing OrElse g_Permissions Is Nothing Then Exit Sub
            UpdateClientNodes()
            Dim tickets As Integer = CountForUser("SELECT COUNT(*) FROM Tickets WHERE Status=2 AND UserID=@uid")
            btnMyTickets.Text = If(tickets > 0, "My Tickets (" & tickets & ")", "My Tickets")
            Dim timers As Integer = CountForUser("SELECT COUNT(*) FROM Timers WHERE UserID=@uid AND Running=1")
            btnMyTimers.Text = If(timers > 0, "My Timers (" & timers & ")", "My Timers")
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> tmRefresh_Elapsed'.  Message: " & ex.Message)
        End Try
    End Sub

#End Region

#Region "Helpers"

    ''' <summary>
    ''' Runs a COUNT query whose @uid is the signed-in user, on the timer's connection.
    ''' </summary>
    Private Function CountForUser(ByVal sql As String) As Integer
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = sql}
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@uid", g_Permissions.User.UserID.ToString()))
        Return CInt(Val(objdbtmr.ParameterizedScalar(query, "0")))
    End Function

    ''' <summary>
    ''' Without a text: the counts of computers, clients and locations the user can see.
    ''' </summary>
    Public Sub setStatus()
        setStatus(m_ComputerCount & " Computers, " & m_ClientCount & " Clients, " & m_LocationCount & " Locations")
    End Sub

    ''' <summary>
    ''' Turns the display of object IDs in the tree on or off, stores it and rebuilds every node
    ''' (SuperRefresh: a refresh rebuilds only the sections whose cache dates changed).
    ''' </summary>
    Private Sub toggleIDs()
        bShowIDs = Not bShowIDs
        modMain.RegTech.SetValue("ShowIDs", bShowIDs)
        SuperRefresh()
    End Sub

    ''' <summary>
    ''' Reloads the Timers menu and the My Timers drop-down from the user's timers.
    ''' </summary>
    Friend Sub refreshTimers()
        Try
            If g_Timers IsNot Nothing Then g_Timers.RefreshMenus(objDB)
            btnMyTimers.DropDownItems.Clear()
            For Each mi As MenuItem In TimersMenu.MenuItems
                If mi.Text = "-" OrElse mi Is TimersMenu_AddTimer Then Continue For
                Dim item As MenuItem = mi
                btnMyTimers.DropDownItems.Add(mi.Text, Nothing, Sub(s, ev) item.PerformClick())
            Next
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> refreshTimers'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A section of the tree's Commands menu from pairs of text and agent command: sendCommand
    ''' queues the command number the item's Tag holds ("-" is a divider).
    ''' </summary>
    Private Function CommandSection(ByVal text As String, ByVal ParamArray commands() As Object) As MenuItem
        Dim section As New MenuItem(text)
        For i As Integer = 0 To commands.Length - 2 Step 2
            If CStr(commands(i)) = "-" Then
                section.MenuItems.Add("-")
            Else
                section.MenuItems.Add(New MenuItem(CStr(commands(i)), AddressOf modCommands.sendCommand) With {.Tag = CInt(commands(i + 1))})
            End If
        Next
        Return section
    End Function

    ''' <summary>
    ''' Disables each item of a tree menu; buildMenu enables what the node allows (the menu
    ''' itself stays open to them).
    ''' </summary>
    Private Sub disableMenu(ByVal menu As MenuItem)
        If menu Is Nothing Then Exit Sub
        For Each mi As MenuItem In menu.MenuItems
            mi.Enabled = False
        Next
    End Sub

#End Region

End Class
