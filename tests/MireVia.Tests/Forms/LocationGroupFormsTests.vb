Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' The location window keeps a maintenance window picked from its selector; the group window's
''' network-device monitor tab is set up when shown and starts the new monitor wizard.
''' </summary>
<Collection("Forms")>
Public Class LocationGroupFormsTests
    Implements IDisposable

    Private Const WindowId As Integer = 990221
    Private m_ClientId, m_LocationId As Integer

    Public Sub New()
        SignInForForms()
        Dispose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        modMain.objCache.Clients.Remove(m_ClientId)
        modMain.objCache.Locations.Remove(m_LocationId)
        Run("DELETE FROM locations WHERE Name LIKE 'locgroup test%'")
        Run("DELETE FROM clients WHERE Name LIKE 'locgroup test%'")
        Run("DELETE FROM maintenancewindow WHERE MaintenanceID=@p0", WindowId)
        Run("DELETE FROM mastergroups WHERE Name LIKE 'locgroup test%'")
    End Sub

    <Fact>
    Public Sub Location_MaintenanceWindowPickedIsSaved()
        Dim clientId As Integer = CInt(Run("INSERT INTO clients (Name) VALUES ('locgroup test client'); SELECT LAST_INSERT_ID();"))
        Dim locationId As Integer = CInt(Run("INSERT INTO locations (ClientID, Name) VALUES (@p0, 'locgroup test site'); SELECT LAST_INSERT_ID();", clientId))
        Run("INSERT INTO maintenancewindow (MaintenanceID, Name, Permission) VALUES (@p0, 'locgroup test nights', '')", WindowId)
        ' The session's cache as sign-in loads it with these rows.
        m_ClientId = clientId : m_LocationId = locationId
        modMain.objCache.Clients(clientId) = "locgroup test client"
        modMain.objCache.Locations(locationId) = "locgroup test site"
        Dim item As String = "locgroup test nights" & vbNullChar & WindowId
        If Not modMain.objCache.MaintWindowslist.Contains(item) Then modMain.objCache.MaintWindowslist.Add(item)

        Using frm As New frmLocation(modMain.objFrmMain, clientId, locationId), closer As New DialogCloser()
            ' The key of the window's opener (OpenWindow_Location) is its Tag.
            frm.Tag = "Locations\Location - " & locationId
            ShowWindow(frm)
            Dim windows As ComboBox = frm.MaintenanceWindowSelector.cbxMaintenanceWindow
            windows.SelectedIndex = windows.Items.IndexOf(item)
            Assert.Equal(WindowId, frm.MaintenanceWindowSelector.WindowID)
            Assert.True(frm.btnAddNew.Enabled)
            frm.btnAddNew.PerformClick()
            Assert.Equal(0, closer.Closed)
        End Using

        Assert.Equal(WindowId, CInt(Run("SELECT MaintenanceID FROM locations WHERE LocationID=@p0", locationId)))
    End Sub

    <Fact>
    Public Sub MaintenanceWindow_RenamedThenAddTimeFrames_SavesTheNewName()
        Run("INSERT INTO maintenancewindow (MaintenanceID, Name, Permission) VALUES (@p0, 'locgroup test nights', '')", WindowId)
        Using host As Form = getMaintenanceWindowForm(WindowId), frames As New Timer With {.Interval = 200}
            ' The time frames dialog that Add Time Frames opens is closed unchanged.
            AddHandler frames.Tick, Sub()
                                        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(o) o.Modal AndAlso o.Text.StartsWith("Edit the Time Frames")).ToList()
                                            f.Close()
                                        Next
                                    End Sub
            ShowWindow(host)
            Dim window As ucMaintenance_Window = host.Controls.OfType(Of ucMaintenance_Window)().Single()
            window.txtName.Text = "locgroup test weekends"
            GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(window.txtName, {New KeyEventArgs(Keys.S)})
            frames.Start()
            window.btnAddFrames.PerformClick()
        End Using
        Assert.Equal("locgroup test weekends", CStr(Run("SELECT Name FROM maintenancewindow WHERE MaintenanceID=@p0", WindowId)))
    End Sub

    <Fact>
    Public Sub LocationInfo_CheckBoxStoredAsCheckedText_ShowsTicked()
        Const instanceId As Integer = 990222
        Dim fieldId As Integer = CInt(Run("INSERT INTO extrafield (Form, FType, Name, Section) VALUES (2, 1, 'locgroup test seen', 'locgroup test'); SELECT LAST_INSERT_ID();"))
        Try
            Run("INSERT INTO extrafielddata (ExtraFieldID, ID, `Value`) VALUES (@p0, @p1, 'Checked')", fieldId, instanceId)
            Using host As New Form, info As New ucExtraDataFields(instanceId, 2)
                host.Controls.Add(info)
                ShowWindow(host)
                Assert.True(info.tcMain.TabPages("locgroup test").Controls(0).Controls.OfType(Of CheckBox)().Single().Checked)
            End Using
        Finally
            Run("DELETE FROM extrafielddata WHERE ExtraFieldID=@p0", fieldId)
            Run("DELETE FROM extrafield WHERE ID=@p0", fieldId)
        End Try
    End Sub

    <Fact>
    Public Sub Location_WithNoBackupScheduled_ShowsTheBackupUnticked()
        m_ClientId = CInt(Run("INSERT INTO clients (Name) VALUES ('locgroup test client'); SELECT LAST_INSERT_ID();"))
        m_LocationId = CInt(Run("INSERT INTO locations (ClientID, Name) VALUES (@p0, 'locgroup test site'); SELECT LAST_INSERT_ID();", m_ClientId))
        modMain.objCache.Clients(m_ClientId) = "locgroup test client"
        modMain.objCache.Locations(m_LocationId) = "locgroup test site"
        modMain.objPlugin = LoaderWithoutAddOns()

        Using frm As New frmLocation(modMain.objFrmMain, m_ClientId, m_LocationId) With {.Tag = "Locations\Location - " & m_LocationId}, closer As New DialogCloser()
            ShowWindow(frm)
            frm.TabControlLocationSettings.SelectedTab = frm.tpgBackup
            Application.DoEvents()
            Assert.False(frm.chkbackup.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub Group_DeviceMonitorTabStartsTheNewMonitorWizard()
        Dim groupId As Integer = CInt(Run("INSERT INTO mastergroups (Name, FullName, Parents, Children, GUID) VALUES ('locgroup test group', 'locgroup test group', ',', ',', UUID()); SELECT LAST_INSERT_ID();"))

        Using frm As New frmGroup(groupId), closer As New DialogCloser()
            ShowWindow(frm)
            frm.TopTabControl.SelectedTab = frm.tpgNetworkDevices
            frm.tcNetworkDevices.SelectedTab = frm.tpgNetworkDevicesMonitors
            Application.DoEvents()
            Assert.Equal(groupId, frm.GroupDeviceMonitors.GroupID)

            frm.GroupDeviceMonitors.AddUpdateButton.PerformClick()
            Dim wizard As NewDeviceMonitorWizard = Application.OpenForms.OfType(Of NewDeviceMonitorWizard)().SingleOrDefault()
            Assert.NotNull(wizard)
            wizard.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Group_NewDeviceMonitorKeepsItsScript()
        Dim groupId As Integer = CInt(Run("INSERT INTO mastergroups (Name, FullName, Parents, Children, GUID) VALUES ('locgroup test group', 'locgroup test group', ',', ',', UUID()); SELECT LAST_INSERT_ID();"))
        Dim data As New GroupMonitorData(New EvvaLinConnection.EvvaLinConnectionFactory().CreateConnection(modMain.objConfig))
        Dim monitor As New GroupMonitor With {.GroupID = groupId, .Name = "locgroup test ping", .CheckAction = modEnums.Actions.NetworkPing, .Interval = 300,
                                              .What = "", .DataOut = "", .DataIn = "", .ScriptID = 4711}
        Try
            data.CreateMonitor(monitor)
            Assert.False(monitor.IsNew)
            Assert.Equal(4711, CInt(Run("SELECT ScriptID FROM groupagents WHERE AgentID=@p0", monitor.MonitorID)))
        Finally
            Run("DELETE FROM groupagents WHERE GroupID=@p0", groupId)
        End Try
    End Sub
End Class
