Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' The search window and the dataview creator: a keyword search lists a hit under its category's
''' heading (Computers Fast, the quick search's) and a keyword without hits ends; the Advanced tab's
''' Search runs the search table and a computer search saved there is loaded for the Searches tree;
''' the advanced search control's results, in the lab list, show no count of the hidden plain list;
''' the dataview creator lists each right once, keeps the commas in the texts of a column's format
''' and of an icon rule, and applies the rule's condition to the rows of its set.
''' </summary>
<Collection("Forms")>
Public Class SearchFormsTests
    Private Const ComputerId As Integer = 99521

    Public Sub New()
        SignInForForms()
        ' StartMe's InitTunnels makes the list the computer results are checked against.
        If modTunnels.TunnelComputers Is Nothing Then modTunnels.TunnelComputers = New ArrayList
        RemoveRows()
        Dim clientId As Integer = CInt(Run("INSERT INTO clients (Name) VALUES ('stest search client'); SELECT LAST_INSERT_ID()"))
        Run("INSERT INTO computers (ComputerID, ClientID, Name, LocalAddress, OS, Username, LastContact) VALUES (@p0, @p1, 'STEST-PC1', '10.9.9.9', 'Windows 10', 'ann', NOW())", ComputerId, clientId)
        Run("INSERT INTO usersec (UserID, ClientID, ComputerID, Permission) VALUES (@p0, @p1, @p2, 0)", modMain.g_Permissions.User.UserID, clientId, ComputerId)
    End Sub

    Private Shared Sub RemoveRows()
        Run("DELETE FROM sensorchecks WHERE Name = 'stest saved search'")
        Run("DELETE FROM usersec WHERE ComputerID = @p0", ComputerId)
        Run("DELETE FROM computers WHERE ComputerID = @p0", ComputerId)
        Run("DELETE FROM clients WHERE Name = 'stest search client'")
    End Sub

    ''' <summary>
    ''' Runs a part of the search window with its log on Debug: the window logs what it steps over
    ''' (an empty page's result), and the log file is named after the entry assembly, which the
    ''' test host has not.
    ''' </summary>
    Private Shared Sub LogOnDebug(action As Action)
        Dim logger = modMain.g_Logger
        modMain.g_Logger = Nothing
        Try
            action()
        Finally
            modMain.g_Logger = logger
        End Try
    End Sub

    Private Shared Function Rows(frm As frmDataMine) As List(Of String)
        Return frm.lvMain.Items.Cast(Of ListViewItem)().Select(Function(i) CStr(i.Tag)).ToList()
    End Function

    <Fact>
    Public Sub KeywordSearch_ListsAHitUnderItsHeadingAndEndsWithoutHits()
        Using frm As New frmDataMine("STEST-PC", modEnums.SearchCategory.Computers_Fast), closer As New DialogCloser()
            LogOnDebug(Sub() ShowWindow(frm))
            Dim tags = Rows(frm)
            Assert.Equal("Computers Fast", frm.cboCategory.Text)
            Assert.Equal("ID-" & ComputerId, tags(tags.IndexOf("HEADER|COMPUTERS FAST") + 1))

            frm.cboCategory.Text = "ALL"
            frm.txtKeyword.Text = "stest no such thing"
            LogOnDebug(Sub() RaiseClick(frm.cmdGlobalSearch))
            Assert.All(Rows(frm), Sub(t) Assert.StartsWith("HEADER|", t))
            Assert.Equal(0, closer.Closed)
        End Using
    End Sub

    <Fact>
    Public Sub KeywordSearch_KeepsAHitsValuesUnderTheirColumnsPastAnEmptyCell()
        ' The computer has no location, so its row's Location cell is null.
        Using frm As New frmDataMine("STEST-PC", modEnums.SearchCategory.Computers_Fast), closer As New DialogCloser()
            LogOnDebug(Sub() ShowWindow(frm))
            Dim row = frm.lvMain.Items.Cast(Of ListViewItem)().First(Function(i) CStr(i.Tag) = "ID-" & ComputerId)
            Assert.Equal("10.9.9.9", row.SubItems(8).Text)
        End Using
    End Sub

    <Fact>
    Public Sub AdvancedSearch_SearchRunsTheTableAndTheSavedSearchIsLoadedForTheTree()
        Using frm As New frmDataMine("", modEnums.SearchCategory.Computers_Fast), closer As New DialogCloser()
            ShowWindow(frm)
            frm.TabControl1.SelectedTab = frm.TabAdvancedSearch
            frm.AddRowToSearchTableMenuItem.PerformClick()
            Dim row = frm.table.TableModel.Rows(0)
            row.Cells(0).Text = "Computer Name" : row.Cells(2).Text = "Contains" : row.Cells(3).Text = "STEST-PC"
            LogOnDebug(Sub() RaiseClick(frm.btnHardSearch))
            Assert.Equal(New Object() {ComputerId}, frm.lvMain.Items.Cast(Of ListViewItem)().Select(Function(i) i.Tag).ToArray())

            frm.SavedSearchesComboBox.Text = "stest saved search"
            RaiseClick(frm.btnSave)
        End Using
        Dim sensId As Integer = CInt(Run("SELECT SensID FROM sensorchecks WHERE Name = 'stest saved search'"))
        ' The cache loads the searches the Searches tree shows (frmMain.FillSearches).
        Dim cache As New clsCache
        cache.LoadCache(modMain.objdbfrm)
        cache.ReloadCache(modMain.objdbfrm)
        Dim saved = cache.RSSearches.Tables(0).Select("SensID = " & sensId)
        Assert.Single(saved)
        Assert.Equal(4, CInt(saved(0)("queryType")))
    End Sub

    <Fact>
    Public Sub AdvancedSearch_ResultsInTheLabListShowNoCountOfTheHiddenPlainList()
        Using frm As New frmDataMine("", modEnums.SearchCategory.Computers_Fast), closer As New DialogCloser()
            ShowWindow(frm)
            frm.TabControl1.SelectedTab = frm.TabAdvancedSearch
            ' The advanced search control is shown in the place of the search table.
            GetType(frmDataMine).GetMethod("SwitchToAdvancedSearchControl", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, {Nothing, Nothing})
            LogOnDebug(Sub() RaiseClick(frm.btnHardSearch))
            WaitFor(Function() frm.resultsLabListView.Items.Count > 0)
            Assert.True(frm.resultsLabListView.Visible)
            Assert.False(frm.lblResults.Visible, frm.lblResults.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DataviewCreator_ListsEachRightOnceAndTheTables()
        Using frm As New frmDataviewCreator(), closer As New DialogCloser()
            ShowWindow(frm)
            Dim rights = [Enum].GetValues(GetType(Global.EvvaLinCommon.PermissionsManager.UserPermissions)).Cast(Of Integer)().Distinct().Count()
            Assert.Equal(rights, frm.PermissionsCheckedListBox.Items.Count)
            Assert.Contains(frm.treeViewAvailableTables.Nodes.Cast(Of TreeNode)(), Function(n) n.Text = "computers")
        End Using
    End Sub

    ''' <summary>
    ''' A creator with the computers table, its ID column computerid and the name column, which is
    ''' selected, and only the test's computers in its test view.
    ''' </summary>
    Private Shared Sub AddNameColumn(frm As frmDataviewCreator)
        frm.treeViewAvailableTables.SelectedNode = frm.treeViewAvailableTables.Nodes("computers")
        frm.tableTreeAddTableToolStripMenuItem.PerformClick()
        frm.textBoxAdditionalWhere.Text = "computers.ComputerID IN (" & ComputerId & ", " & ComputerId + 1 & ")"
        For Each field In {"computerid", "name"}
            frm.treeViewFields.SelectedNode = frm.treeViewFields.Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = field)
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.treeViewFields, {EventArgs.Empty})
        Next
        frm.listViewFields.Items(0).Selected = True
        frm.checkBoxFieldIDColumn.Checked = True
        RaiseClick(frm.buttonFieldApply)
        frm.listViewFields.Items(0).Selected = False
        frm.listViewFields.Items(1).Selected = True
    End Sub

    Private Shared Function TestViewRows(frm As frmDataviewCreator, ParamArray ids() As Integer) As ListViewItem()
        RaiseClick(frm.buttonTest)
        Dim list = CType(GetType(frmDataviewCreator).GetField("_testingListView", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(frm), LabListView)
        Try
            Dim rows = Function() list.MainList.Items.Cast(Of ListViewItem)().Where(Function(i) ids.Contains(CInt(i.Tag))).OrderBy(Function(i) CInt(i.Tag)).ToArray()
            WaitFor(Function() rows().Length = ids.Length)
            Return rows()
        Finally
            list.FindForm().Close()
        End Try
    End Function

    <Fact>
    Public Sub DataviewCreator_FormatTextsWithCommas_ReloadAndShowInTheTestView()
        Using frm As New frmDataviewCreator(), closer As New DialogCloser()
            ShowWindow(frm)
            AddNameColumn(frm)
            frm.checkBoxFieldHasFormatControl.Checked = True
            frm.textBoxFieldPrefix.Text = "Host, "
            frm.textBoxFieldNullReplacement.Text = "n/a, none"
            frm.conditionListAddConditionToolStripMenuItem.PerformClick()
            frm.listViewFieldConditions.Items(0).Selected = True
            frm.comboBoxFieldConditionCondition.SelectedItem = "InSet"
            frm.textBoxFieldConditionValue.Text = "STEST-PC1,STEST-PC9"
            frm.textBoxFieldConditionBackColor.Text = "FF0000"
            RaiseClick(frm.buttonFieldConditionApply)
            RaiseClick(frm.buttonFieldApply)

            frm.listViewFields.Items(1).Selected = False
            frm.listViewFields.Items(1).Selected = True
            Assert.Equal({"Host, ", "n/a, none", "STEST-PC1,STEST-PC9"}, {frm.textBoxFieldPrefix.Text, frm.textBoxFieldNullReplacement.Text, frm.listViewFieldConditions.Items(0).SubItems(1).Text})
            Dim name = TestViewRows(frm, ComputerId).Single().SubItems(1)
            Assert.Equal("Host, STEST-PC1", name.Text)
            Assert.Equal(Drawing.Color.FromArgb(255, 0, 0).ToArgb(), name.BackColor.ToArgb())
            Assert.Equal(0, closer.Closed)
        End Using
    End Sub

    <Fact>
    Public Sub DataviewCreator_IconRuleInSet_ShowsItsIconOnTheRowsOfTheSetOnly()
        Run("INSERT INTO computers (ComputerID, ClientID, Name, LastContact) VALUES (@p0, 0, 'STEST-PC2', NOW())", ComputerId + 1)
        Try
            Using frm As New frmDataviewCreator(), closer As New DialogCloser()
                ShowWindow(frm)
                AddNameColumn(frm)
                frm.toolStripDropDownButtonIcon.DropDownItems(3).PerformClick()
                frm.iconConditionAddConditionToolStripMenuItem.PerformClick()
                frm.listViewIconControl.Items(0).Selected = True
                frm.comboBoxIconColumn.SelectedItem = frm.listViewFields.Items(1).Text
                frm.comboBoxIconCondition.SelectedItem = "InSet"
                frm.textBoxIconValue.Text = "STEST-PC1,STEST-PC9"
                frm.toolStripDropDownIconIcon.DropDownItems(5).PerformClick()
                RaiseClick(frm.buttonIconApply)

                Assert.Equal({5, 3}, TestViewRows(frm, ComputerId, ComputerId + 1).Select(Function(i) i.ImageIndex).ToArray())
                Assert.Equal(0, closer.Closed)
            End Using
        Finally
            Run("DELETE FROM computers WHERE ComputerID = @p0", ComputerId + 1)
        End Try
    End Sub
End Class
