Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' Scripts, schedules, templates and role overrides as the user makes them: a script saved in the
''' editor is the one the tree renames, two Add Schedule and two Add Template windows save two
''' rows that reopen, a role picked in Add Role Override is applied to the computer, the debug
''' panel filtered by a client or a location lists that computer's scripts, and the If Plugin
''' Enabled condition offers the plugins.
''' </summary>
<Collection("Forms")>
Public Class ScriptFormsTests
    Private Const ComputerID As Integer = 990424

    Public Sub New()
        SignInForForms()
        Run("DELETE FROM lt_scripts WHERE ScriptName LIKE 'ftest script%'")
        Run("DELETE FROM schedules WHERE Name LIKE 'ftest schedule%'")
        Run("DELETE FROM templates WHERE Name LIKE 'ftest template%'")
        Run("DELETE FROM computerroledefinitions WHERE ComputerID=@p0", ComputerID)
        Run("DELETE FROM roledefinitions WHERE RoleName='ftest override role'")
        CleanUpDebugRows()
        Run("DELETE FROM plugins WHERE Name='ftest plugin'")
    End Sub

    Private Const DebugID As Integer = 990525

    Private Sub CleanUpDebugRows()
        For Each table In {"h_scripts", "runningscripts", "scripts"}
            Run("DELETE FROM " & table & " WHERE ScriptID IN (@p0, @p1)", DebugID, DebugID + 1)
        Next
        Run("DELETE FROM scriptfolders WHERE FolderID=@p0", DebugID)
        Run("DELETE FROM computers WHERE ComputerID IN (@p0, @p1)", DebugID, DebugID + 1)
        Run("DELETE FROM locations WHERE LocationID=@p0", DebugID)
        Run("DELETE FROM clients WHERE ClientID=@p0", DebugID)
    End Sub

    ''' <summary>
    ''' Scripts DebugID (and DebugID+1) running on computers DebugID (and DebugID+1) of client and
    ''' location DebugID, each logged a minute ago, and a shown debug panel handed to use; the rows
    ''' are removed afterwards.
    ''' </summary>
    Private Sub WithDebugPanel(runs As Integer, use As Action(Of ucScriptDebug))
        Run("INSERT INTO clients (ClientID, Name) VALUES (@p0, 'ftest debug client')", DebugID)
        Run("INSERT INTO locations (LocationID, ClientID, Name) VALUES (@p0, @p0, 'ftest debug location')", DebugID)
        Run("INSERT INTO scriptfolders (FolderID, Name) VALUES (@p0, 'ftest debug folder')", DebugID)
        For id = DebugID To DebugID + runs - 1
            Run("INSERT INTO computers (ComputerID, Name, ClientID, LocationID, LastContact) VALUES (@p0, CONCAT('ftest debug pc ', @p0), @p1, @p1, NOW())", id, DebugID)
            Run("INSERT INTO scripts (ScriptID, FolderID, Name) VALUES (@p0, @p1, CONCAT('ftest debug script ', @p0))", id, DebugID)
            Run("INSERT INTO runningscripts (ScriptID, ComputerID, Running) VALUES (@p0, @p0, 1)", id)
            Run("INSERT INTO h_scripts (ScriptID, ComputerID, HistoryDate, ScriptStatus) VALUES (@p0, @p0, NOW() - INTERVAL 1 MINUTE, 3)", id)
        Next
        Try
            Using host As New Form(), uc As New ucScriptDebug()
                host.Controls.Add(uc)
                ShowWindow(host)
                use(uc)
            End Using
        Finally
            CleanUpDebugRows()
        End Try
    End Sub

    ''' <summary>
    ''' One such run; the debug panel filtered by itemType runs until the list has a row (8 s at
    ''' most).
    ''' </summary>
    Private Function DebugPanelRows(itemType As String, recent As Boolean) As Integer
        Dim rows As Integer
        WithDebugPanel(1, Sub(uc)
                              uc.loadScripts(DebugID, itemType, "")
                              Dim list As ListView = If(recent, uc.lstRecentScripts, uc.lstScripts)
                              WaitFor(Function() list.Items.Count > 0)
                              rows = list.Items.Count
                          End Sub)
        Return rows
    End Function

    <Fact>
    Public Sub ScriptDebug_ClientFilterListsTheClientsRunningScript()
        Assert.Equal(1, DebugPanelRows("Client", False))
    End Sub

    <Fact>
    Public Sub ScriptDebug_LocationFilterListsTheLocationsRecentScript()
        Assert.Equal(1, DebugPanelRows("Location", True))
    End Sub

    <Fact>
    Public Sub ScriptDebug_AnotherAgentFilterListsOnlyThatAgentsScripts()
        WithDebugPanel(2, Sub(uc)
                              uc.loadScripts(DebugID, "Agent", "")
                              WaitFor(Function() uc.lstRecentScripts.Items.Count > 0)
                              uc.loadScripts(DebugID + 1, "Agent", "")
                              Dim lists = {uc.lstScripts, uc.lstRecentScripts}
                              WaitFor(Function() lists.All(Function(l) l.Items.Cast(Of ListViewItem)().Any(Function(i) i.Text.EndsWith("pc 990526"))))
                              For Each list In lists
                                  Assert.EndsWith("script 990526 on ftest debug pc 990526", list.Items.Cast(Of ListViewItem)().Single().Text)
                              Next
                          End Sub)
    End Sub

    <Fact>
    Public Sub ScriptDebug_ScriptThatFinishesLeavesTheRunningListWhileAnotherRuns()
        WithDebugPanel(2, Sub(uc)
                              uc.loadScripts(DebugID, "Client", "")
                              WaitFor(Function() uc.lstScripts.Items.Count = 2)
                              Run("UPDATE runningscripts SET Running=0 WHERE ScriptID=@p0", DebugID)
                              WaitFor(Function() uc.lstScripts.Items.Count < 2)
                              Assert.EndsWith("script 990526 on ftest debug pc 990526", uc.lstScripts.Items.Cast(Of ListViewItem)().Single().Text)
                          End Sub)
    End Sub

    <Fact>
    Public Sub ScriptDebug_ScriptRunningOnTwoAgentsShowsARowForEachAgent()
        WithDebugPanel(2, Sub(uc)
                              ' Script DebugID runs and logs on the second agent too.
                              Run("INSERT INTO runningscripts (ScriptID, ComputerID, Running) VALUES (@p0, @p1, 1)", DebugID, DebugID + 1)
                              Run("INSERT INTO h_scripts (ScriptID, ComputerID, HistoryDate, ScriptStatus) VALUES (@p0, @p1, NOW() - INTERVAL 1 MINUTE, 3)", DebugID, DebugID + 1)
                              uc.loadScripts(DebugID, "Client", DebugID.ToString())
                              WaitFor(Function() uc.lstScripts.Items.Count = 2)
                              Dim texts = uc.lstScripts.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text.Substring(i.Text.IndexOf("script "))).OrderBy(Function(t) t)
                              Assert.Equal({"script 990525 on ftest debug pc 990525", "script 990525 on ftest debug pc 990526"}, texts)
                          End Sub)
    End Sub

    <Fact>
    Public Sub ScriptDebug_SelectedScriptOfAnAgentWithoutContactShowsItsLogRowOnce()
        WithDebugPanel(1, Sub(uc)
                              ' The script runs on a second agent too.
                              Run("INSERT INTO runningscripts (ScriptID, ComputerID, Running) VALUES (@p0, @p1, 1)", DebugID, DebugID + 1)
                              uc.loadScripts(DebugID, "Agent", "")
                              WaitFor(Function() uc.lstScripts.Items.Count > 0)
                              uc.lstScripts.Items(0).Selected = True
                              WaitFor(Function() uc.lstLogs.Items.Count > 0)
                              Assert.Equal(1, uc.lstLogs.Items.Count)
                          End Sub)
    End Sub

    <Fact>
    Public Sub ScriptEditor_PluginEnabledConditionListsThePlugins()
        ' Function 225 (If Plugin Enabled) as the cache holds its row: the plugin, then where to jump.
        Dim row As New Hashtable From {{"FunctionID", "225"}, {"Name", "If Plugin Enabled"}, {"Parameters", "2"}, {"FunctionType", "1"},
                                       {"ParamNames", "Plugin|Jump to"}, {"Description", "Checks a plugin|The plugin|Line or label to jump to"}}
        Dim cached As Boolean = modMain.objCache.Functions.ContainsKey(225)
        If Not cached Then modMain.objCache.Functions.Add(225, row)
        Run("INSERT INTO plugins (Name, GUID) VALUES ('ftest plugin', 'ftest-plugin-guid')")
        Try
            Using frm As New frmScripts(0, 0), closer As New DialogCloser()
                ShowWindow(frm)
                frm.BuildFunctionPanel(frm.pnlIF, 225, frm.lblIF, New ArrayList, True)
                Assert.Equal(0, closer.Closed)
                Assert.Equal(1, frm.pnlIF.Controls.Find("IFParam1", True).Length)
                Dim plugin As ComboBox = frm.pnlIF.Controls.Find("IFParam0", True).OfType(Of ComboBox)().Single()
                Assert.Equal("ftest-plugin-guid", frm.GetStringIDFromCombo(plugin))
            End Using
        Finally
            If Not cached Then modMain.objCache.Functions.Remove(225)
            Run("DELETE FROM plugins WHERE Name='ftest plugin'")
        End Try
    End Sub

    ''' <summary>The first item of a tree menu such as Schedules > Add Schedule.</summary>
    Private Shared Function AddMenuItem(parent As String, item As String) As MenuItem
        Return New MenuItem(parent, {New MenuItem(item)}).MenuItems(0)
    End Function

    <Fact>
    Public Sub ScriptEditor_SavedScriptIsTheOneTheTreeRenames()
        Using frm As New frmScripts(0, 0), closer As New DialogCloser()
            ShowWindow(frm)
            frm.txtName.Text = "ftest script"
            frm.btnSave.PerformClick()
            Assert.Equal(0, closer.Closed)
        End Using
        Dim id As Integer = CInt(Run("SELECT ScriptID FROM lt_scripts WHERE ScriptName='ftest script'"))
        Assert.True(RenameScript(id, "ftest script renamed"))
        Using frm As New frmScripts(id, 0), closer As New DialogCloser()
            ShowWindow(frm)
            Assert.Equal("ftest script renamed", frm.txtName.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AddSchedule_TwiceSavesTwoSchedulesThatReopen()
        ' The add-ons' schedules (none: their loader, clsPlugin, needs WPF, which Mono lacks).
        Dim noAddOns = DirectCast(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(clsPlugin)), clsPlugin)
        noAddOns.SchedulePlugin = New Hashtable
        modMain.objPlugin = noAddOns
        Using closer As New DialogCloser()
            For Each name In {"ftest schedule 1", "ftest schedule 2"}
                modMain.objFrmMain.OpenWindow_Schedule(AddMenuItem("Schedules", "Add Schedule"), EventArgs.Empty, 0)
                Dim frm = DirectCast(modMain.g_OpenWindows.List("New Schedule\New Schedule"), frmSchedule)
                frm.txtName.Text = name
                frm.btnSave.PerformClick()
            Next
            Dim ids = Run("SELECT GROUP_CONCAT(ScheduleID ORDER BY Name) FROM schedules WHERE Name LIKE 'ftest schedule%'").ToString().Split(","c)
            Assert.Equal(2, ids.Length)
            For Each frm In modMain.g_OpenWindows.List.Values.OfType(Of frmSchedule)().ToList()
                frm.Close()
            Next
            modMain.objFrmMain.OpenWindow_Schedule(Nothing, EventArgs.Empty, CInt(ids(1)))
            Dim reopened = DirectCast(modMain.g_OpenWindows.List("frmSchedule\Schedule - " & ids(1)), frmSchedule)
            Assert.Equal("ftest schedule 2", reopened.txtName.Text)
            reopened.Close()
            Assert.Equal(0, closer.Closed)
        End Using
        modMain.objPlugin = Nothing
    End Sub

    <Fact>
    Public Sub Schedule_WithAnEmptyScanDate_OpensWithItsSetScans()
        Dim id As Integer = CInt(Run("INSERT INTO schedules (Name, SystemInv) VALUES ('ftest schedule empty', '2020-06-15 10:00:00'); SELECT LAST_INSERT_ID();"))
        Using frm As New frmSchedule(id), closer As New DialogCloser()
            ShowWindow(frm)
            Assert.Equal(5, frm.cbxHDay.SelectedIndex)
        End Using
        Run("DELETE FROM schedules WHERE ScheduleID=@p0", id)
    End Sub

    <Fact>
    Public Sub AddTemplate_TwiceSavesTwoTemplatesThatReopenWithTheirSettings()
        ' Mono's data binding refuses the language pack combo's SelectedValue in Load; the rest of the
        ' window is unaffected.
        Dim loadErrors As New List(Of Exception)
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(s, e) loadErrors.Add(e.Exception)
        AddHandler Application.ThreadException, onError
        Try
            Using closer As New DialogCloser()
                For Each name In {"ftest template 1", "ftest template 2"}
                    modMain.objFrmMain.OpenWindow_Templates(AddMenuItem("Templates", "Add Template"), EventArgs.Empty)
                    Application.DoEvents()
                    Dim frm = DirectCast(modMain.g_OpenWindows.List("New Template\New Template"), frmTemplate)
                    frm.txtName.Text = name
                    frm.chkBackupPass.Checked = True
                    frm.txtBackupPass.Text = "pw " & name
                    frm.chkU.Checked = True
                    frm.cbxUDay.SelectedIndex = 3
                    frm.btnSave.PerformClick()
                Next
                Dim id As Integer = CInt(Run("SELECT TemplateID FROM templates WHERE Name='ftest template 2'"))
                Assert.Equal(2L, Convert.ToInt64(Run("SELECT COUNT(*) FROM templates WHERE Name LIKE 'ftest template%'")))
                Assert.Equal(id, DirectCast(modMain.g_OpenWindows.List("Templates\Template - " & id), frmTemplate).m_TemplateID)
                Using frm As New frmTemplate(id, 0)
                    ShowWindow(frm)
                    frm.LoadData()
                    Assert.Equal("ftest template 2", frm.txtName.Text)
                    Assert.Equal("pw ftest template 2", frm.txtBackupPass.Text)
                    Assert.True(frm.chkBackupPass.Checked)
                    Assert.Equal(3, frm.cbxUDay.SelectedIndex)
                    Assert.False(frm.chkTrayText.Checked)
                End Using
                Assert.Equal(0, closer.Closed)
            End Using
        Finally
            RemoveHandler Application.ThreadException, onError
            For Each frm In modMain.g_OpenWindows.List.Values.OfType(Of frmTemplate)().ToList()
                frm.Close()
            Next
        End Try
    End Sub

    <Fact>
    Public Sub AddRoleOverride_AppliesThePickedRoleToTheComputer()
        Run("INSERT INTO roledefinitions (RoleName) VALUES ('ftest override role')")
        Using frm As New frmRoleDetectionOverrides(ComputerID), closer As New DialogCloser()
            ShowWindow(frm)
            Dim picker As New Timer With {.Interval = 100}
            AddHandler picker.Tick, Sub()
                                        Dim dlg = Application.OpenForms.OfType(Of frmAddRoleOverride)().FirstOrDefault()
                                        If dlg Is Nothing OrElse dlg.lstRoles.Items.Count = 0 Then Return
                                        picker.Stop()
                                        dlg.lstRoles.SelectedIndex = dlg.lstRoles.FindStringExact("ftest override role")
                                        dlg.btnOK.PerformClick()
                                    End Sub
            picker.Start()
            RaiseClick(frm.AddButton)
            picker.Dispose()
            Assert.Equal("ftest override role", frm.OverrideGridView.GetRow(0).ToString())
        End Using
        Assert.Equal(1L, Convert.ToInt64(Run("SELECT COUNT(*) FROM computerroledefinitions c JOIN roledefinitions r USING (RoleDefinitionId) WHERE c.ComputerID=@p0 AND c.Type=1 AND r.RoleName='ftest override role'", ComputerID)))
        Run("DELETE FROM computerroledefinitions WHERE ComputerID=@p0", ComputerID)
    End Sub
End Class
