''' <summary>
''' Items of the main tree's menus that carry no command id, clicked on the nodes of a client,
''' its location, two computers, a retired asset and a network device, and in the scheduled scripts
''' window on a schedule (rows 993xxx): each does its job in the rows.
''' </summary>
<Xunit.Collection("Forms")>
Public Class TreeMenuRouteTests
    Implements IDisposable

    Private ReadOnly m_Location As System.Windows.Forms.TreeNode
    Private ReadOnly m_Answer As New System.Windows.Forms.Timer With {.Interval = 100}
    Private ReadOnly m_Localizer As EvvaLin.Interfaces.Localization.ILocalizationService = EvvaLin.Interfaces.Localization.FormLocalizer.LocalizationService

    Public Sub New()
        SignInForForms()
        ' The tree's texts come from the localization service StartMe sets.
        EvvaLin.Interfaces.Localization.FormLocalizer.LocalizationService = MireVia.Localization.LocalizationService.Instance
        MireVia.modMain.objPlugin = LoaderWithoutAddOns()
        CleanUp()
        Run("INSERT INTO clients (ClientID, Name) VALUES (993801, 'trt acme')")
        Run("INSERT INTO locations (LocationID, Name, ClientID, ProbeID) VALUES (993701, 'trt hq', 993801, 993901)")
        Run("INSERT INTO computers (ComputerID, Name, ClientID, LocationID) VALUES (993901, 'trt pc a', 993801, 993701), (993902, 'trt pc b', 993801, 993701)")
        Run("INSERT INTO usersec (UserID, ClientID, ComputerID, Permission) VALUES (@p0, 993801, 993901, -1), (@p0, 993801, 993902, -1)", MireVia.modMain.g_Permissions.User.UserID)
        Run("INSERT INTO retiredassets (ID, ComputerID, ClientID, LocationID, Name) VALUES (993501, 993903, 993801, 993701, 'trt old a'), (993502, 993904, 993801, 993701, 'trt old b')")
        Run("INSERT INTO networkdevices (DeviceID, LocationID, ComputerID, Name, MAC) VALUES (993601, 993701, 993901, 'trt router', '00:11:22:33:44:55')")
        Dim main As MireVia.frmMain = MireVia.modMain.objFrmMain
        GetType(MireVia.frmMain).GetField("objDB", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).SetValue(main, MireVia.modMain.objdbMain)
        Dim clients As New System.Windows.Forms.TreeNode(EvvaLin.Interfaces.Localization.FormLocalizer.GetString("Global.Clients"))
        m_Location = clients.Nodes.Add("trt acme").Nodes.Add("trt hq")
        clients.Nodes(0).Tag = 993801 : m_Location.Tag = 993701
        m_Location.Nodes.Add(New System.Windows.Forms.TreeNode("trt pc a") With {.Tag = 993901})
        m_Location.Nodes.Add(New System.Windows.Forms.TreeNode("trt pc b") With {.Tag = 993902})
        m_Location.Nodes.Add(New System.Windows.Forms.TreeNode(EvvaLin.Interfaces.Localization.FormLocalizer.GetString("Global.RetiredAssets")) With {.Tag = MireVia.frmMain.NavIn.RetiredAssets})
        m_Location.Nodes.Add(New System.Windows.Forms.TreeNode(EvvaLin.Interfaces.Localization.FormLocalizer.GetString("Global.Network")) With {.Tag = MireVia.frmMain.NavIn.Network})
        m_Location.Nodes(3).Nodes.Add(New System.Windows.Forms.TreeNode("trt router") With {.Tag = 993601})
        main.treeMain.Nodes.Add(clients)
        ' the tree sits in the navigation pane, as the window's Load puts it
        If main.treeMain.FindForm() Is Nothing Then main.navMain.Panel_ViewAll.Controls.Add(main.treeMain)
        ' the dialogs the items raise are answered Yes, or OK; the scheduler gets new parameters
        AddHandler m_Answer.Tick, Sub()
                                      For Each f As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form)().ToList()
                                          Dim scheduler = TryCast(f, MireVia.frmScriptScheduler)
                                          If scheduler IsNot Nothing AndAlso f.Modal Then
                                              scheduler.UcScriptSchedule1.txtParameters.Text = "trt=1"
                                              scheduler.btnOk.PerformClick()
                                          ElseIf f.Modal Then
                                              f.DialogResult = If(f.Controls.OfType(Of System.Windows.Forms.Button)().Any(Function(b) b.Text.Replace("&", "") = "Yes"), System.Windows.Forms.DialogResult.Yes, System.Windows.Forms.DialogResult.OK)
                                          End If
                                      Next
                                  End Sub
        m_Answer.Start()
    End Sub

    Private Shared Sub CleanUp()
        Run("DELETE FROM scheduledscripts WHERE ScriptID=993401")
        Run("DELETE FROM lt_scripts WHERE ScriptID=993401")
        Run("DELETE FROM computers WHERE ComputerID IN (993901, 993902, 993903, 993904)")
        Run("DELETE FROM retiredassets WHERE LocationID=993701")
        Run("DELETE FROM maintenancemode WHERE ComputerID IN (993901, 993902)")
        Run("DELETE FROM networkdevices WHERE DeviceID=993601")
        Run("DELETE FROM commands WHERE ComputerID IN (993901, 993902)")
        Run("DELETE FROM usersec WHERE ComputerID IN (993901, 993902)")
        Run("DELETE FROM locations WHERE LocationID=993701")
        Run("DELETE FROM clients WHERE ClientID=993801")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Answer.Dispose()
        m_Location.Parent.Parent.Remove()
        MireVia.modMain.objPlugin = Nothing
        EvvaLin.Interfaces.Localization.FormLocalizer.LocalizationService = m_Localizer
        CleanUp()
    End Sub

    ''' <summary>Right-clicks node (the tree builds its menu for it) and clicks the item text.</summary>
    Private Shared Sub Click(node As System.Windows.Forms.TreeNode, text As String)
        TreeMenuOf(node).MenuItems.Cast(Of System.Windows.Forms.MenuItem)().First(Function(m) m.Text = text).PerformClick()
    End Sub

    <Xunit.Fact>
    Public Sub DeletePC_RetiresTheComputerWithTheReason()
        Click(m_Location.Nodes(1), "Delete PC")
        Xunit.Assert.Equal(0L, CLng(Run("SELECT COUNT(*) FROM computers WHERE ComputerID=993902")))
        Xunit.Assert.Equal("Computer has been retired", Convert.ToString(Run("SELECT Comment FROM retiredassets WHERE ComputerID=993902")))
        Xunit.Assert.Equal(1L, CLng(Run("SELECT COUNT(*) FROM computers WHERE ComputerID=993901")))
    End Sub

    <Xunit.Fact>
    Public Sub RetiredAssetItems_RestoreAndDeleteTheAssets()
        Dim folder As System.Windows.Forms.TreeNode = m_Location.Nodes(2)
        MireVia.modMain.objFrmMain.FillRetiredNode(folder, 993701)
        Click(folder.Nodes.Cast(Of System.Windows.Forms.TreeNode)().First(Function(n) CInt(n.Tag) = 993501), "Restore Agent")
        Xunit.Assert.Equal("trt old a", Convert.ToString(Run("SELECT Name FROM computers WHERE ComputerID=993903")))
        Xunit.Assert.Equal(1L, CLng(Run("SELECT COUNT(*) FROM retiredassets WHERE LocationID=993701")))
        Click(folder, "Delete All Retired Assets")
        Xunit.Assert.Equal(0L, CLng(Run("SELECT COUNT(*) FROM retiredassets WHERE LocationID=993701")))
        Xunit.Assert.Equal(0, folder.Nodes.Count)
    End Sub

    <Xunit.Fact>
    Public Sub MaintenanceMode_IsSetForTheLocationsComputersAndCleared()
        Click(m_Location, "Set Maintenance Mode")
        Xunit.Assert.Equal("993901,993902", Convert.ToString(Run("SELECT GROUP_CONCAT(ComputerID ORDER BY ComputerID) FROM maintenancemode WHERE ComputerID IN (993901, 993902)")))
        Click(m_Location.Nodes(0), "Clear Maintenance Mode")
        Xunit.Assert.Equal("993902", Convert.ToString(Run("SELECT GROUP_CONCAT(ComputerID) FROM maintenancemode WHERE ComputerID IN (993901, 993902)")))
    End Sub

    <Xunit.Fact>
    Public Sub NetworkDeviceItems_IgnoreThroughTheProbeAndDelete()
        Dim device As System.Windows.Forms.TreeNode = m_Location.Nodes(3).Nodes(0)
        Click(device, "Ignore Device")
        Xunit.Assert.Equal("403:993601|00:11:22:33:44:55", Convert.ToString(Run("SELECT GROUP_CONCAT(Command, ':', Parameters) FROM commands WHERE ComputerID=993901")))
        Click(device, "Delete Device")
        Xunit.Assert.Equal(0L, CLng(Run("SELECT COUNT(*) FROM networkdevices WHERE DeviceID=993601")))
    End Sub

    <Xunit.Fact>
    Public Sub ScheduledScriptsWindow_EditScriptSchedule_SavesTheScheduleAsEdited()
        Run("INSERT INTO lt_scripts (ScriptID, ScriptName, ComputerScript) VALUES (993401, 'trt nightly', 1)")
        Run("INSERT INTO scheduledscripts (ScheduledID, ScriptID, ComputerID, NextRun, ScheduleType, `Interval`, Parameters, EffectiveStartDate) VALUES (993301, 993401, 993901, NOW(), 4, 1, '', NOW())")
        ' the console's cache holds the scripts, as after a script is saved
        MireVia.modMain.objCache.ReloadScripts = True
        MireVia.modMain.objCache.ReloadCache(MireVia.modMain.objdbfrm)
        Using frm As New MireVia.frmScheduledCommands() With {.Tag = "Scheduled\All Scheduled Scripts"}
            ShowWindow(frm)
            Dim list As System.Windows.Forms.ListView = frm.lstScheduledCommands
            list.Items.Cast(Of System.Windows.Forms.ListViewItem)().First(Function(r) CInt(r.Tag) = 993301).Selected = True
            For Each fi In GetType(System.Windows.Forms.ContextMenu).GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                If fi.FieldType Is GetType(System.Windows.Forms.Control) Then fi.SetValue(list.ContextMenu, list)
            Next
            list.ContextMenu.MenuItems.Cast(Of System.Windows.Forms.MenuItem)().First(Function(m) m.Text = "Edit Script Schedule").PerformClick()
        End Using
        Xunit.Assert.Equal("993901|993401|trt=1", Convert.ToString(Run("SELECT CONCAT(ComputerID, '|', ScriptID, '|', Parameters) FROM scheduledscripts WHERE ScheduledID=993301")))
    End Sub
End Class
