Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' A custom command run from a location node, a search node and the Clients root of the main tree,
''' a disabled schedule edited in the scheduled scripts window, and a custom command exported as an
''' expansion and imported back (rows 9305xx).
''' </summary>
<Collection("Forms")>
Public Class CustomCommandScheduleTests
    Implements IDisposable

    Private ReadOnly m_Localizer As EvvaLin.Interfaces.Localization.ILocalizationService = EvvaLin.Interfaces.Localization.FormLocalizer.LocalizationService

    Public Sub New()
        SignInForForms()
        ' The tree's texts come from the localization service StartMe sets.
        EvvaLin.Interfaces.Localization.FormLocalizer.LocalizationService = MireVia.Localization.LocalizationService.Instance
        CleanUp()
        Run("INSERT INTO clients (ClientID, Name) VALUES (930511, 'ccsched test client')")
        Run("INSERT INTO locations (LocationID, Name, ClientID) VALUES (930521, 'ccsched test location', 930511)")
        Run("INSERT INTO computers (ComputerID, Name, ClientID, LocationID) VALUES (930531, 'ccsched test pc a', 930511, 930521), (930532, 'ccsched test pc b', 930511, 930521)")
        Run("INSERT INTO agentcomputerdata (ComputerID) VALUES (930531), (930532)")
    End Sub

    Private Shared Sub CleanUp()
        Run("DELETE FROM commands WHERE ComputerID IN (930531, 930532)")
        Run("DELETE FROM computers WHERE ComputerID IN (930531, 930532)")
        Run("DELETE FROM agentcomputerdata WHERE ComputerID IN (930531, 930532)")
        Run("DELETE FROM locations WHERE LocationID=930521")
        Run("DELETE FROM searches WHERE SearchID=930561")
        Run("DELETE FROM clients WHERE ClientID=930511")
        Run("DELETE FROM customcommands WHERE Name LIKE 'ccsched test%'")
        Run("DELETE FROM scheduledscripts WHERE ScheduledID=930551")
        Run("DELETE FROM lt_scripts WHERE ScriptID=930541")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        EvvaLin.Interfaces.Localization.FormLocalizer.LocalizationService = m_Localizer
        CleanUp()
    End Sub

    <Theory>
    <InlineData("Global.Clients")>
    <InlineData("Global.Searches")>
    Public Sub CustomCommand_RunFromALocationOrSearchNode_QueuesItForEachComputerOfTheNode(top As String)
        Run("INSERT INTO searches (SearchID, ComputerID) VALUES (930561, 930531), (930561, 930532)")
        Dim id As Integer = CInt(Run("INSERT INTO customcommands (Name, Command, Parameters, Local, ExtraField) VALUES ('ccsched test cmd', 'cmd.exe', '/c echo %ComputerName%', 10, '0'); SELECT LAST_INSERT_ID();"))
        Dim main As frmMain = modMain.objFrmMain
        Dim clients As New TreeNode(EvvaLin.Interfaces.Localization.FormLocalizer.GetString(top))
        Dim location As TreeNode = clients.Nodes.Add("ccsched test client").Nodes.Add("ccsched test location")
        clients.Nodes(0).Tag = 930511 : location.Tag = 930521
        ' a computer search (image 191) of the two computers
        If top = "Global.Searches" Then location = clients.Nodes(0) : location.Tag = "930561" : location.ImageIndex = 191
        main.treeMain.Nodes.Add(clients)
        If main.treeMain.FindForm() Is Nothing Then main.navMain.Panel_ViewAll.Controls.Add(main.treeMain)
        Try
            ' The right-click builds the node's menu; the command sits in Commands > Network, as
            ' fillCCommands lists a command of Local 10 ("name" & Chr(0) & "id").
            Dim menu As ContextMenu = TreeMenuOf(location)
            Dim network As MenuItem = menu.MenuItems.Cast(Of MenuItem)().First(Function(m) m.Text = "Commands").MenuItems(4)
            Dim item As MenuItem = network.MenuItems.Add("ccsched test cmd" & ChrW(0) & id, New EventHandler(AddressOf modCommands.SendCustomCommand))
            item.PerformClick()
            network.MenuItems.Remove(item)
        Finally
            clients.Remove()
        End Try
        ' each computer gets its own %ComputerName%
        Assert.Equal("930531 cmd.exe!!!/c echo ccsched test pc a,930532 cmd.exe!!!/c echo ccsched test pc b", Convert.ToString(Run("SELECT GROUP_CONCAT(ComputerID, ' ', Parameters ORDER BY ComputerID) FROM commands WHERE Command=@p0", id)))
    End Sub

    <Fact>
    Public Sub CustomCommand_RunFromTheTopClientsNode_QueuesItForAllComputersOnceConfirmed()
        Dim id As Integer = CInt(Run("INSERT INTO customcommands (Name, Command, Parameters, Local, ExtraField) VALUES ('ccsched test all', 'cmd.exe', '/c echo %treetext%', 10, '0'); SELECT LAST_INSERT_ID();"))
        Dim main As frmMain = modMain.objFrmMain
        Dim clients As New TreeNode(EvvaLin.Interfaces.Localization.FormLocalizer.GetString("Global.Clients"))
        main.treeMain.Nodes.Add(clients)
        If main.treeMain.FindForm() Is Nothing Then main.navMain.Panel_ViewAll.Controls.Add(main.treeMain)
        Try
            ' The command on the root's menu, as fillCCommands adds one ("name" & Chr(0) & "id").
            Dim menu As ContextMenu = TreeMenuOf(clients)
            Dim item As MenuItem = menu.MenuItems.Add("ccsched test all" & ChrW(0) & id, New EventHandler(AddressOf modCommands.SendCustomCommand))
            Using closer As New DialogCloser(DialogResult.Yes)
                item.PerformClick()
                Assert.Equal(1, closer.Closed)
            End Using
            menu.MenuItems.Remove(item)
            Assert.Equal("930531 cmd.exe!!!/c echo " & clients.Text & ",930532 cmd.exe!!!/c echo " & clients.Text, Convert.ToString(Run("SELECT GROUP_CONCAT(ComputerID, ' ', Parameters ORDER BY ComputerID) FROM commands WHERE Command=@p0 AND ComputerID IN (930531, 930532)", id)))
        Finally
            clients.Remove()
            Run("DELETE FROM commands WHERE Command=@p0", id)
        End Try
    End Sub

    <Fact>
    Public Sub EditScriptSchedule_SavedUnchanged_KeepsDisabledAndSkipOffline()
        Run("INSERT INTO lt_scripts (ScriptID, ScriptName, ComputerScript) VALUES (930541, 'ccsched test script', 1)")
        Run("INSERT INTO scheduledscripts (ScheduledID, ScriptID, ComputerID, NextRun, ScheduleType, `Interval`, Parameters, EffectiveStartDate, Disabled, SkipOffline) VALUES (930551, 930541, 930531, NOW(), 4, 1, '', NOW(), 1, 1)")
        modMain.objCache.ReloadScripts = True
        modMain.objCache.ReloadCache(modMain.objdbfrm)
        ' the scheduler opened by Edit Script Schedule is saved with OK
        Dim ok As New Timer With {.Interval = 100}
        AddHandler ok.Tick, Sub()
                                Dim scheduler = Application.OpenForms.OfType(Of frmScriptScheduler)().FirstOrDefault()
                                If scheduler IsNot Nothing AndAlso scheduler.Modal Then scheduler.btnOk.PerformClick()
                            End Sub
        ok.Start()
        Using frm As New frmScheduledCommands(930531) With {.Tag = "Scheduled\ccsched test pc a Scheduled Scripts"}
            ShowWindow(frm)
            Dim list As ListView = frm.lstScheduledCommands
            list.Items.Cast(Of ListViewItem)().First(Function(r) CInt(r.Tag) = 930551).Selected = True
            ShownOn(list.ContextMenu, list)
            list.ContextMenu.MenuItems.Cast(Of MenuItem)().First(Function(m) m.Text = "Edit Script Schedule").PerformClick()
        End Using
        ok.Dispose()
        Assert.Equal("1|1", Convert.ToString(Run("SELECT CONCAT(Disabled, '|', SkipOffline) FROM scheduledscripts WHERE ScheduledID=930551")))
    End Sub

    <Fact>
    Public Sub CustomCommandExpansion_Imported_ArrivesAsANewCommand()
        Dim id As Integer = CInt(Run("INSERT INTO customcommands (Name, Command, Parameters, DataToSend, Local, ExtraField) VALUES ('ccsched test exp', 'cmd.exe', '/c dir', 'y', 12, '0'); SELECT LAST_INSERT_ID();"))
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "ccsched-test-expansion.xml")
        ' what the custom command window's Export writes
        Assert.True(modMain.objdbfrm.MakeExpansion("customcommands", "ID", id.ToString(), True, file, ""))
        Using closer As New DialogCloser()
            modExpansion.importExpansion(modExpansion.getExpansion(file), True)
        End Using
        Assert.Equal("ccsched test exp:cmd.exe:/c dir:y:12", Convert.ToString(Run("SELECT GROUP_CONCAT(Name, ':', Command, ':', Parameters, ':', DataToSend, ':', Local) FROM customcommands WHERE Name='ccsched test exp' AND ID<>@p0", id)))
    End Sub
End Class
