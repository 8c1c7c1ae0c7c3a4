Imports System.Reflection
Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' Saves of the console's windows that rest on the SQL they build and the database they need
''' (CheckString's quoting, keys, column types, seed rows, cache dates), each reached as the user
''' reaches it and read back from the rows. Rows of the tests are named dbj* and removed again.
''' </summary>
<Collection("Forms")>
Public Class DatabaseJobsTests
    Implements IDisposable

    Public Sub New()
        SignInForForms()
        ' the console's texts, as StartMe joins them
        EvvaLin.Interfaces.Localization.FormLocalizer.LocalizationService = MireVia.Localization.LocalizationService.Instance
        ' signed in as the program signs in: the rights of objConfig's user (admin, super admin),
        ' which the cache's reloads build again
        Dim context As New Global.EvvaLinCommon.ManagedSqlContext(New ManagedSQLConnection(modMain.objConfig))
        modMain.g_Permissions = New PermissionsManager(modMain.objConfig.Username, New Global.EvvaLinCommon.PermissionRepository(modMain.objConfig, New EvvaLinConnection.EvvaLinConnectionFactory, context))
        ' the main window's connection and the tree's fixed nodes, as its Load sets them (the tests
        ' do not show it)
        GetType(frmMain).GetField("objDB", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(modMain.objFrmMain, modMain.objdbMain)
        GetType(frmMain).GetField("localizer", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(modMain.objFrmMain, MireVia.Localization.LocalizationService.Instance)
        ' the add-ons: none (their loader, clsPlugin, needs WPF)
        Dim noAddOns = DirectCast(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(clsPlugin)), clsPlugin)
        For Each f In GetType(clsPlugin).GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
            If f.FieldType Is GetType(ArrayList) OrElse f.FieldType Is GetType(Hashtable) Then f.SetValue(noAddOns, Activator.CreateInstance(f.FieldType))
        Next
        modMain.objPlugin = noAddOns
        If modMain.objFrmMain.treeMain.Nodes.Count = 0 Then GetType(frmMain).GetMethod("FillStaticNodes", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(modMain.objFrmMain, Nothing)
        CleanUp()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        modMain.objPlugin = Nothing
        CleanUp()
    End Sub

    Private Shared Sub CleanUp()
        For Each sql As String In {"DELETE FROM usersec WHERE ClientID IN (SELECT ClientID FROM clients WHERE Name LIKE 'dbj%')", "DELETE FROM users WHERE Name LIKE 'dbj%'",
                                   "DELETE FROM locations WHERE Name LIKE 'dbj%'", "DELETE FROM clients WHERE Name LIKE 'dbj%'",
                                   "DELETE FROM mastergroups WHERE Name LIKE 'dbj%' OR FullName LIKE 'dbj%'", "DELETE FROM routers WHERE MFG LIKE 'dbj%'",
                                   "DELETE FROM customcommands WHERE Name LIKE 'dbj%'", "DELETE FROM dataviews WHERE Name LIKE 'dbj%'",
                                   "DELETE FROM reportscheduler WHERE Subject LIKE 'dbj%'", "DELETE FROM reports WHERE Name LIKE 'dbj%'",
                                   "DELETE FROM contacts WHERE FirstName LIKE 'dbj%'", "DELETE FROM snmptraps WHERE Name LIKE 'dbj%'",
                                   "DELETE FROM scheduledscripts WHERE ComputerID=990881 OR ScriptID=990882", "DELETE FROM computers WHERE ComputerID=990881",
                                   "DELETE FROM probeconfig WHERE ProbeID=990881", "DELETE FROM lt_scripts WHERE ScriptID=990882",
                                   "DELETE FROM links WHERE Name LIKE 'dbj%'", "DELETE FROM templates WHERE Name LIKE 'dbj%'", "DELETE FROM antivirustemplatepolicy WHERE Name LIKE 'dbj%'",
                                   "DELETE FROM mastergroups WHERE Name LIKE 'dbj searchgroup%'"}
            Run(sql)
        Next
    End Sub

    ''' <summary>
    ''' Answers the message boxes the code opens (Yes, or OK where there is no Yes) and keeps
    ''' their count; runs a given action once on the first shown form of a type (a modal dialog).
    ''' </summary>
    Private Class Answerer
        Implements IDisposable
        Private ReadOnly m_Timer As New Timer With {.Interval = 100}
        Private ReadOnly m_Actions As New Dictionary(Of Type, Action(Of Form))
        Public Answered As Integer
        Public Captions As New List(Of String)
        Public Answer As DialogResult = DialogResult.Yes

        Public Sub New()
            AddHandler m_Timer.Tick, Sub()
                                         For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                             If f.Modal AndAlso f.GetType().Name.Contains("MessageBox") Then
                                                 Answered += 1
                                                 Captions.Add(f.Text)
                                                 Dim hasYes As Boolean = f.Controls.OfType(Of Button)().Any(Function(b) b.Text.Replace("&", "") = "Yes")
                                                 f.DialogResult = If(hasYes, Answer, DialogResult.OK)
                                             ElseIf f.Visible AndAlso m_Actions.ContainsKey(f.GetType()) Then
                                                 Dim a = m_Actions(f.GetType())
                                                 m_Actions.Remove(f.GetType())
                                                 ' run after this tick, so that the boxes the action
                                                 ' raises are answered by the next ones
                                                 Dim dialog As Form = f
                                                 dialog.BeginInvoke(New MethodInvoker(Sub()
                                                                                          Try
                                                                                              a(dialog)
                                                                                          Catch
                                                                                              dialog.Close()
                                                                                          End Try
                                                                                      End Sub))
                                             End If
                                         Next
                                     End Sub
            m_Timer.Start()
        End Sub

        Public Sub WhenShown(Of T As Form)(action As Action(Of T))
            m_Actions(GetType(T)) = Sub(f) action(DirectCast(f, T))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            m_Timer.Dispose()
        End Sub
    End Class

    Private Shared Function NewClient(name As String) As Integer
        Dim id As Integer = CInt(Run("INSERT INTO clients (Name) VALUES (@p0); SELECT LAST_INSERT_ID();", name))
        Run("INSERT INTO usersec (UserID, ClientID, ComputerID, Permission) VALUES (@p0, @p1, 0, 0)", modMain.g_Permissions.User.UserID, id)
        Return id
    End Function

    ''' <summary>
    ''' An item of the tree's menu for a node, as BuildGroupsContextMenu makes it (text, NUL, the
    ''' node's tag, handled by TreeEdit), popped up on the tree with the node saved.
    ''' </summary>
    Private Shared Function TreeMenuItem(node As TreeNode, text As String) As MenuItem
        Dim main As frmMain = modMain.objFrmMain
        If node.TreeView Is Nothing Then main.treeMain.Nodes.Add(node)
        modMain.m_SaVedNode = node
        Dim menu = CType(GetType(frmMain).GetProperty("mnuTreeMain", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(main), ContextMenu)
        menu.MenuItems.Clear()
        Dim item As New MenuItem(text & ChrW(0) & CStr(node.Tag), CType([Delegate].CreateDelegate(GetType(EventHandler), main, "TreeEdit"), EventHandler))
        menu.MenuItems.Add(item)
        ShownOn(menu, main.treeMain)
        Return item
    End Function

    <Fact>
    Public Sub AddGroup_OnTheGroupsRoot_SavesTheNewGroupRow()
        Dim before As Long = CLng(Run("SELECT IFNULL(MAX(GroupID), 0) FROM mastergroups"))
        Dim root As New TreeNode(EvvaLin.Interfaces.Localization.FormLocalizer.GetString("Global.Groups"), 37, 37)
        Using answerer As New Answerer()
            TreeMenuItem(root, "Add Group").PerformClick()
        End Using
        Dim name As String = EvvaLin.Interfaces.Localization.FormLocalizer.GetString("Global.NewGroup")
        Assert.Equal(1L, CLng(Run("SELECT COUNT(*) FROM mastergroups WHERE GroupID>@p0 AND ParentID=0 AND Name=@p1 AND FullName=@p1", before, name)))
        Run("DELETE FROM mastergroups WHERE GroupID>@p0", before)
        root.Remove()
    End Sub

    <Fact>
    Public Sub LinkToGroups_ClientWithAQuote_GetsItsGroupUnderThePickedOne()
        Dim clientId As Integer = NewClient("dbj O'Neil's")
        Dim parentId As Integer = CInt(Run("INSERT INTO mastergroups (Name, FullName, Parents, Children, GUID) VALUES ('dbj parent', 'dbj parent', ',', ',', UUID()); SELECT LAST_INSERT_ID();"))
        Using answerer As New Answerer(), picker As New frmGroupPicker(clientId, frmGroupPicker.ListType.Groups, frmGroupPicker.ObjectType.Client)
            ShowWindow(picker)
            Dim list = picker.Controls.OfType(Of ListView)().First()
            list.Items.Cast(Of ListViewItem)().First(Function(i) i.SubItems(2).Text = parentId.ToString()).Checked = True
            Application.DoEvents()
        End Using
        Assert.Equal(1L, CLng(Run("SELECT COUNT(*) FROM mastergroups WHERE ParentID=@p0 AND Name='dbj O''Neil''s' AND FullName='dbj parent.dbj O''Neil''s' AND Control=1 AND ControlID=@p1", parentId, clientId)))
    End Sub

    <Fact>
    Public Sub AddSearchToGroup_SavesTheSearchGroupOneLevelBelowTheGroup()
        Run("INSERT INTO mastergroups (GroupID, Name, FullName, Parents, Children, Depth, GUID) VALUES (942001, 'dbj searchgroup parent', 'dbj searchgroup parent', ',', ',', 3, UUID())")
        Dim search As String = "dbj searchgroup search" & ChrW(0) & "942002"
        modMain.objCache.SearchList.Add(search)
        Try
            Using answerer As New Answerer()
                answerer.WhenShown(Of frmNewGroups)(Sub(f)
                                                         f.lstSelections.SelectedItem = search
                                                         f.btnSave.PerformClick()
                                                     End Sub)
                Call New Commands.Groups.AddSearchToGroup(modMain.objdbfrm).Execute(942001)
            End Using
        Finally
            modMain.objCache.SearchList.Remove(search)
        End Try
        Assert.Equal(4L, CLng(Run("SELECT Depth FROM mastergroups WHERE ParentID=942001 AND Name='dbj searchgroup search' AND AutoJoinScript=942002")))
    End Sub

    <Fact>
    Public Sub NewClient_IsCachedOpensAndSavesItsStateWithoutAReplaceQuestion()
        Dim clientId As Integer
        Using answerer As New Answerer()
            Using frm = CType(modMain.objFrmMain.OpenWindow_ClientsToSection(Nothing, Nothing, 0), frmClients)
                ShowWindow(frm)
                frm.txtName.Text = "dbj Diner"
                frm.txtState.Text = "NY"
                RaiseClick(frm.btnAddNew)
            End Using
            clientId = CInt(Run("SELECT ClientID FROM clients WHERE Name='dbj Diner' AND State='NY'"))
            Assert.NotNull(modMain.objCache.Clients(clientId))
            Using frm = CType(modMain.objFrmMain.OpenWindow_ClientsToSection(Nothing, Nothing, clientId), frmClients)
                ShowWindow(frm)
                frm.txtState.Text = "CA"
                RaiseClick(frm.btnAddNew)
            End Using
            Assert.Empty(answerer.Captions)
        End Using
        Assert.Equal("CA", CStr(Run("SELECT State FROM clients WHERE ClientID=@p0", clientId)))
    End Sub

    <Fact>
    Public Sub NewLocation_TakesTheFirstRouterAndSavesAgainOnEdit()
        Dim clientId As Integer = NewClient("dbj Location client")
        modMain.objFrmMain.refreshNodes(True, True)
        Using answerer As New Answerer()
            Using frm = CType(modMain.objFrmMain.OpenWindow_LocationToSection(clientId, Nothing, 0), frmLocation)
                ShowWindow(frm)
                Assert.Equal(0, frm.cbxRouters.SelectedIndex)
                frm.txtName.Text = "dbj Office"
                RaiseClick(frm.btnAddNew)
            End Using
            Dim locationId As Integer = CInt(Run("SELECT LocationID FROM locations WHERE Name='dbj Office'"))
            Using frm = CType(modMain.objFrmMain.OpenWindow_LocationToSection(Nothing, Nothing, locationId), frmLocation)
                ShowWindow(frm)
                frm.txtCity.Text = "Troy"
                RaiseClick(frm.btnAddNew)
            End Using
            Assert.Empty(answerer.Captions)
            Assert.Equal("Troy", CStr(Run("SELECT City FROM locations WHERE LocationID=@p0", locationId)))
        End Using
    End Sub

    <Fact>
    Public Sub Router_SavesUnderANewIdAndComesBackIntoTheDialog()
        Using frm As New frmRouterDialog(0)
            ShowWindow(frm)
            frm.cbxMFG.Text = "dbj Acme" : frm.cbxModel.Text = "AR-1" : frm.cbxPort.Text = "https"
            frm.txtUser.Text = "netadmin" : frm.txtPassword.Text = "p'ss"
            frm.btnSave.PerformClick()
        End Using
        Dim routerId As Integer = CInt(Run("SELECT RouterID FROM routers WHERE MFG='dbj Acme' AND Port='https' AND UserID='netadmin' AND Pass='p''ss'"))
        Assert.True(routerId > 1)
        Using frm As New frmRouterDialog(routerId)
            ShowWindow(frm)
            Assert.Equal("netadmin", frm.txtUser.Text)
            Assert.Equal("https", frm.cbxPort.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CustomCommand_KeepsItsCommandAndArgumentsUnderAnIdAbove500()
        Using answerer As New Answerer(), frm As New frmCustomCommands(modMain.objFrmMain, 0)
            ShowWindow(frm)
            frm.txtName.Text = "dbj Echo"
            frm.txtCommand.Text = "cmd.exe"
            frm.txtCmdArgs.Text = "/c echo ""it's"""
            frm.btnAddNew.PerformClick()
        End Using
        Assert.True(CInt(Run("SELECT ID FROM customcommands WHERE Name='dbj Echo' AND Command='cmd.exe' AND Parameters='/c echo ""it''s""'")) > 500)
    End Sub

    <Fact>
    Public Sub ImportLinks_KeepsTheCategoryText()
        Dim csv As String = IO.Path.Combine(IO.Path.GetTempPath(), "dbj-links.csv")
        IO.File.WriteAllText(csv, """Name"",""URL"",""Category""" & vbCrLf & """dbj wiki"",""http://wiki.example/"",""Tech Notes""" & vbCrLf)
        Using answerer As New Answerer(), picker As New Timer With {.Interval = 150}
            ' the file dialog: the file's name typed, Open clicked
            AddHandler picker.Tick, Sub()
                                        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso x.Text = "Open").ToList()
                                            picker.Stop()
                                            Dim all = AllOf(f).ToList()
                                            all.OfType(Of ComboBox)().Skip(1).First().Text = csv
                                            all.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                                        Next
                                    End Sub
            picker.Start()
            modMain.objFrmMain.ImportMenu_Links.PerformClick()
        End Using
        Assert.Equal("Tech Notes", CStr(Run("SELECT Category FROM links WHERE Name='dbj wiki'")))
    End Sub

    <Fact>
    Public Sub Template_LoadShowsTheSetSettingsAndLeavesTheOthersUnset()
        Dim templateId As Integer = CInt(Run("INSERT INTO templates (Name, BackupPass, ShowTray, GUID) VALUES ('dbj Servers', 'b@ck', 1, UUID()); SELECT LAST_INSERT_ID();"))
        Using frm As New frmTemplate(templateId)
            ' what the window's Load does before its LoadData (F5), but the language-pack binding that
            ' Mono cannot push: the connection and the schedule list
            GetType(frmTemplate).GetField("objDB", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, modMain.objdbfrm)
            frm.cbxSchedule.Items.Add("Not Set" & vbNullChar & "0")
            frm.LoadData()
            Assert.Equal("dbj Servers", frm.txtName.Text)
            Assert.Equal("b@ck", frm.txtBackupPass.Text)
            Assert.True(frm.chkBackupPass.Checked)
            Assert.Equal(CheckState.Checked, frm.chkShowTray.CheckState)
            Assert.False(frm.chkNASDrive.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub Template_DeleteOfItsAvPolicy_TakesThePolicyOffTheTemplate()
        Dim policyId As Integer = CInt(Run("INSERT INTO antivirustemplatepolicy (Name) VALUES ('dbj av policy'); SELECT LAST_INSERT_ID();"))
        Dim templateId As Integer = CInt(Run("INSERT INTO templates (Name, GUID, AvTemplatePolicyId) VALUES ('dbj av', UUID(), @p0); SELECT LAST_INSERT_ID();", policyId))
        Using frm As New frmTemplate(templateId), answerer As New Answerer()
            GetType(frmTemplate).GetField("objDB", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, modMain.objdbfrm)
            GetType(frmTemplate).GetMethod("LoadAvPolicyTemplates", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, Nothing)
            RaiseClick(frm.DeleteAvPolicyButton)
        End Using
        Assert.Equal(-1, CInt(Run("SELECT AvTemplatePolicyId FROM templates WHERE TemplateID=@p0", templateId)))
    End Sub

    Private Shared Sub ProbeComputer()
        Dim clientId As Integer = NewClient("dbj Probe client")
        Run("INSERT INTO computers (ComputerID, ClientID, Name, OS, LastContact) VALUES (990881, @p0, 'DBJPROBE', 'Windows', NOW())", clientId)
        Run("INSERT INTO probeconfig (ProbeID) VALUES (990881)")
        Run("INSERT INTO usersec (UserID, ClientID, ComputerID, Permission) VALUES (@p0, @p1, 990881, 0)", modMain.g_Permissions.User.UserID, clientId)
        modMain.g_Permissions.Refresh()
    End Sub

    <Fact>
    Public Sub ScriptSchedule_ForAComputer_SavesItsRowWithTheNullsOfAOnceSchedule()
        ProbeComputer()
        Run("INSERT INTO lt_scripts (ScriptID, ScriptName, Permission, EditPermission, Parameters, ScriptGuid) VALUES (990882, 'dbj script', '', '', '', UUID())")
        modMain.objCache.ReloadCache(modMain.objdbfrm)
        Using answerer As New Answerer()
            answerer.WhenShown(Of frmScriptScheduler)(Sub(d) d.btnOk.PerformClick())
            modCommands.ScriptMenuClick(New modCommands.EvvaLinCommandArgs() {New modCommands.EvvaLinCommandArgs With {.CommandID = 990882, .CommandName = "dbj script", .computerID = 990881}}, EventArgs.Empty)
        End Using
        Assert.Equal(1L, CLng(Run("SELECT COUNT(*) FROM scheduledscripts WHERE ComputerID=990881 AND ScriptID=990882 AND EffectiveEndDate IS NULL AND ExcludeTimeStart IS NULL")))
    End Sub

    <Fact>
    Public Sub ScriptSchedule_ForTwoLocationsOfAClient_SavesARowForEachLocation()
        Dim clientId As Integer = NewClient("dbj Schedule client")
        Dim first As Integer = CInt(Run("INSERT INTO locations (ClientID, Name) VALUES (@p0, 'dbj site one'); SELECT LAST_INSERT_ID();", clientId))
        Dim second As Integer = CInt(Run("INSERT INTO locations (ClientID, Name) VALUES (@p0, 'dbj site two'); SELECT LAST_INSERT_ID();", clientId))
        Run("INSERT INTO lt_scripts (ScriptID, ScriptName, Permission, EditPermission, Parameters, ScriptGuid) VALUES (990882, 'dbj script', '', '', '', UUID())")
        modMain.objCache.ReloadCache(modMain.objdbfrm)
        ' Locations chosen in a grid carry their client too.
        Dim targets = {first, second}.Select(Function(id) New modCommands.EvvaLinCommandArgs With {.CommandID = 990882, .CommandName = "dbj script", .LocationID = id, .ClientID = clientId}).ToArray()
        Using answerer As New Answerer()
            answerer.WhenShown(Of frmScriptScheduler)(Sub(d) d.btnOk.PerformClick())
            modCommands.ScriptMenuClick(targets, EventArgs.Empty)
        End Using
        Assert.Equal(first & "," & second, Run("SELECT GROUP_CONCAT(LocationID ORDER BY LocationID) FROM scheduledscripts WHERE ScriptID=990882").ToString())
    End Sub

    <Fact>
    Public Sub ScriptSchedule_ForAContactOfAClientWithoutScheduleRights_IsRefused()
        Dim clientId As Integer = NewClient("dbj Contact client")
        Dim contactId As Integer = CInt(Run("INSERT INTO contacts (ClientID, FirstName, LastName) VALUES (@p0, 'dbj', 'contact'); SELECT LAST_INSERT_ID();", clientId))
        Run("INSERT INTO lt_scripts (ScriptID, ScriptName, Permission, EditPermission, Parameters, ScriptGuid) VALUES (990882, 'dbj script', '', '', '', UUID())")
        ' a user who sees the client but holds no rights on it
        Run("INSERT INTO users (Name, ClientID, Email) VALUES ('dbj limited', '', ''); INSERT INTO usersec (UserID, ClientID, ComputerID, Permission) VALUES (LAST_INSERT_ID(), @p0, 0, 0)", clientId)
        modMain.objCache.ReloadCache(modMain.objdbfrm)
        modMain.g_Permissions = New PermissionsManager("dbj limited", Nothing, modMain.objdbfrm)
        Dim lines As New IO.StringWriter
        Dim listener As New Diagnostics.TextWriterTraceListener(lines)
        Diagnostics.Trace.Listeners.Add(listener)
        Try
            Using answerer As New Answerer()
                answerer.WhenShown(Of frmScriptScheduler)(Sub(d) d.btnOk.PerformClick())
                modCommands.ScriptMenuClick(New modCommands.EvvaLinCommandArgs() {New modCommands.EvvaLinCommandArgs With {.CommandID = 990882, .CommandName = "dbj script", .ContactID = contactId}}, EventArgs.Empty)
            End Using
        Finally
            Diagnostics.Trace.Listeners.Remove(listener)
        End Try
        Assert.Contains("Access Level to low to execute this script. Needed level is: Schedule Scripts", lines.ToString())
        Assert.Equal(0L, CLng(Run("SELECT COUNT(*) FROM scheduledscripts WHERE ScriptID=990882")))
    End Sub

    <Fact>
    Public Sub SnmpTrap_AddedOnTheProbeWindow_IsListedWithItsOidAndChecks()
        ProbeComputer()
        Using answerer As New Answerer(), frm As New frmOutput(990881)
            ShowWindow(frm)
            frm.tcProbePages.SelectedTab = frm.tcProbePages.TabPages.Cast(Of TabPage)().First(Function(t) t.Text = "SNMP Traps")
            GetType(frmOutput).GetMethod("NetworkProbeTabs_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, {frm.tcProbePages, EventArgs.Empty})
            answerer.WhenShown(Of frmProbeSNMPTrapDialog)(Sub(d)
                                                              For Each field In {"Name=dbj Link down", "OID=1.3.6.1.6.3.1.1.5.3", "Comparor=1", "GenericCompare=1", "GenericResult=2"}
                                                                  d.Controls.OfType(Of TextBox)().First(Function(t) t.Name = "txt" & field.Split("="c)(0)).Text = field.Split("="c)(1)
                                                              Next
                                                              d.btnOK.PerformClick()
                                                          End Sub)
            Dim menu = frm.lstSNMPTraps.ContextMenu
            ShownOn(menu, frm.lstSNMPTraps)
            menu.MenuItems.Cast(Of MenuItem)().First(Function(m) m.Text = "Add Trap").PerformClick()
            Dim row = frm.lstSNMPTraps.Items.Cast(Of ListViewItem)().Single()
            Assert.Equal("1.3.6.1.6.3.1.1.5.3", row.SubItems(2).Text)
            Assert.Equal("Equals", row.SubItems(5).Text)
        End Using
    End Sub

    <Fact>
    Public Sub DataviewSaveAs_RefusesTheSameNameThenSavesACopyFrom500Up()
        Run("INSERT INTO dataviews (DataViewID, Name, FieldList, ColumnList, HiddenList, SQLBody, IDColumn, GUID) VALUES (498, 'dbj view', 'Computers.Name as `Computer`', 'Computer', '', 'From Computers', 'Computer', UUID())")
        Using answerer As New Answerer(), frm As New frmDataView(498, 0, 0, "") With {.Tag = "Dataviews\dbj view"}
            ShowWindow(frm)
            Dim saveAs = frm.Controls.Cast(Of Control)().SelectMany(Function(c) AllOf(c)).OfType(Of ToolStrip)().SelectMany(Function(t) t.Items.OfType(Of ToolStripDropDownItem)()).SelectMany(Function(i) i.DropDownItems.OfType(Of ToolStripItem)()).First(Function(i) i.Text = "Save Dataview as..")
            For Each name In {"DBJ VIEW", "dbj view's copy"}
                answerer.WhenShown(Of frmInputBox)(Sub(d)
                                                       d.txtInput.Text = name
                                                       d.DialogResult = DialogResult.OK
                                                   End Sub)
                saveAs.PerformClick()
            Next
            Assert.Equal(1, answerer.Answered)
        End Using
        Dim id As Integer = CInt(Run("SELECT DataViewID FROM dataviews WHERE Name='dbj view''s copy' AND SQLBody='From Computers'"))
        Assert.True(id >= 500)
    End Sub

    Private Shared Function AllOf(c As Control) As IEnumerable(Of Control)
        Return {c}.Concat(c.Controls.Cast(Of Control)().SelectMany(Function(x) AllOf(x)))
    End Function

    <Fact>
    Public Sub ReportSchedule_NeedsAContactThenSavesTheSchedule()
        Dim clientId As Integer = NewClient("dbj Report client")
        Dim reportId As Integer = CInt(Run("INSERT INTO reports (Name, Guid) VALUES ('dbj report', UUID()); SELECT LAST_INSERT_ID();"))
        Dim contactId As Integer = CInt(Run("INSERT INTO contacts (ClientID, FirstName, LastName) VALUES (@p0, 'dbj Ann', 'O''Hara'); SELECT LAST_INSERT_ID();", clientId))
        modMain.objFrmMain.refreshNodes(True, True)
        modMain.objFrmMain.OpenWindow_ReportManager(Nothing, Nothing)
        Using answerer As New Answerer(), frm = Application.OpenForms.OfType(Of frmReport)().Last()
            ShowWindow(frm)
            frm.tvReports.SelectedNode = frm.tvReports.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "dbj report")
            answerer.WhenShown(Of frmReportSchedule)(Sub(d)
                                                         d.btnOk.PerformClick()
                                                         d.cbxClients.SelectedIndex = FindInCombo(d.cbxClients, clientId, 0)
                                                         Application.DoEvents()
                                                         d.cbxContacts.SelectedIndex = FindInCombo(d.cbxContacts, contactId, 0)
                                                         d.chkSWeekly.Checked = True
                                                         d.txtSubject.Text = "dbj weekly's"
                                                         d.btnOk.PerformClick()
                                                         If d.Visible Then d.Close()
                                                     End Sub)
            frm.btnScheduleReport.PerformClick()
            Assert.Equal(1, answerer.Answered)
        End Using
        Assert.Equal(1L, CLng(Run("SELECT COUNT(*) FROM reportscheduler WHERE ReportID=@p0 AND ContactID=@p1 AND `Interval`=2 AND Subject='dbj weekly''s' AND ScheduleID>0", reportId, contactId)))
    End Sub

    <Fact>
    Public Sub ReloadSystemCache_BringsAClientAnotherConsoleMade()
        modMain.objCache.ReloadCache(modMain.objdbfrm)
        Dim clientId As Integer = NewClient("dbj Elsewhere")
        modMain.objFrmMain.ToolsMenu_ReloadSystemCache.PerformClick()
        Assert.NotNull(modMain.objCache.Clients(clientId))
    End Sub

    <Fact>
    Public Sub Cache_ListsTheSeededTicketPrioritiesAndScriptSteps()
        modMain.objCache.CurrentCacheDates = Nothing
        modMain.objCache.ReloadCache(modMain.objdbfrm)
        ' the ticket windows select index 10 (frmNTicket.LoadAndDisplay.vb, frmTicketWizard.vb)
        Assert.Equal(20, modMain.objCache.TicketPrioritylist.Count)
        Assert.Equal("Normal", CStr(modMain.objCache.TicketPrioritylist(10)))
        Assert.Equal("New", CStr(Run("SELECT TicketStatus FROM ticketstatus WHERE TicketStatusID=1")))
        Assert.Contains(modMain.objCache.RSFunctionsGlobal.Cast(Of String)(), Function(f) f.StartsWith("Script Note" & ChrW(0)))
        Assert.Contains(modMain.objCache.RSFunctionsIFGlobal.Cast(Of String)(), Function(f) f.StartsWith("If Statement" & ChrW(0)))
    End Sub
End Class
