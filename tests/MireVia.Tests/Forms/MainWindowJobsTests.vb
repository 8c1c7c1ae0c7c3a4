Imports System.Reflection
Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' The main window's jobs as the user reaches them: a second instance's link, Log off answered No, the tree's
''' right-click menus, Show IDs, the NOC button, the navigation panes, the captions, Add Timer,
''' a computer's monitors and the clients pane.
''' </summary>
<Collection("Forms")>
Public Class MainWindowJobsTests
    Implements IDisposable
    Private ReadOnly m_Localizer As EvvaLin.Interfaces.Localization.ILocalizationService = EvvaLin.Interfaces.Localization.FormLocalizer.LocalizationService
    Private Const ClientId As Integer = 921101, LocationId As Integer = 921201, ComputerId As Integer = 921301, OtherComputerId As Integer = 921302

    Public Sub New()
        SignInForForms()
        ' The window's texts come from the localization service StartMe sets.
        EvvaLin.Interfaces.Localization.FormLocalizer.LocalizationService = Localization.LocalizationService.Instance
        Run("DELETE FROM clients WHERE ClientID=@p0", ClientId)
        Run("DELETE FROM locations WHERE LocationID=@p0", LocationId)
        Run("DELETE FROM computers WHERE ComputerID IN (@p0,@p1)", ComputerId, OtherComputerId)
        Run("DELETE FROM agents WHERE ComputerID IN (@p0,@p1)", ComputerId, OtherComputerId)
        Run("INSERT INTO clients (ClientID, Name) VALUES (@p0, 'mwj client')", ClientId)
        Run("INSERT INTO locations (LocationID, ClientID, Name) VALUES (@p0, @p1, 'mwj location')", LocationId, ClientId)
        Run("INSERT INTO computers (ComputerID, ClientID, LocationID, Name, OS, LastContact) VALUES (@p0, @p1, @p2, 'mwj-pc', 'Microsoft Windows 10', NOW()), (@p3, @p1, @p2, 'mwj-other', 'Microsoft Windows 10', NOW())", ComputerId, ClientId, LocationId, OtherComputerId)
        Run("DELETE FROM usersec WHERE UserID=@p0 AND ClientID=@p1", modMain.g_Permissions.User.UserID, ClientId)
        Run("INSERT INTO usersec (UserID, ClientID, ComputerID, Permission) VALUES (@p0, @p1, 0, 0), (@p0, @p1, @p2, 0), (@p0, @p1, @p3, 0)", modMain.g_Permissions.User.UserID, ClientId, ComputerId, OtherComputerId)
        Run("UPDATE cachecontrol SET Clients=DATE_ADD(NOW(6), INTERVAL 1 SECOND), Locations=DATE_ADD(NOW(6), INTERVAL 1 SECOND), Computers=DATE_ADD(NOW(6), INTERVAL 1 SECOND)")
        Run("INSERT INTO agents (ComputerID, ClientID, Name, CheckAction, `Where`, `interval`) VALUES (@p0, @p1, 'mwj ping', 1, '127.0.0.1', 300), (@p2, @p1, 'mwj other ping', 1, '127.0.0.1', 300)", ComputerId, ClientId, OtherComputerId)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        EvvaLin.Interfaces.Localization.FormLocalizer.LocalizationService = m_Localizer
    End Sub

    Private Shared Sub Invoke(main As frmMain, name As String, ParamArray args() As Object)
        GetType(frmMain).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(main, args)
    End Sub

    Private Shared Function NewMain() As frmMain
        Dim main As New frmMain()
        modMain.objFrmMain = main
        ' frmMain_Load points the window's connection at the main back channel.
        GetType(frmMain).GetField("objDB", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(main, modMain.objdbMain)
        Return main
    End Function

    Private Shared Sub Pump(until As Func(Of Boolean))
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until until() OrElse sw.ElapsedMilliseconds > 8000
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>Clients \ client \ location \ computer, as the tree holds them.</summary>
    Private Shared Function ComputerNode(main As frmMain) As TreeNode
        Dim clients As TreeNode = main.treeMain.Nodes.Add(EvvaLin.Interfaces.Localization.FormLocalizer.GetString("Global.Clients"))
        Dim client As TreeNode = clients.Nodes.Add("mwj client")
        client.Tag = ClientId
        Dim location As TreeNode = client.Nodes.Add("mwj location")
        location.Tag = LocationId
        Dim computer As TreeNode = location.Nodes.Add("mwj-pc")
        computer.Tag = ComputerId
        Return computer
    End Function

    ''' <summary>
    ''' A right click on a node (the node is selected; the click lands on no other node); the menu
    ''' it builds is then the one shown on the tree (its SourceControl, which showing it sets).
    ''' </summary>
    Private Shared Sub RightClick(main As frmMain, node As TreeNode)
        main.treeMain.SelectedNode = node
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main.treeMain, {New MouseEventArgs(MouseButtons.Right, 1, -500, -500, 0)})
        ShownOn(TreeMenu(main), main.treeMain)
    End Sub

    Private Shared Function TreeMenu(main As frmMain) As ContextMenu
        Return main.treeMain.ContextMenu
    End Function

    <Fact>
    Public Sub SecondInstanceLink_IsReadByTheMailTimer()
        Using main As frmMain = NewMain()
            Dim handle As IntPtr = main.Handle
            modMain.sSock = New clsUDP(41999)
            Try
                modMain.SendMail("evvalin:open?clientid=" & ClientId, 0)
                Pump(Function() modMain.sSock.Available > 0)
                Assert.True(modMain.sSock.Available > 0)
                main.tmMail.Enabled = True
                Pump(Function() modMain.sSock.Available = 0)
                Assert.Equal(0, modMain.sSock.Available)
            Finally
                main.tmMail.Enabled = False
                modMain.sSock.Close()
                modMain.sSock = Nothing
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub LogOff_AnsweredNo_KeepsTheWindowAndLeavesNoLogOffPending()
        Using main As frmMain = NewMain(), closer As New DialogCloser(DialogResult.No)
            Dim handle As IntPtr = main.Handle
            main.MainMenu_LogOff.PerformClick()
            Assert.Equal(1, closer.Closed)
            Assert.False(main.IsDisposed)
            Assert.False(modMain.g_bLogOut)
        End Using
    End Sub

    <Fact>
    Public Sub RightClick_ClientAndComputer_OpenTheirMenusWithTheCommands()
        Using main As frmMain = NewMain()
            Dim computer As TreeNode = ComputerNode(main)
            RightClick(main, computer.Parent.Parent)
            Assert.Contains(main.mnuCommands, TreeMenu(main).MenuItems.Cast(Of MenuItem)())
            Dim clientsMenu As MenuItem = TreeMenu(main).MenuItems(0)
            Assert.True(clientsMenu.Enabled)
            Assert.True(clientsMenu.MenuItems(0).Enabled)
            Assert.Equal(9, main.mnuCommands.MenuItems.Count) ' eight sections and Probe Commands
            Assert.False(main.mnuCommands.MenuItems(1).MenuItems(1).Enabled)

            RightClick(main, computer)
            Dim fasTalk As MenuItem = main.mnuCommands.MenuItems(1).MenuItems(1)
            Assert.Equal("FasTalk", fasTalk.Text)
            Assert.True(fasTalk.Enabled)
            Assert.Equal(CInt(modEnums.RemoteCommandIDs.FastTalk), CInt(fasTalk.Tag))
            Assert.Contains("Monitors", TreeMenu(main).MenuItems.Cast(Of MenuItem)().Select(Function(m) m.Text))
        End Using
    End Sub

    <Fact>
    Public Sub RightClick_Computer_ItsFasTalkItemQueuesFastTalkForItAlone()
        modMain.objConfig.Properties("ltuser_showtips") = "False"
        Run("DELETE FROM commands WHERE ComputerID IN (@p0,@p1)", ComputerId, OtherComputerId)
        Using main As frmMain = NewMain()
            ' The tree sits in the navigation pane, as frmMain_Load puts it.
            main.navMain.Panel_ViewAll.Controls.Add(main.treeMain)
            RightClick(main, ComputerNode(main))
            TreeMenu(main).MenuItems.Cast(Of MenuItem)().First(Function(m) m.Text = "FasTalk").PerformClick()
        End Using
        Assert.Equal(CInt(modEnums.RemoteCommandIDs.FastTalk).ToString(), Convert.ToString(Run("SELECT GROUP_CONCAT(Command) FROM commands WHERE ComputerID IN (@p0,@p1)", ComputerId, OtherComputerId)))
        Run("DELETE FROM commands WHERE ComputerID IN (@p0,@p1)", ComputerId, OtherComputerId)
    End Sub

    <Fact>
    Public Sub ShowIDs_AddsTheIdToTheTreeLabels()
        Using main As frmMain = NewMain()
            Invoke(main, "FillStaticNodes")
            main.refreshNodes(True, False)
            Dim label As Func(Of String) = Function() main.treeMain.Nodes.Cast(Of TreeNode)().SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)()).Where(Function(n) CStr(n.Tag) = CStr(ClientId)).Select(Function(n) n.Text).FirstOrDefault()
            Dim before As String = label()
            main.ToolsMenu_ShowIDs.PerformClick()
            Try
                Assert.Equal(before & " (" & ClientId & ")", label())
            Finally
                main.ToolsMenu_ShowIDs.PerformClick()
            End Try
            Assert.Equal(before, label())
        End Using
    End Sub

    <Fact>
    Public Sub NocButton_OpensTheNocDashboard()
        Run("DELETE FROM hudmain WHERE Name='NOC'")
        Dim hudId As Integer = CInt(Run("INSERT INTO hudmain (Name, WindowTitle, SectionType, Section1HW, Section2HW, Enabled, GUID) VALUES ('NOC', 'NOC', 1, '.5', '.5', 1, UUID()); SELECT LAST_INSERT_ID()"))
        Run("UPDATE cachecontrol SET Huds=DATE_ADD(NOW(6), INTERVAL 1 SECOND)")
        modMain.objCache.ReloadCache(modMain.objdbfrm)
        Using main As frmMain = NewMain()
            Invoke(main, "fillHUDS", modMain.objdbMain)
            main.btnNOC.PerformClick()
            Dim hud As Form = modMain.g_OpenWindows.List.Values.OfType(Of Form)().FirstOrDefault(Function(f) CStr(f.Tag).EndsWith("HUD - " & hudId))
            Assert.NotNull(hud)
            hud.Close()
        End Using
        Run("DELETE FROM hudmain WHERE HudID=@p0", hudId)
    End Sub

    <Fact>
    Public Sub NavigationPanes_HaveTheirButtons_AndTheBuiltInMenuItsGroups()
        Using main As frmMain = NewMain()
            GetType(UserControl).GetMethod("OnLoad", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main.navMain, {EventArgs.Empty})
            Dim buttons = main.navMain.navButtons.tsMain.Items.Cast(Of ToolStripItem)().Concat(main.navMain.navButtons.tsOverflow.Items.Cast(Of ToolStripItem)()).Select(Function(b) b.Name).ToList()
            For Each name In {"btnNavigationMenus", "btnViewAll", "btnDataViews", "btnTickets", "btnClients", "btnClientSummary", "btnAlerts", "btnGroups", "btnSensors", "btnShortcuts"}
                Assert.Contains(name, buttons)
            Next
        End Using
        Dim saved As Object = Run("SELECT NavigationMenu FROM controlcenterconfig LIMIT 1")
        Run("UPDATE users_extend SET NavigationMenu=NULL WHERE UserID=@p0", modMain.g_Permissions.User.UserID)
        Run("UPDATE controlcenterconfig SET NavigationMenu=NULL")
        Try
            Using menu As New ucDevXNavigationMenu()
                menu.LoadMenus(False)
                Dim favorites = menu.navMain.Groups.Cast(Of DevExpress.XtraNavBar.NavBarGroup)().First(Function(g) g.Name = "mnuFavorites")
                Assert.Contains("Tech Center", favorites.ItemLinks.Cast(Of DevExpress.XtraNavBar.NavBarItemLink)().Select(Function(l) l.Item.Caption))
            End Using
        Finally
            Run("UPDATE controlcenterconfig SET NavigationMenu=@p0", saved)
        End Try
    End Sub

    <Fact>
    Public Sub NavigationMenu_SavesAnAccentedCaptionAsWritten()
        Dim userId As Integer = modMain.g_Permissions.User.UserID
        If CInt(Run("SELECT COUNT(*) FROM users_extend WHERE UserID=@p0", userId)) = 0 Then Run("INSERT INTO users_extend (UserID) VALUES (@p0)", userId)
        Dim saved As Object = Run("SELECT NavigationMenu FROM users_extend WHERE UserID=@p0", userId)
        Try
            Using menu As New ucDevXNavigationMenu()
                menu.LoadMenus(False)
                menu.navMain.Groups(0).Caption = "mwj Büro"
                menu.SaveMenus(True)
            End Using
            Assert.Contains("""mwj Büro""", Compression.GUnZip(CStr(Run("SELECT NavigationMenu FROM users_extend WHERE UserID=@p0", userId))))
        Finally
            Run("UPDATE users_extend SET NavigationMenu=@p1 WHERE UserID=@p0", userId, saved)
        End Try
    End Sub

    <Fact>
    Public Sub Captions_ReadTheDefaultLanguage()
        Run("UPDATE users_extend SET Status=1 WHERE UserID=@p0", modMain.g_Permissions.User.UserID)
        If CInt(Run("SELECT COUNT(*) FROM users_extend WHERE UserID=@p0", modMain.g_Permissions.User.UserID)) = 0 Then
            Run("INSERT INTO users_extend (UserID, Status) VALUES (@p0, 1)", modMain.g_Permissions.User.UserID)
        End If
        Using main As frmMain = NewMain()
            main.UpdateFormMainTechStatus()
            Assert.Equal("In the Office", main.StatusMenu.Text)
            Invoke(main, "FillStaticNodes")
            Dim operations = main.treeMain.Nodes.Cast(Of TreeNode)().SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)()).Select(Function(n) n.Text).ToList()
            Assert.Contains("Tech Center", operations)
            Assert.Contains("Quote Requests", operations)
        End Using
    End Sub

    <Fact>
    Public Sub AddTimer_SavesTheTimerOfTheChosenTicket()
        Dim userId As Integer = modMain.g_Permissions.User.UserID
        Run("DELETE FROM timers WHERE UserID=@p0", userId)
        Run("DELETE FROM tickets WHERE Subject='mwj ticket'")
        Dim ticketId As Integer = CInt(Run("INSERT INTO tickets (ClientID, Subject, Status, UserID, StartedDate) VALUES (@p0, 'mwj ticket', 2, @p1, NOW()); SELECT LAST_INSERT_ID()", ClientId, userId))
        Using main As frmMain = NewMain(), driver As New Timer With {.Interval = 200}
            modMain.g_Timers = New clsTimers(main.TimersMenu)
            AddHandler driver.Tick, Sub()
                                        Dim dlg = Application.OpenForms.OfType(Of frmTimerDialog)().FirstOrDefault(Function(f) f.Modal)
                                        If dlg Is Nothing Then Return
                                        driver.Stop()
                                        dlg.BeginInvoke(Sub()
                                                            dlg.cbxTicket.SelectedIndex = dlg.cbxTicket.Items.Cast(Of Object)().ToList().FindIndex(Function(i) CStr(i).EndsWith(vbNullChar & ticketId))
                                                            dlg.txtMinutes.Text = "25"
                                                            dlg.txtNotes.Text = "Replaced the toner"
                                                            dlg.btnSave.PerformClick()
                                                        End Sub)
                                    End Sub
            driver.Start()
            main.TimersMenu_AddTimer.PerformClick()
            Assert.Equal("1|25|0|Replaced the toner", CStr(Run("SELECT CONCAT(COUNT(*),'|',MAX(Minutes),'|',MAX(Running),'|',MAX(Notes)) FROM timers WHERE UserID=@p0 AND TicketID=@p1", userId, ticketId)))
            Assert.Contains(main.TimersMenu.MenuItems.Cast(Of MenuItem)(), Function(m) m.Text.StartsWith("#" & ticketId & " mwj ticket"))
        End Using
        Run("DELETE FROM timers WHERE UserID=@p0", userId)
        Run("DELETE FROM tickets WHERE TicketID=@p0", ticketId)
    End Sub

    <Fact>
    Public Sub TreeRefresh_AComputerNewAtAnOpenLocation_GetsItsNode()
        Using main As frmMain = NewMain()
            Invoke(main, "FillStaticNodes")
            Dim location As TreeNode = main.treeMain.Nodes(5).Nodes.Add("mwj client").Nodes.Add("mwj location")
            location.Tag = LocationId
            modMain.objCache.AddNode(LocationId, clsCache.NodeType.Locations, location)
            ' the location as the user opened it, before its second computer checked in
            Run("DELETE FROM computers WHERE ComputerID=@p0", OtherComputerId)
            modMain.objCache.SavedNodes.Remove(OtherComputerId + 0.3)
            main.FillLocationNode(location, LocationId)
            location.Expand()
            Run("INSERT INTO computers (ComputerID, ClientID, LocationID, Name, OS, LastContact) VALUES (@p0, @p1, @p2, 'mwj-other', 'Microsoft Windows 10', NOW())", OtherComputerId, ClientId, LocationId)
            main.UpdateClientNodes(modMain.objdbMain)
            Assert.Contains(location.Nodes.Cast(Of TreeNode)(), Function(n) n.Text.StartsWith("mwj-other") AndAlso CInt(n.Tag) = OtherComputerId)
        End Using
    End Sub

    <Fact>
    Public Sub GroupNode_ListsItsDevices_AlsoOneWithNoLocation()
        Const GroupId As Integer = 921401
        Run("DELETE FROM subgroupsnetworkdevices WHERE groupID=@p0", GroupId)
        Run("DELETE FROM networkdevices WHERE DeviceID IN (921501, 921502)")
        Run("INSERT INTO networkdevices (DeviceID, LocationID, Name) VALUES (921501, @p0, 'mwj switch'), (921502, 0, 'mwj printer')", LocationId)
        Run("INSERT INTO subgroupsnetworkdevices (groupID, deviceID) VALUES (@p0, 921501), (@p0, 921502)", GroupId)
        Try
            Using main As frmMain = NewMain()
                Dim group As New TreeNode("mwj group") With {.Tag = GroupId}
                main.FillGroupNode(group, GroupId)
                Assert.Equal({"921501", "921502"}, group.Nodes.Cast(Of TreeNode)().Select(Function(n) CStr(n.Tag)).OrderBy(Function(t) t).ToArray())
            End Using
        Finally
            Run("DELETE FROM subgroupsnetworkdevices WHERE groupID=@p0", GroupId)
            Run("DELETE FROM networkdevices WHERE DeviceID IN (921501, 921502)")
        End Try
    End Sub

    <Fact>
    Public Sub ComputerMonitors_ListOnlyThatComputersMonitors()
        Using main As frmMain = NewMain()
            RightClick(main, ComputerNode(main))
            Dim monitorsMenu As MenuItem = TreeMenu(main).MenuItems.Cast(Of MenuItem)().First(Function(m) m.Text = "Monitors")
            monitorsMenu.MenuItems(0).PerformClick()
            Dim list As frmAgentsList = modMain.g_OpenWindows.List.Values.OfType(Of frmAgentsList)().Single()
            Try
                Pump(Function() list.lstNetworkMonitors.Items.Count > 0)
                Dim names = list.lstNetworkMonitors.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToList()
                Assert.Single(names)
                Assert.Contains("mwj ping", names(0))
            Finally
                list.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ClientsPane_ShowsOnlyThePreferredClients()
        Dim saved As List(Of Integer) = modMain.g_Permissions.User.PreferredClients
        Using main As frmMain = NewMain()
            Dim clients As TreeNode = main.treeMain.Nodes.Add("node_Clients", "Clients")
            clients.Nodes.Add("mwj client").Tag = ClientId
            clients.Nodes.Add("mwj short client").Tag = ClientId \ 10
            modMain.g_Permissions.User.PreferredClients = New List(Of Integer) From {ClientId}
            Try
                Dim btn As ToolStripItem = main.navMain.navButtons.btnClients
                GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(btn.Owner, {New ToolStripItemClickedEventArgs(btn)})
                Dim pane As TreeView = CType(main.navMain.Panel_Clients.Controls(0), TreeView)
                Assert.Equal({CStr(ClientId)}, pane.Nodes("node_Clients").Nodes.Cast(Of TreeNode)().Select(Function(n) CStr(n.Tag)).ToArray())
            Finally
                modMain.g_Permissions.User.PreferredClients = saved
            End Try
        End Using
    End Sub
End Class
