Imports MireVia
Imports MireVia.MessagingService.InternalCommands.RemoteCommand
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Remote commands reach exactly their targets (two computers at two locations of two clients):
''' one computer's command, a location's and a client's, the computer window's list menus, the
''' network commands of the computer menus, the tree's Delete items, the redirector menus, and the
''' agent's answer coming back.
''' </summary>
<Collection("Forms")>
Public Class RemoteCommandTargetTests
    Implements IDisposable

    Private Const PcA As Integer = 990901, PcB As Integer = 990902

    Public Sub New()
        SignInForForms()
        CleanUp()
        Run("INSERT INTO clients (ClientID, Name) VALUES (990801, 'rtest acme'), (990802, 'rtest beta')")
        Run("INSERT INTO locations (LocationID, Name, ClientID) VALUES (990701, 'rtest hq', 990801), (990702, 'rtest depot', 990802)")
        Run("INSERT INTO computers (ComputerID, Name, ClientID, LocationID) VALUES (@p0, 'rtest pc a', 990801, 990701), (@p1, 'rtest pc b', 990802, 990702)", PcA, PcB)
        Run("INSERT INTO usersec (UserID, ClientID, ComputerID, Permission) VALUES (@p2, 990801, @p0, 1), (@p2, 990802, @p1, 1)", PcA, PcB, modMain.g_Permissions.User.UserID)
    End Sub

    Private Shared Sub CleanUp()
        Run("DELETE FROM commands WHERE ComputerID IN (@p0, @p1)", PcA, PcB)
        Run("DELETE FROM usersec WHERE ComputerID IN (@p0, @p1)", PcA, PcB)
        Run("DELETE FROM computers WHERE ComputerID IN (@p0, @p1)", PcA, PcB)
        Run("DELETE FROM locations WHERE LocationID IN (990701, 990702)")
        Run("DELETE FROM clients WHERE ClientID IN (990801, 990802)")
        Run("DELETE FROM templates WHERE Name='rtest template'")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CleanUp()
    End Sub

    Private Shared Function Queued(computerId As Integer) As String
        Return Convert.ToString(Run("SELECT IFNULL(GROUP_CONCAT(CONCAT(Command, ':', Parameters) ORDER BY CmdID SEPARATOR ','), '') FROM commands WHERE ComputerID=@p0", computerId))
    End Function

    <Fact>
    Public Sub CommandForOneComputer_IsQueuedForItAlone_AndItsAnswerIsPublished()
        Dim cmdId As Integer
        Assert.True(modCommands.sendCommand(PcA, modEnums.RemoteCommandIDs.ipConfig, "all", -1, False, 0, "", False, False, False, 0, 0, "", "", cmdId))
        Assert.Equal("15:all", Queued(PcA))
        Assert.Equal("", Queued(PcB))

        Dim received As ModifiedMessage = Nothing
        Dim listener As New Object
        MessagingService.MessagingService.Instance.Register(Of ModifiedMessage)(listener, Nothing, Sub(m) If m.CommandId = cmdId Then received = m)
        Run("UPDATE commands SET Status=3, Output='Windows IP Configuration' WHERE CmdID=@p0", cmdId)
        MessagingService.RemoteCommands.RemoteCommandMessageManager.CheckFinished()
        Assert.NotNull(received)
        Assert.Equal(PcA, received.TargetId)
        Assert.Equal("Windows IP Configuration", received.Output)
        Assert.Equal(3, CInt(received.RemoteCommandStatus))
    End Sub

    <Fact>
    Public Sub CommandForALocationOrAClient_IsQueuedForTheirComputersOnly()
        modCommands.sendCommand(Nothing, New modCommands.EvvaLinCommandArgs With {.CommandID = modEnums.RemoteCommandIDs.ipConfig, .bAllComputers = True, .LocationID = 990701})
        Assert.Equal("15:", Queued(PcA))
        Assert.Equal("", Queued(PcB))
        modCommands.sendCommand(Nothing, New modCommands.EvvaLinCommandArgs With {.CommandID = modEnums.RemoteCommandIDs.ipRenew, .bAllLocations = True, .ClientID = 990802})
        Assert.Equal("15:", Queued(PcA))
        Assert.Equal("14:", Queued(PcB))
    End Sub

    <Fact>
    Public Sub ComputerWindowListMenu_SendsItsCommandForEachSelectedRow()
        Using frm As New frmOutput(PcA), closer As New DialogCloser()
            Dim args As New modCommands.EvvaLinCommandArgs With {.CommandName = "Stop Service", .TargetForm = frm, .computerID = PcA,
                .ListItems = {New ListViewItem("Spooler") With {.Tag = "Spooler"}, New ListViewItem("W32Time") With {.Tag = "W32Time"}}}
            Assert.True(modCommands.ProcessCommand(args))
            args = New modCommands.EvvaLinCommandArgs With {.CommandName = "Cancel All Jobs", .TargetForm = frm, .computerID = PcA,
                .ListItems = {New ListViewItem("HP LaserJet") With {.Tag = "7"}}}
            Assert.True(modCommands.ProcessCommand(args))
        End Using
        Assert.Equal("58:Spooler,58:W32Time,44:HP LaserJet", Queued(PcA))
        Assert.Equal("", Queued(PcB))
    End Sub

    <Fact>
    Public Sub NetworkMenuCommand_AsksForItsAddressAndQueuesItForEachComputer()
        Dim answer As New Timer With {.Interval = 100}
        AddHandler answer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        If f.Modal Then
                                            For Each t As TextBox In f.Controls.OfType(Of TextBox)()
                                                t.Text = "10.0.0.1"
                                            Next
                                            f.DialogResult = DialogResult.OK
                                        End If
                                    Next
                                End Sub
        answer.Start()
        Try
            Dim ping As New Commands.Computer.Network.QuickPingCommand(New ControlCenterDAL(modMain.objdbfrm))
            Assert.Equal(Global.IxbeDor.Classes.Constants.ComputerQuickPingCommandCommandGuid, ping.CommandKey)
            ping.Execute(New List(Of Integer) From {PcA, PcB})
        Finally
            answer.Dispose()
        End Try
        Assert.Equal("81:10.0.0.1", Queued(PcA))
        Assert.Equal("81:10.0.0.1", Queued(PcB))
    End Sub

    <Fact>
    Public Sub TreeDeleteTemplate_DeletesTheTemplate()
        Dim templateId As Integer = CInt(Run("INSERT INTO templates (Name) VALUES ('rtest template'); SELECT LAST_INSERT_ID();"))
        Dim main As frmMain = modMain.objFrmMain
        Dim node As New TreeNode("rtest template") With {.Tag = templateId}
        main.treeMain.Nodes.Add(node)
        main.treeMain.SelectedNode = node
        modMain.m_SaVedNode = node
        ' the main window's connection, as its Load sets it
        GetType(frmMain).GetField("objDB", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).SetValue(main, modMain.objdbMain)
        Dim templates As MenuItem = CType(GetType(frmMain).GetField("_mnuTemplates", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(main), MenuItem)
        Dim item As MenuItem = templates.MenuItems.Cast(Of MenuItem)().First(Function(m) m.Text = "Delete Template")
        ' the tree's menu holds the item, shown on the tree (a right-click)
        Dim treeMenu As ContextMenu = item.GetContextMenu()
        If treeMenu IsNot Nothing Then
            For Each f In {"src_control", "sourceControl"}
                Dim fi = GetType(ContextMenu).GetField(f, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                If fi IsNot Nothing Then fi.SetValue(treeMenu, main.treeMain)
            Next
        End If
        Using answerer As New DialogCloser(DialogResult.Yes)
            item.PerformClick()
            Assert.Equal(1, answerer.Closed)
        End Using
        Assert.Equal(0L, CLng(Run("SELECT COUNT(*) FROM templates WHERE TemplateID=@p0", templateId)))
        Assert.Equal(0L, CLng(Run("SELECT COUNT(*) FROM commands WHERE Command=0")))
    End Sub

    <Fact>
    Public Sub RedirectorMenu_EntryKeepsItsRedirectorId_AndStartsOnTheComputerOfItsPanel()
        Run("DELETE FROM redirectors WHERE Name='rtest vnc'")
        Dim redirectorId As Integer = CInt(Run("INSERT INTO redirectors (Name, Computer, Device) VALUES ('rtest vnc', 1, 0); SELECT LAST_INSERT_ID();"))
        Try
            modRedirectorMenus.InitRedirectors()
            ' the computer window and the tunnel panel put a clone of the menu on their controls
            Dim menu As New ContextMenu
            menu.MenuItems.Add(modRedirectorMenus.GetAgentRedirectorMenus(PcA).CloneMenu())
            ' SetDefaultRemote and the context menus read the entry's Tag as the redirector id
            Assert.Equal(redirectorId, menu.MenuItems(0).MenuItems.Cast(Of MenuItem)().First(Function(m) m.Text = "rtest vnc").Tag)
            ' the user gives the session's reason in the dialog that asks for it
            Using answer As New Timer With {.Interval = 100}
                AddHandler answer.Tick, Sub()
                                            For Each f In Application.OpenForms.OfType(Of frmInputBox)().ToList()
                                                f.DialogResult = DialogResult.OK
                                            Next
                                        End Sub
                answer.Start()
                Click(menu, New Label With {.Tag = PcB}, "rtest vnc")
            End Using
            Assert.NotEqual("", Queued(PcB))
            Assert.Equal("", Queued(PcA))
        Finally
            Run("DELETE FROM redirectors WHERE Name='rtest vnc'")
        End Try
    End Sub
    ''' <summary>Clicks the item of a window's menu as a right click on the control it belongs to shows it.</summary>
    Private Shared Sub Click(menu As ContextMenu, source As Control, text As String)
        For Each f In {"src_control", "sourceControl"}
            Dim fi = GetType(ContextMenu).GetField(f, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            If fi IsNot Nothing Then fi.SetValue(menu, source)
        Next
        Dim all As Func(Of Menu.MenuItemCollection, IEnumerable(Of MenuItem)) = Nothing
        all = Function(items) items.Cast(Of MenuItem)().SelectMany(Function(m) {m}.Concat(all(m.MenuItems)))
        all(menu.MenuItems).First(Function(m) m.Text = text).PerformClick()
    End Sub

    Private Shared Function Internal(computerId As Integer) As String
        Return Convert.ToString(Run("SELECT IFNULL(GROUP_CONCAT(CONCAT(InternalCommandID, ':', CommandName) ORDER BY ID SEPARATOR ','), '') FROM internalcommands WHERE Data LIKE CONCAT('%""ComputerId"":', @p0, '%')", computerId))
    End Function

    <Fact>
    Public Sub ComputerWindowProcessAndShareMenus_ClassifyToggleLockDownAndUnshare()
        Run("INSERT INTO processes (ComputerID, Name, ProcID) VALUES (@p0, 'notepad.exe', 4242), (@p0, 'calc.exe', 4343)", PcA)
        Run("UPDATE computers SET Shares='Docs:Temp' WHERE ComputerID=@p0", PcA)
        Run("DELETE FROM internalcommands")
        Try
            Using frm As New frmOutput(PcA) With {.Tag = "Computers\rtest pc a"}, closer As New DialogCloser()
                ShowWindow(frm)
                frm.tabClients.SelectedTab = frm.tabProcesses
                frm.fillProcesses()
                frm.lstProcesses.Items.Cast(Of ListViewItem)().First(Function(r) r.Text = "notepad.exe").Selected = True
                Click(frm.lstProcesses.ContextMenu, frm.lstProcesses, "Virus or Spyware")
                Click(frm.lstProcesses.ContextMenu, frm.lstProcesses, "Toggle All")
                Assert.Equal(2, frm.lstProcesses.CheckedItems.Count)
                Click(frm.lstProcesses.ContextMenu, frm.lstProcesses, "LockDown")
                Click(frm.lstProcesses.ContextMenu, frm.lstProcesses, "Disable LockDown")
                frm.tabClients.SelectedTab = frm.tabNetwork
                frm.lstShares.SelectedItem = "Docs"
                Click(frm.lstShares.ContextMenu, frm.lstShares, "UnShare Folder")
            End Using
            Assert.Equal("7:ClassifyMessage", Internal(PcA))
            Assert.Equal("210:calc.exe|notepad.exe,210:,94:Docs", Queued(PcA))
        Finally
            Run("DELETE FROM processes WHERE ComputerID=@p0", PcA)
        End Try
    End Sub

    <Fact>
    Public Sub ComputerWindowSoftwareMenu_IsTheRowsMenu_AndBlacklistsTheApplication()
        Run("DELETE FROM applicationblacklist WHERE Name='rtest zip'")
        ' the list's columns as the window first shows them (none saved by an earlier run)
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\Evvalin\Client\Lists\Agent Software", False)
        Run("INSERT INTO software (computerid, name, Version) VALUES (@p0, 'rtest zip', '19')", PcA)
        Try
            Using frm As New frmOutput(PcA) With {.Tag = "Computers\rtest pc a"}, closer As New DialogCloser()
                ShowWindow(frm)
                frm.tabClients.SelectedTab = frm.tabSoftware
                frm.fillSoftware()
                Dim rows As ListView = frm.lstSoftware.MainList
                Dim sw As Stopwatch = Stopwatch.StartNew()
                Do Until rows.Items.Count > 0 OrElse sw.ElapsedMilliseconds > 8000
                    Application.DoEvents()
                Loop
                rows.Items(0).Selected = True
                Click(frm.lstSoftware.ContextMenu, rows, "Resend Software")
                Click(frm.lstSoftware.ContextMenu, rows, "Add to Blacklist")
            End Using
            Assert.Equal("21:", Queued(PcA))
            Assert.Equal(1L, CLng(Run("SELECT COUNT(*) FROM applicationblacklist WHERE Name='rtest zip'")))
        Finally
            Run("DELETE FROM software WHERE computerid=@p0", PcA)
            Run("DELETE FROM applicationblacklist WHERE Name='rtest zip'")
        End Try
    End Sub

    <Fact>
    Public Sub ScheduledScriptsWindow_DeleteScriptSchedule_DeletesTheChosenSchedule()
        Run("DELETE FROM lt_scripts WHERE ScriptID=990601")
        Run("INSERT INTO lt_scripts (ScriptID, ScriptName) VALUES (990601, 'rtest nightly')")
        Dim keep As Integer = CInt(Run("INSERT INTO scheduledscripts (ScriptID, ComputerID, NextRun, ScheduleType) VALUES (990601, @p0, NOW(), 1); SELECT LAST_INSERT_ID();", PcA))
        Dim doomed As Integer = CInt(Run("INSERT INTO scheduledscripts (ScriptID, ComputerID, NextRun, ScheduleType) VALUES (990601, @p0, NOW(), 1); SELECT LAST_INSERT_ID();", PcB))
        Try
            Using frm As New frmScheduledCommands() With {.Tag = "Scheduled\All Scheduled Scripts"}, answerer As New DialogCloser(DialogResult.Yes)
                ShowWindow(frm)
                frm.lstScheduledCommands.Items.Cast(Of ListViewItem)().First(Function(r) CInt(r.Tag) = doomed).Selected = True
                Click(frm.lstScheduledCommands.ContextMenu, frm.lstScheduledCommands, "Delete Script Schedule")
                Assert.Equal(1, answerer.Closed)
            End Using
            Assert.Equal(CStr(keep), Convert.ToString(Run("SELECT GROUP_CONCAT(ScheduledID) FROM scheduledscripts WHERE ScriptID=990601")))
        Finally
            Run("DELETE FROM scheduledscripts WHERE ScriptID=990601")
            Run("DELETE FROM lt_scripts WHERE ScriptID=990601")
        End Try
    End Sub
End Class
