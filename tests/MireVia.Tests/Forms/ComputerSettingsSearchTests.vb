Imports System.Reflection
Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' A computer's own settings (the computer menu's Edit Config) saved and reopened, the Advanced
''' tab's network-device search on a field of a related table, a group's system check kept under
''' the number its readers give it, and a contact that opens and saves its state.
''' </summary>
<Collection("Forms")>
Public Class ComputerSettingsSearchTests
    Implements IDisposable
    Private ReadOnly m_Localizer As EvvaLin.Interfaces.Localization.ILocalizationService = EvvaLin.Interfaces.Localization.FormLocalizer.LocalizationService
    Private Const ClientId As Integer = 929101, OtherClientId As Integer = 929102, LocationId As Integer = 929201, OtherLocationId As Integer = 929202
    Private Const ComputerId As Integer = 929301, DeviceId As Integer = 929401, OtherDeviceId As Integer = 929402

    Public Sub New()
        SignInForForms()
        ' The tree's texts (and the menus built on them) come from the localization service StartMe sets.
        EvvaLin.Interfaces.Localization.FormLocalizer.LocalizationService = Localization.LocalizationService.Instance
        Run("DELETE FROM clients WHERE ClientID IN (@p0,@p1)", ClientId, OtherClientId)
        Run("DELETE FROM locations WHERE LocationID IN (@p0,@p1)", LocationId, OtherLocationId)
        Run("DELETE FROM computers WHERE ComputerID=@p0", ComputerId)
        Run("DELETE FROM computerconfig WHERE ComputerID=@p0", ComputerId)
        Run("DELETE FROM networkdevices WHERE DeviceID IN (@p0,@p1)", DeviceId, OtherDeviceId)
        Run("INSERT INTO clients (ClientID, Name) VALUES (@p0, 'css client'), (@p1, 'css other client')", ClientId, OtherClientId)
        Run("INSERT INTO locations (LocationID, ClientID, Name, ProbeID) VALUES (@p0, @p1, 'css location', @p2), (@p3, @p4, 'css other location', 0)", LocationId, ClientId, ComputerId, OtherLocationId, OtherClientId)
        Run("INSERT INTO computers (ComputerID, ClientID, LocationID, Name, OS, LastContact) VALUES (@p0, @p1, @p2, 'css-pc', 'Microsoft Windows 10', NOW())", ComputerId, ClientId, LocationId)
        Run("INSERT INTO networkdevices (DeviceID, Name, LocationID) VALUES (@p0, 'css-switch', @p1), (@p2, 'css-switch 2', @p3)", DeviceId, LocationId, OtherDeviceId, OtherLocationId)
        Run("DELETE FROM usersec WHERE UserID=@p0 AND ClientID=@p1", modMain.g_Permissions.User.UserID, ClientId)
        Run("INSERT INTO usersec (UserID, ClientID, ComputerID, Permission) VALUES (@p0, @p1, 0, 0), (@p0, @p1, @p2, 0)", modMain.g_Permissions.User.UserID, ClientId, ComputerId)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        EvvaLin.Interfaces.Localization.FormLocalizer.LocalizationService = m_Localizer
    End Sub

    ''' <summary>The computer's node of the tree, right-clicked; its menu's item of that text.</summary>
    Private Shared Function ComputerMenuItem(main As frmMain, text As String) As MenuItem
        Dim client As TreeNode = main.treeMain.Nodes.Add(EvvaLin.Interfaces.Localization.FormLocalizer.GetString("Global.Clients")).Nodes.Add("css client")
        client.Tag = ClientId
        Dim location As TreeNode = client.Nodes.Add("css location")
        location.Tag = LocationId
        Dim computer As TreeNode = location.Nodes.Add("css-pc")
        computer.Tag = ComputerId
        main.treeMain.SelectedNode = computer
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main.treeMain, {New MouseEventArgs(MouseButtons.Right, 1, -500, -500, 0)})
        ShownOn(main.treeMain.ContextMenu, main.treeMain)
        Return main.treeMain.ContextMenu.MenuItems.Cast(Of MenuItem)().First(Function(m) m.Text = text)
    End Function

    Private Shared Function SettingsWindow() As frmTemplate
        Dim key = modMain.g_OpenWindows.List.Keys.Cast(Of String)().Single(Function(k) k.StartsWith("ComputerConfig\"))
        Return DirectCast(modMain.g_OpenWindows.List(key), frmTemplate)
    End Function

    <Fact>
    Public Sub ComputerEditConfig_SavesTheSettingsAndReopensThem()
        Using main As New frmMain(), closer As New DialogCloser()
            modMain.objFrmMain = main
            GetType(frmMain).GetField("objDB", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(main, modMain.objdbMain)
            ' frmMain_Load puts the tree in the navigation pane.
            main.navMain.Panel_ViewAll.Controls.Add(main.treeMain)
            Try
                ComputerMenuItem(main, "Edit Config").PerformClick()
                Dim frm As frmTemplate = SettingsWindow()
                frm.chkTrayText.Checked = True
                frm.txtTrayText.Text = "css tray"
                frm.chkProxyServer.Checked = True
                frm.txtProxyServer.Text = "proxy.css:8080"
                frm.btnSave.PerformClick()
                Assert.Equal(0, closer.Closed)
                Assert.Equal("css tray|proxy.css:8080|1", CStr(Run("SELECT CONCAT(TrayText, '|', ProxyServer, '|', CacheDir IS NULL) FROM computerconfig WHERE ComputerID=@p0", ComputerId)))
                frm.Close()

                ComputerMenuItem(main, "Edit Config").PerformClick()
                frm = SettingsWindow()
                Assert.True(frm.chkTrayText.Checked)
                Assert.Equal("proxy.css:8080", frm.txtProxyServer.Text)
                Assert.False(frm.chkCacheDir.Checked)
            Finally
                For Each frm In modMain.g_OpenWindows.List.Values.OfType(Of frmTemplate)().ToList()
                    frm.Close()
                Next
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ComputerWindow_EffectivePolicysCurrentConfigOpensTheComputersSettings()
        Run("INSERT INTO computerconfig (ComputerID, TrayText) VALUES (@p0, 'css tray')", ComputerId)
        Using frm As New frmOutput(ComputerId), closer As New DialogCloser()
            ShowWindow(frm)
            frm.tabClients.SelectedTab = frm.tabRSOP
            Application.DoEvents()
            frm.treeRSOP.SelectedNode = frm.treeRSOP.Nodes.Cast(Of TreeNode)().SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)()).First(Function(n) n.Text = "Computers Current Config")
            GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm.treeRSOP, {EventArgs.Empty})
            Try
                Assert.Equal("css tray", SettingsWindow().txtTrayText.Text)
            Finally
                SettingsWindow().Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub NetworkDeviceSearch_OnAFieldOfARelatedTableListsItsDevices()
        Using frm As New frmDataMine("", modEnums.SearchCategory.Computers_Fast), closer As New DialogCloser()
            ShowWindow(frm)
            frm.TabControl1.SelectedTab = frm.TabAdvancedSearch
            frm.TypeOfSearchComboBox.SelectedIndex = frm.TypeOfSearchComboBox.FindStringExact("Network Devices")
            frm.AddRowToSearchTableMenuItem.PerformClick()
            frm.AddRowToSearchTableMenuItem.PerformClick()
            Dim name = frm.table.TableModel.Rows(0), related = frm.table.TableModel.Rows(1)
            name.Cells(0).Text = "Name" : name.Cells(2).Text = "Starts With" : name.Cells(3).Text = "css-switch"
            related.Cells(0).Text = "Related Field" : related.Cells(1).Text = "Name (clients)" : related.Cells(2).Text = "Equals" : related.Cells(3).Text = "css client"
            RaiseClick(frm.btnHardSearch)
            Assert.Equal(New Object() {DeviceId}, frm.lvMain.Items.Cast(Of ListViewItem)().Select(Function(i) i.Tag).ToArray())
            Assert.Equal("css client", frm.lvMain.Items(0).SubItems(frm.lvMain.Columns.Cast(Of ColumnHeader)().First(Function(c) c.Text = "Name (clients)").Index).Text)
            Assert.Equal(0, closer.Closed)
        End Using
    End Sub

    <Fact>
    Public Sub GroupSystemCheck_IsStoredAndReadBackUnderItsKindsNumber()
        Dim groupId As Integer = CInt(Run("INSERT INTO mastergroups (Name, FullName, Parents, Children, GUID) VALUES ('css group', 'css group', ',', ',', UUID()); SELECT LAST_INSERT_ID();"))
        Try
            Using frm As New frmGroup(groupId), closer As New DialogCloser()
                ShowWindow(frm)
                frm.TopTabControl.SelectedTab = frm.tpgComputers
                frm.tcComputers.SelectedTab = frm.tpgComputersRemoteMonitors
                RaiseClick(frm.btnMonClear)
                frm.cbxCheckAction.SelectedIndex = 5
                frm.txtWhat.SelectedIndex = frm.txtWhat.FindStringExact("Process")
                frm.txtDataOUT.Text = "notepad.exe"
                frm.txtAgentName.Text = "css process"
                frm.txtInterval.Text = "300"
                frm.btnMonAdd.PerformClick()
                Assert.Equal("6|5", CStr(Run("SELECT CONCAT(CheckAction, '|', `What`) FROM groupagents WHERE GroupID=@p0", groupId)))

                RaiseClick(frm.btnMonClear)
                frm.RemoteMonitorsListView.Items(0).Selected = True
                Assert.Equal("Process", frm.txtWhat.Text)
                Assert.Equal(0, closer.Closed)
            End Using
        Finally
            Run("DELETE FROM groupagents WHERE GroupID=@p0", groupId)
            Run("DELETE FROM mastergroups WHERE GroupID=@p0", groupId)
        End Try
    End Sub

    <Fact>
    Public Sub Contact_OpensWithoutUnsavedChangesAndSavesItsState()
        Dim contactId As Integer = CInt(Run("INSERT INTO contacts (ClientID, LocationID, FirstName, LastName) VALUES (@p0, @p1, 'Ann', 'Css'); SELECT LAST_INSERT_ID();", ClientId, LocationId))
        Try
            Using closer As New DialogCloser()
                modMain.objFrmMain.OpenWindow_Contacts(Nothing, EventArgs.Empty, contactId)
                Dim frm As frmContacts = Application.OpenForms.OfType(Of frmContacts)().Single()
                Try
                    ' Loaded to its end: nothing is left to save.
                    Assert.False(frm.btnAddNew.Enabled)
                    frm.txtState.Text = "Oregon"
                    frm.btnAddNew.PerformClick()
                    Assert.Equal("Oregon", CStr(Run("SELECT State FROM contacts WHERE ContactID=@p0", contactId)))
                    Assert.Equal(0, closer.Closed)
                Finally
                    frm.Close()
                End Try
            End Using
        Finally
            Run("DELETE FROM contacts WHERE ContactID=@p0", contactId)
        End Try
    End Sub
End Class
