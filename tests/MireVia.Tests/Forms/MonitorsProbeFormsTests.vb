Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' Computers, monitors and the probe: the computer window's startup list names each entry's
''' definition, a remote monitor (of a computer, and of a device, on the device's probe) is added
''' in its window and opened and saved again, an internal monitor is added from "Start Fresh", a
''' saved SNMP trap is listed in the probe's traps, a device as the probe finds it opens and saves,
''' a new tunnel starts its local end, and a computer's variables (for its redirectors and
''' scripts) load with its settings.
''' </summary>
<Collection("Forms")>
Public Class MonitorsProbeFormsTests
    Implements IDisposable
    Private Const ComputerID As Integer = 990231
    Private Const DeviceID As Integer = 990231

    Public Sub New()
        SignInForForms()
        modMain.objPlugin = LoaderWithoutAddOns()
        CleanUp()
        Run("INSERT INTO computers (ComputerID, Name, ClientID, LocationID, LastContact, OS) VALUES (@p0, 'ftest-pc', 0, 0, NOW(), 'Microsoft Windows 10')", ComputerID)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        modMain.objPlugin = Nothing
        CleanUp()
    End Sub

    Private Sub CleanUp()
        Run("DELETE FROM computers WHERE ComputerID=@p0", ComputerID)
        Run("DELETE FROM autostartup WHERE ComputerID=@p0", ComputerID)
        Run("DELETE FROM autostartupdefs WHERE AUTODEFID=@p0", ComputerID)
        Run("DELETE FROM agents WHERE Name LIKE 'ftest %'")
        Run("DELETE FROM snmptraps WHERE ComputerID=@p0", ComputerID)
        Run("DROP TRIGGER IF EXISTS ftest_trap_refused")
        Run("DELETE FROM syslogtraps WHERE ComputerID=@p0", ComputerID)
        Run("DELETE FROM networkdevices WHERE DeviceID=@p0", DeviceID)
        Run("DELETE FROM commands WHERE ComputerID=@p0", ComputerID)
        Run("DELETE FROM clients WHERE ClientID=@p0", ComputerID)
        Run("DELETE FROM locations WHERE LocationID=@p0", ComputerID)
        Run("DELETE FROM agentcomputerdata WHERE ComputerID=@p0", ComputerID)
        Run("DELETE FROM computerconfig WHERE ComputerID=@p0", ComputerID)
        Run("DELETE FROM configbackup WHERE FTPServer='ftest.ftp'")
    End Sub

    <Fact>
    Public Sub ComputerWindow_StartupTabNamesTheDefinition()
        Run("INSERT INTO autostartupdefs (AUTODEFID, Name, Location) VALUES (@p0, 'HKLM Run', 'HKLM\\Run')", ComputerID)
        Run("INSERT INTO autostartup (ComputerID, AutoDefID, Name, Value) VALUES (@p0, @p0, 'Updater', 'C:\\u.exe')", ComputerID)
        Using frm As New frmOutput(ComputerID), closer As New DialogCloser()
            ShowWindow(frm)
            frm.tabClients.SelectedTab = frm.tabSpyware
            Application.DoEvents()
            Assert.Equal("HKLM Run", frm.lstStartup.Items(0).Text)
            Assert.Equal("Updater", frm.lstStartup.Items(0).SubItems(1).Text)
        End Using
    End Sub

    <Fact>
    Public Sub Monitor_AddedInItsWindowOpensAndSavesAgain()
        Using frm As New frmAgents(ComputerID), closer As New DialogCloser()
            ShowWindow(frm)
            frm.cbxCheckAction.SelectedIndex = 2
            frm.txtWhere.Text = "10.0.0.11"
            frm.txtWhat.Text = "3389"
            frm.txtName.Text = "ftest rdp port"
            frm.txtInterval.Text = "300"
            RaiseClick(frm.btnAddSaveClose)
        End Using
        Dim id As Integer = CInt(Run("SELECT AgentID FROM agents WHERE Name='ftest rdp port' AND ComputerID=@p0 AND CheckAction=2 AND What='3389'", ComputerID))
        Using frm As New frmAgents(ComputerID, id), closer As New DialogCloser()
            ShowWindow(frm)
            Assert.Equal("TCP", frm.cbxCheckAction.Text)
            Assert.Equal("10.0.0.11", frm.txtWhere.Text)
            frm.txtInterval.Text = "600"
            Assert.Equal("Save", frm.btnAddSaveClose.Text)
            RaiseClick(frm.btnAddSaveClose)
        End Using
        Assert.Equal(600, CInt(Run("SELECT `interval` FROM agents WHERE AgentID=@p0", id)))
    End Sub

    <Fact>
    Public Sub Monitor_OfADeviceRunsOnItsProbeAndOpensAgain()
        Run("INSERT INTO networkdevices (DeviceID, Name, IPAddress, ComputerID) VALUES (@p0, 'ftest-switch', '10.9.0.2', @p0)", DeviceID)
        Using frm As New frmAgents(-DeviceID, 0, frmAgents.RemoteDeviceType.NetDeivceMonitor), closer As New DialogCloser()
            ShowWindow(frm)
            frm.txtName.Text = "ftest switch ping"
            frm.txtInterval.Text = "120"
            RaiseClick(frm.btnAddSaveClose)
        End Using
        Dim id As Integer = CInt(Run("SELECT AgentID FROM agents WHERE Name='ftest switch ping' AND ComputerID=@p0 AND DeviceId=@p0 AND CheckAction=9", DeviceID))
        Using frm As New frmAgents(-DeviceID, id, frmAgents.RemoteDeviceType.NetDeivceMonitor), closer As New DialogCloser()
            ShowWindow(frm)
            Assert.Equal("120", frm.txtInterval.Text)
            frm.txtInterval.Text = "180"
            RaiseClick(frm.btnAddSaveClose)
        End Using
        Assert.Equal(DeviceID, CInt(Run("SELECT DeviceId FROM agents WHERE AgentID=@p0 AND `interval`=180", id)))
    End Sub

    <Fact>
    Public Sub InternalMonitor_StartFreshAdds()
        Using sel As New frmDBAgentSelection(), closer As New DialogCloser()
            ShowWindow(sel)
            RaiseClick(sel.cmdNext)
        End Using
        Dim frm As frmDAgents = Application.OpenForms.OfType(Of frmDAgents)().Last()
        Using closer As New DialogCloser()
            frm.txtName.Text = "ftest offline computers"
            frm.txtWhere.Text = "computers"
            frm.txtWhat.Text = "LastContact"
            frm.txtDataOUT.Text = "computers.Name <> 'it''s'"
            RaiseClick(frm.btnSave)
        End Using
        Assert.Equal("computers.Name <> 'it''s'", Run("SELECT DataOut FROM agents WHERE Name='ftest offline computers' AND CheckAction=0"))
    End Sub

    <Fact>
    Public Sub SnmpTrap_SavedTrapIsListedByTheProbe()
        Using dlg As New frmProbeSNMPTrapDialog(0, ComputerID), closer As New DialogCloser()
            ShowWindow(dlg)
            dlg.Controls.Find("txtName", True)(0).Text = "ftest link down"
            dlg.Controls.Find("txtOID", True)(0).Text = "1.3.6.1.6.3.1.1.5.3"
            dlg.Controls.Find("txtGenericCompare", True)(0).Text = "1"
            RaiseClick(dlg.btnOK)
        End Using
        Using frm As New frmOutput(ComputerID), closer As New DialogCloser()
            ShowWindow(frm)
            frm.tcProbePages.SelectedTab = frm.tabSNMPTraps
            RaiseClick(frm.tcProbePages)
            Dim item As ListViewItem = frm.lstSNMPTraps.Items(0)
            Assert.Equal("ftest link down", item.Text)
            Assert.Equal("1.3.6.1.6.3.1.1.5.3", item.SubItems(2).Text)
        End Using
    End Sub

    <Fact>
    Public Sub SyslogTrap_SaveTheDatabaseRefusesSaysSoAndKeepsTheDialog()
        ' The database refuses the new trap, as a lost connection would.
        Run("CREATE TRIGGER ftest_trap_refused BEFORE INSERT ON syslogtraps FOR EACH ROW BEGIN IF NEW.ComputerID = " & ComputerID & " THEN SIGNAL SQLSTATE '45000'; END IF; END")
        Using dlg As New frmTrapDialog(0, ComputerID, 2), closer As New DialogCloser()
            ShowWindow(dlg)
            dlg.txtName.Text = "ftest disk full"
            RaiseClick(dlg.btnSave)
            Assert.Equal({1, 0}, {closer.Closed, If(dlg.IsDisposed, 1, 0)})
            Assert.NotEqual(DialogResult.Yes, dlg.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub NetDevice_DeviceAsTheProbeFindsItOpensAndSaves()
        Run("INSERT INTO networkdevices (DeviceID, Name, IPAddress, LocationID, ComputerID) VALUES (@p0, 'ftest-router', '10.9.0.1', 0, @p0)", DeviceID)
        Using frm As New frmNetDevice(DeviceID), closer As New DialogCloser()
            ShowWindow(frm)
            Assert.Equal(Date.Today, frm.dtpAssetDate.Value.Date)
            Assert.Equal("ftest-pc", frm.txtProbe.Text.Trim())
            frm.txtDesc.Text = "ftest core router"
            RaiseClick(frm.btnOK)
        End Using
        Assert.Equal("ftest core router", Run("SELECT Description FROM networkdevices WHERE DeviceID=@p0", DeviceID))
    End Sub

    <Fact>
    Public Sub Variables_OfAComputerLoadWithItsSettingsAndTheBackupServer()
        Run("UPDATE computers SET ClientID=@p0, LocationID=@p0 WHERE ComputerID=@p0", ComputerID)
        Run("INSERT INTO clients (ClientID, Name) VALUES (@p0, 'ftest client')", ComputerID)
        Run("INSERT INTO locations (LocationID, ClientID, Name) VALUES (@p0, @p0, 'ftest site')", ComputerID)
        Run("INSERT INTO agentcomputerdata (ComputerID) VALUES (@p0)", ComputerID)
        Run("INSERT INTO computerconfig (ComputerID, CacheDir) VALUES (@p0, 'D:\\ftest')", ComputerID)
        Run("INSERT INTO configbackup (FTPServer) VALUES ('ftest.ftp')")
        Dim vars As New Hashtable
        modMessageParser.LoadComputerClientVars(vars, ComputerID, modMain.objdbCMD.Conn)
        Assert.Equal("D:\ftest", vars("%cachedir%"))
        Assert.Equal("ftest.ftp", vars("%backupserver%"))
    End Sub

    <Fact>
    Public Sub Tunnel_NewTunnelStartsItsLocalEndAndTellsThePanel()
        Dim seen As New List(Of MireVia.MessagingService.InternalCommands.Tunnel.TunnelInternalCommandMessageBase)
        MireVia.MessagingService.MessagingService.Instance.Register(Of MireVia.MessagingService.InternalCommands.Tunnel.TunnelInternalCommandMessageBase)(seen, Nothing, Sub(m) seen.Add(m))
        modMain.objConfig.Properties("NewTunnels") = "True"
        Try
            modTunnels.InitTunnels()
            Dim name As String = modTunnels.StartTunnel(ComputerID, False, False, "ftest")
            Dim tunnel As clsTunnel = Assert.IsType(Of clsTunnel)(modTunnels.Tunnels(name))
            Assert.True(tunnel.TimeStarted > Date.MinValue)
            Assert.Contains(seen, Function(m) m.ComputerId = ComputerID AndAlso m.InternalCommandId = Global.EvvaLinCommon.ManagedEnums.InternalCommandIDs.TunnelOpening)
            Assert.Equal(1, CInt(Run("SELECT COUNT(*) FROM commands WHERE ComputerID=@p0 AND Command=127", ComputerID)))
        Finally
            modMain.objConfig.Properties.Remove("NewTunnels")
            MireVia.MessagingService.MessagingService.Instance.Deregister(seen)
        End Try
    End Sub
End Class
