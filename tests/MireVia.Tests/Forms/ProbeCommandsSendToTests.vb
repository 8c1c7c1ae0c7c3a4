Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' A probe computer's tree menu (Commands, Probe Commands) purges its location's devices and
''' queues the probe's reload, its window's probe tab loads on to its logins and keeps the alert
''' template saved there, and a location sent to a group is that location's group (rows 29280x).
''' </summary>
<Collection("Forms")>
Public Class ProbeCommandsSendToTests
    Implements IDisposable

    Private Const Client As Integer = 292801
    Private Const Location As Integer = 292802
    Private Const Probe As Integer = 292803
    Private Const Login As Integer = 292804
    Private Const Template As Integer = 292805
    Private Const Device As Integer = 292806
    Private Const Group As Integer = 292807

    Public Sub New()
        SignInForForms()
        modMain.objPlugin = LoaderWithoutAddOns()
        Dispose()
        Run("INSERT INTO clients (ClientID, Name) VALUES (@p0, 'sendto client')", Client)
        Run("INSERT INTO locations (LocationID, ClientID, Name, ProbeID) VALUES (@p0, @p1, 'sendto site', @p2)", Location, Client, Probe)
        Run("INSERT INTO computers (ComputerID, ClientID, LocationID, Name, Flags, LastContact, OS) VALUES (@p0, @p1, @p2, 'sendto probe', 128, NOW(), 'Windows 10')", Probe, Client, Location)
        Run("INSERT INTO usersec (UserID, ClientID, ComputerID, Permission) VALUES (@p0, @p1, @p2, -1)", modMain.g_Permissions.User.UserID, Client, Probe)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        modMain.objPlugin = Nothing
        modMain.objCache.Locations.Remove(Location)
        Run("DELETE FROM probecommands WHERE ProbeId=@p0", Probe)
        Run("DELETE FROM commands WHERE ComputerID=@p0", Probe)
        Run("DELETE FROM networkdevices WHERE DeviceID=@p0", Device)
        Run("DELETE FROM probeconfig WHERE ProbeID=@p0", Probe)
        Run("DELETE FROM passwords WHERE PasswordID=@p0", Login)
        Run("DELETE FROM alerttemplate WHERE AlertActionID=@p0", Template)
        Run("DELETE FROM subgroups WHERE ComputerID=@p0", Probe)
        Run("DELETE FROM mastergroups WHERE GroupID=@p0 OR ParentID=@p0", Group)
        Run("DELETE FROM usersec WHERE ComputerID=@p0", Probe)
        Run("DELETE FROM computers WHERE ComputerID=@p0", Probe)
        Run("DELETE FROM locations WHERE LocationID=@p0", Location)
        Run("DELETE FROM clients WHERE ClientID=@p0", Client)
    End Sub

    <Fact>
    Public Sub ProbeComputersTreeMenu_PurgeNetworkDevicesQueuesTheProbesReload()
        Run("INSERT INTO networkdevices (DeviceID, LocationID, ComputerID, Name) VALUES (@p0, @p1, @p2, 'sendto router')", Device, Location, Probe)
        Dim main As frmMain = modMain.objFrmMain
        GetType(frmMain).GetField("objDB", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).SetValue(main, modMain.objdbMain)
        ' the location's branch of the tree (its texts from the localization service StartMe sets),
        ' filled as selecting it does
        Dim localizer = EvvaLin.Interfaces.Localization.FormLocalizer.LocalizationService
        EvvaLin.Interfaces.Localization.FormLocalizer.LocalizationService = MireVia.Localization.LocalizationService.Instance
        Dim clients As New TreeNode(EvvaLin.Interfaces.Localization.FormLocalizer.GetString("Global.Clients"))
        Dim site As TreeNode = clients.Nodes.Add("sendto client").Nodes.Add("sendto site")
        site.Tag = Location : site.Nodes.Add("HOLDER")
        main.treeMain.Nodes.Add(clients)
        ' the tree sits in the navigation pane, as the window's Load puts it
        If main.treeMain.FindForm() Is Nothing Then main.navMain.Panel_ViewAll.Controls.Add(main.treeMain)
        Try
            main.FillLocationNode(site, Location)
            Dim probeNode As TreeNode = site.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "sendto probe")
            Dim menu As ContextMenu = TreeMenuOf(probeNode)
            Dim probeCommands As MenuItem = menu.MenuItems.Cast(Of MenuItem)().First(Function(m) m.Text = "Commands").MenuItems.Cast(Of MenuItem)().First(Function(m) m.Text = "Probe Commands")
            Assert.True(probeCommands.Visible)
            Using closer As New DialogCloser(DialogResult.Yes)
                probeCommands.MenuItems.Cast(Of MenuItem)().First(Function(m) m.Text = "Purge Network Devices").PerformClick()
            End Using
        Finally
            clients.Remove()
            EvvaLin.Interfaces.Localization.FormLocalizer.LocalizationService = localizer
        End Try
        Assert.Equal(0L, CLng(Run("SELECT COUNT(*) FROM networkdevices WHERE LocationID=@p0", Location)))
        Assert.Equal("1|" & Probe, CStr(Run("SELECT GROUP_CONCAT(Command, '|', Parameters) FROM probecommands WHERE ProbeId=@p0", Probe)))
    End Sub

    <Fact>
    Public Sub ProbeTab_LoadsTheLoginsAndKeepsTheAlertTemplateSaved()
        ' the probe's settings row as the computer screen adds it (no alert template yet)
        Run("INSERT INTO probeconfig (ProbeID, Usernames) VALUES (@p0, @p1)", Probe, Login.ToString())
        Run("INSERT INTO passwords (PasswordID, ClientID, Title) VALUES (@p0, @p1, 'sendto switch login')", Login, Client)
        Run("INSERT INTO alerttemplate (AlertActionID, Name) VALUES (@p0, 'sendto alerts')", Template)
        ' the cache's alert templates loaded again, as after a template is added
        modMain.objCache.RSAlertTemplates = Nothing
        modMain.objCache.ReloadCache(modMain.objdbfrm)
        Using frm As New frmOutput(Probe), closer As New DialogCloser()
            ShowWindow(frm)
            frm.tabClients.SelectedTab = frm.tabProbe
            Application.DoEvents()
            Assert.Equal("sendto switch login", frm.lstPasswords.Items(0).ToString().Split(ChrW(0))(0))
            Dim picker As ComboBox = frm.ProbeAlertTemplateSelector.cbxAlertTemplate
            picker.SelectedIndex = picker.Items.Cast(Of Object)().ToList().FindIndex(Function(i) i.ToString().StartsWith("sendto alerts"))
            RaiseClick(frm.btnSaveProbe)
        End Using
        Using frm As New frmOutput(Probe), closer As New DialogCloser()
            ShowWindow(frm)
            frm.tabClients.SelectedTab = frm.tabProbe
            Application.DoEvents()
            Assert.Equal(Template, frm.ProbeAlertTemplateSelector.AlertTemplateID)
        End Using
    End Sub

    <Fact>
    Public Sub LocationSentToAGroup_IsAmongTheLocationsGroups()
        Run("INSERT INTO mastergroups (GroupID, Name, FullName, Parents, Children, GUID) VALUES (@p0, 'sendto sites', 'sendto sites', ',', ',', UUID())", Group)
        ' the session's cache as sign-in loads it with this location
        modMain.objCache.Locations(Location) = "sendto site"
        Dim sendTo As New Commands.SendTo.SendToGroup(modMain.objdbfrm, Nothing, Nothing, Nothing)
        Assert.True(sendTo.SendLocationToGroup(Location, Group))

        Dim subgroup As String = CStr(Run("SELECT GroupID FROM mastergroups WHERE ParentID=@p0", Group))
        Using picker As New frmGroupPicker(Location, frmGroupPicker.ListType.Groups, frmGroupPicker.ObjectType.Location)
            ShowWindow(picker)
            Assert.Equal({"sendto sites.sendto site"}, picker.lstMain.CheckedItems.Cast(Of ListViewItem)().Where(Function(i) i.SubItems(2).Text = subgroup).Select(Function(i) i.Text).ToArray())
        End Using
        Assert.Equal(1L, CLng(Run("SELECT COUNT(*) FROM subgroups WHERE GroupID=@p0 AND ComputerID=@p1", subgroup, Probe)))
    End Sub
End Class
