' Loads the script manager's result tabs and keeps the tree, toolbar and context menu in step with
' what the user has selected. tcMain_Click picks a loader from the selected tab's caption. Most
' loaders build a list-view property set and hand it to a list control: the property set holds the
' select fields, the joins, and a where clause built from the filter-type combo and the checked
' script node. On later calls the list control only re-runs its query, unless the filter has
' changed. The locator instead runs one union query and fills its list itself. m_checkedNode,
' m_copiedNode and the two filter combos are the state these methods share, and toolbar buttons
' forward to menu items through PerformClick, so each action has one handler.
Imports EvvaLin.ScriptEngine
Imports EvvaLinCommon
Imports EvvaLin.Interfaces

Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars.Alerter
Imports DevExpress.XtraBars

Partial Public Class ucScriptManager
    Inherits System.Windows.Forms.UserControl

#Region "FUNCTIONS"

    ''' <summary>
    ''' Shows script state variables per agent, narrowed by both the agent filter and the checked
    ''' script node. For example, filter type "Agent" with id 12 and a checked folder holding
    ''' scripts 5 and 7 gives the where "scriptstate.ComputerID=12 AND ScriptID in (5,7)".
    ''' </summary>
    Private Sub loadScriptStates(Optional whereChanged As Boolean = False)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' Once a database is attached, a call without whereChanged just re-runs the existing
        ' query. The property set is rebuilt only on first load or after a filter change.
        If lstScriptStates.m_objdb IsNot Nothing AndAlso whereChanged = False Then
            lstScriptStates.RefreshList()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim lvwProps As New ILabListView.LabListViewProperties
        With lvwProps
            .settingsName = "Script Manager - Script States"
            .fieldlist = "clients.name as `Client Name`,locations.name as `Location Name`,Computers.Name as `Agent Name`,'' as `Group Name`,Convert(CONCAT(ifnull(CONCAT(scriptfolders.Name;;'\\');;'');;ifnull(CONCAT(scripts.Name;;'\\');;'');;scripts.Name;;CHAR(0);;scripts.scriptid) Using Latin1) as `Script Name`,scriptstate.Variable as `Script State Name`,scriptstate.Value as `Script State Value`,Scripts.Version as `Script Version`,Scripts.GUID as `Script GUID`, Scripts.Notes as `Script Notes`, IF(scripts.ComputerScript=1;;'No';;'Yes') as `Script Client Only`,ScriptFolders.Name as `Script Folder`"
            .columnlist = "Script State Name,Script State Value,Script Name,Agent Name,Location Name,Client Name"
            .hiddenlist = ""
            .body = "FROM (((((scriptstate JOIN Scripts Using (ScriptID)) JOIN ScriptFolders Using (FolderID)) JOIN Computers on Computers.ComputerID=scriptstate.ComputerID) Join Locations on Computers.LocationID=Locations.LocationID) Join Clients on Clients.ClientID=Computers.ClientID) Left Join Contacts on Contacts.ContactID=Computers.ContactID"
            .where = ""
            ' Only a positive id narrows by client, location, agent or group. Otherwise the where
            ' stays empty unless the script filter below adds a clause.
            Dim id As Integer = GetIDFromCombo(cbxFilterItem)
            If id > 0 Then
                ' The combo text must match these captions exactly. Any other text leaves the
                ' where unchanged. Groups are matched through a subquery on subgroups membership.
                Select Case cbxFilterType.Text
                    Case "Client"
                        .where = "computers.ClientID=" & id
                    Case "Location"
                        .where = "computers.LocationID=" & id
                    Case "Agent"
                        .where = "scriptstate.ComputerID=" & id
                    Case "Group"
                        .where = "scriptstate.ComputerID in (select ComputerID from subgroups where GroupID=" & id & ")"
                End Select
            End If

            id = 0
            Dim filter = getScriptFilter()

            ' " AND " is inserted only when a location clause already exists. A single script id
            ' has no comma and becomes "ScriptID=5", while a folder's list becomes "ScriptID in
            ' (5,7)".
            If filter.Length > 0 Then
                If .where.Length > 0 Then .where &= " AND "
                If filter.Contains(",") Then
                    .where &= "ScriptID in (" & filter & ")"
                Else
                    .where &= "ScriptID=" & filter
                End If

            End If
            filter = Nothing
            .idColumn = "scriptstate.ScriptID"
            .sortField = "Script State Name"
            .groupField = ""
            .sortOrder = WinAPI.SortOrder.ASC
            .filterControl = ""
            .formatControl = ""
            .iconControl = "63"
            .imageList = objFrmMain.imgListNav
        End With
        ' The database, handler and properties are set before RefreshList runs the query.
        ' ClearList drops rows from the previous filter only when the filter changed.
        With lstScriptStates
            .m_objdb = objdbfrm
            If whereChanged Then .ClearList()
            .SearchVisibleColumnsToolStripMenuItem.Checked = True
            .WildCardSearchToolStripMenuItem.Checked = True
            .PrepareListItemHandler = AddressOf PrepareSubItem
            .Properties = lvwProps

        End With
        lvwProps = Nothing
        lstScriptStates.RefreshList()
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Shows per-agent script statistics. It follows the same first-load-or-refresh pattern as
    ''' loadScriptStates, but the where comes only from the agent filter combo; the checked script
    ''' node is not applied here.
    ''' </summary>
    Private Sub loadScriptStats(Optional whereChanged As Boolean = False)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        If lstScriptStats.m_objdb IsNot Nothing AndAlso whereChanged = False Then
            lstScriptStats.RefreshList()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim lvwProps As New ILabListView.LabListViewProperties
        With lvwProps

            .settingsName = "Script Manager - Script Stats"
            .fieldlist = "clients.name as `Client Name`,locations.name as `Location Name`,Computers.Name as `Agent Name`,scriptstats.ComputerID as `Agent ID`,ScriptStats.Name as `Stat Name`,Count"
            .columnlist = "Stat Name,Count,Agent Name,Location Name,Client Name"
            .hiddenlist = ""
            ' Every join is a LEFT join, so stats rows whose ComputerID matches no computer still
            ' appear, with blank agent, location and client names.
            .body = "from (((ScriptStats LEFT JOIN computers ON ScriptStats.ComputerID = computers.ComputerID) LEFT JOIN clients ON computers.clientid = clients.clientid) LEFT JOIN locations on locations.LocationID=computers.LocationID) Left Join Contacts on Contacts.ContactID=Computers.ContactID"
            Dim id As Integer = GetIDFromCombo(cbxFilterItem)
            If id > 0 Then
                Select Case cbxFilterType.Text
                    Case "Client"
                        ' Client and location filters test ScriptStats.ComputerID through a
                        ' subquery on computers, rather than filtering on the joined computers
                        ' columns.
                        .where = "ScriptStats.ComputerID in (select ComputerID from computers where computers.ClientID=" & id & ")"
                    Case "Location"
                        .where = "ScriptStats.ComputerID in (select ComputerID from computers where computers.LocationID=" & id & ")"
                    Case "Agent"
                        .where = "ScriptStats.ComputerID=" & id
                    Case "Group"
                        .where = "ScriptStats.ComputerID in (select ComputerID from subgroups where GroupID=" & id & ")"
                End Select
            End If
            id = 0
            .idColumn = "scriptstats.ComputerID"
            .sortField = "Stat Name"
            .groupField = ""
            .sortOrder = WinAPI.SortOrder.ASC
            .filterControl = ""
            .formatControl = ""
            .iconControl = "63"
            .imageList = objFrmMain.imgListNav
        End With
        With lstScriptStats
            .m_objdb = objdbfrm
            If whereChanged Then .ClearList()
            .SearchVisibleColumnsToolStripMenuItem.Checked = True
            .WildCardSearchToolStripMenuItem.Checked = True
            .PrepareListItemHandler = AddressOf PrepareSubItem
            .Properties = lvwProps

        End With
        lvwProps = Nothing
        lstScriptStats.RefreshList()
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Lists every place that references the checked script: monitors, group scripts, maintenance
    ''' scripts, group monitor overrides, script steps that call it, system-wide schedules and
    ''' messages. Unlike the list-view loaders, it clears and rebuilds its rows on every call.
    ''' </summary>
    Private Sub loadScriptLocator(Optional whereChanged As Boolean = False)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim res As Data.DataSet
        Dim lstID As String = ""
        If m_checkedNode IsNot Nothing Then lstID = m_checkedNode.Tag.ToString
        ' With no checked node, or a node whose tag is empty, the locator list keeps its current
        ' rows and only the cursor is restored.
        If lstID.Length = 0 Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If
        lstFindScript.Items.Clear()
        With objdbfrm
            ' Each UNION branch returns three columns: an id, a name and a label saying how the
            ' script is used. UNION also drops rows that are identical across branches. Monitors
            ' are matched on ABS(Changed) against the script id. For script steps, function ids 17
            ' and 92 compare Param1 with LIKE and 146 compares Param2.
            res = .ExecuteDataTable("Select AgentID,Name,'Internal Monitor' From Agents Where CheckAction=0 and ABS(Changed)=" & lstID & _
                                       " UNION Select AgentID,Name,Convert(CONCAT('Remote Monitor on ',(select Name from computers where computers.ComputerID=agents.ComputerID)) using utf8) From Agents Where CheckAction>0 and ABS(Changed)=" & lstID & _
                                    " UNION Select MasterGroups.GroupID,MasterGroups.Name,'Group Script' From GroupScripts JOIN Mastergroups Using (GroupID) Where ScriptID=" & lstID & _
                                    " UNION Select 0,'System','Maintenance Scripts' From GroupScripts Where GroupID=0 and ScriptID=" & lstID & _
                                    " UNION Select  MasterGroups.GroupID,MasterGroups.Name,'Group Interal Monitor Overide' From GroupDagents JOIN Mastergroups Using (GroupID) Where ScriptID=" & lstID & _
                                    " UNION Select  MasterGroups.GroupID,MasterGroups.Name,'Group Monitor' From Groupagents JOIN Mastergroups Using (GroupID) Where ScriptID=" & lstID & _
                                    " UNION SELECT ScriptID,Name,'Script Function Call' From ScriptSteps Join Scripts Using (ScriptID) Where (FunctionID in (17,92) and Param1 like '" & lstID & "') or (FunctionID =146 and Param2 like '" & lstID & "')" & _
                                    " UNION Select scheduledID ,'Schedule','Scheduled Scripts' From ScheduledScripts Where ComputerID=0 and ScriptID=" & lstID & _
                                    " UNION SELECT MessageID,Name,'Messaging' from msg_messages where ScriptID=" & lstID)
            Dim dr As DataRow
            If res IsNot Nothing Then
                ' The first column becomes the item text and the name and usage label become its
                ' two subitems, matching the list's three columns.
                If res.Tables(0).Rows.Count > 0 Then
                    For Each dr In res.Tables(0).Rows
                        With lstFindScript.Items.Add(dr(0).ToString)
                            .SubItems.Add(dr(1).ToString)
                            .SubItems.Add(dr(2).ToString)
                        End With
                    Next
                End If
                res.Dispose()
            End If
        End With
        res = Nothing
        lstID = Nothing
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Shows command history joined to live commands. IFNULL takes status and output from commands
    ''' when present and falls back to h_commands. The base condition in .where is always kept, and
    ''' each filter is appended with " and ". For example, Location id 4 adds " and
    ''' computers.LocationID=4".
    ''' </summary>
    Private Sub loadScriptCommands(Optional whereChanged As Boolean = False)
        'Sent and checked commands
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        If lstDebug_Commands.m_objdb IsNot Nothing AndAlso whereChanged = False Then
            lstDebug_Commands.RefreshList()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim lvwProps As New ILabListView.LabListViewProperties
        With lvwProps
            .settingsName = "Script Manager - Script Commands"

            .fieldlist = "clients.name as `Client Name`,locations.name as `Location Name`,Computers.Name as `Agent Name`,IFNULL(commands.Status;;h_commands.Status) as `CMD Status`,DateExecuted as `Date Executed`,DateUpdated as `Date Updated`,DateFinished as `Date Finished`,remotecommands.Name as `CMD Name`,IFNULL(commands.Output;;h_commands.Output) as `CMD Output`,commands.Parameters as `Parameters`,FastTalk as `FasTalk`"
            .columnlist = "CMD Name,CMD Status,Agent Name,Parameters,CMD Output,FasTalk,Date Executed,Date Updated,Date Finished"
            .hiddenlist = "" 'default none to show
            .body = "FROM ((((((h_commands JOIN Computers on Computers.ComputerID=h_commands.ComputerID) left join remotecommands on remotecommands.ID=h_commands.Command) left join commands on commands.cmdID=h_commands.cmdID) left join runningscripts on runningscripts.ComputerID=computers.ComputerID) left Join Locations on Computers.LocationID=Locations.LocationID) left Join Clients on Clients.ClientID=Computers.ClientID) Left Join Contacts on Contacts.ContactID=Computers.ContactID"
            .where = "commands.Status < 3 AND user='root@localhost'"
            Dim id As Integer = GetIDFromCombo(cbxFilterItem)
            If id > 0 Then
                Select Case cbxFilterType.Text
                    Case "Client"
                        .where &= " and computers.ClientID=" & id
                    Case "Location"
                        .where &= " and computers.LocationID=" & id
                    Case "Agent"
                        .where &= " and commands.ComputerID=" & id
                    Case "Group"
                        .where &= " and commands.ComputerID in (select ComputerID from subgroups where GroupID=" & id & ")"
                End Select
            End If
            id = 0
            .idColumn = "h_commands.CmdID"
            .sortField = "Date Updated"
            .groupField = ""
            .sortOrder = WinAPI.SortOrder.ASC
            .filterControl = ""
            .formatControl = ""
            .iconControl = ""
            .imageList = objFrmMain.imgListNav
        End With
        With lstDebug_Commands
            .m_objdb = objdbfrm
            If whereChanged Then .ClearList()
            .SearchVisibleColumnsToolStripMenuItem.Checked = True
            .WildCardSearchToolStripMenuItem.Checked = True
            .PrepareListItemHandler = AddressOf PrepareSubItem
            .Properties = lvwProps

        End With
        lvwProps = Nothing
        lstDebug_Commands.RefreshList()
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Fills the three lists on the debugging tab by passing whereChanged on to the
    ''' running-scripts, script-logs and commands loaders.
    ''' </summary>
    Private Sub loadDebugging(labListRunning As LabListView, labListLogs As LabListView, Optional whereChanged As Boolean = False)
        Dim schID As Integer = 0
        If treeMain.SelectedNode IsNot Nothing AndAlso treeMain.SelectedNode.ImageIndex = menuItemNames.ScriptsGeneric Then
            schID = CInt(treeMain.SelectedNode.Tag)
        End If
        ' Each loader applies its own refresh-or-rebuild rule, so one filter change rebuilds all
        ' three lists.
        loadRunningScripts(lstDebug_RunningScripts, whereChanged)
        loadScriptLogs(lstDebug_ScriptLogs, whereChanged)
        loadScriptCommands(whereChanged)

        schID = 0
    End Sub
    ''' <summary>
    ''' Item handler given to every list control here. A shown column gets the value as its text. A
    ''' hidden column gets the column name as text and keeps the value in Tag: hidden "Agent ID"
    ''' with value "42" yields Text "Agent ID", Tag "42".
    ''' </summary>
    Private Function PrepareSubItem(ByRef li As ListViewItem, name As String, value As String, shown As Boolean) As ListViewItem.ListViewSubItem
        Dim lvSubItem As ListViewItem.ListViewSubItem = Nothing
        If shown Then
            lvSubItem = New ListViewItem.ListViewSubItem
            lvSubItem.Text = value
        Else
            lvSubItem = New ListViewItem.ListViewSubItem
            lvSubItem.Text = name
            lvSubItem.Tag = value
        End If
        Return lvSubItem
    End Function
    ''' <summary>
    ''' Clears m_checkedNode first, then unchecks nodes at the three levels below the root. That
    ''' depth covers top folders, subfolders and the scripts inside them, which is as deep as
    ''' ScriptFolderToolStripMenuItem_Click lets folders nest.
    ''' </summary>
    Private Sub unCheckNodes()
        m_checkedNode = Nothing
        For Each uNode1 As TreeNode In treeMain.Nodes(0).Nodes
            If uNode1.Checked Then
                uNode1.Checked = False
            End If
            If uNode1.Nodes.Count > 0 Then
                For Each uNode2 As TreeNode In uNode1.Nodes
                    If uNode2.Checked Then
                        uNode2.Checked = False
                    End If
                    If uNode2.Nodes.Count > 0 Then
                        For Each uNode3 As TreeNode In uNode2.Nodes
                            If uNode3.Checked Then
                                uNode3.Checked = False
                            End If
                        Next
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Clears the selection and disables the actions that need one. It also removes the extra Open
    ''' entry at index 1 so that btnOpenScript_Click falls back to the default open item. Only that
    ''' one extra entry is removed.
    ''' </summary>
    Private Sub ResetButtons()
        treeMain.SelectedNode = Nothing
        If OpenToolStripMenuItem.DropDownItems.Count > 1 Then OpenToolStripMenuItem.DropDownItems.RemoveAt(1)
        btnDelete.Enabled = False
        DeleteToolStripMenuItem.Enabled = False
        btnScheduleScript.Enabled = False
        ScheduleTheScriptToolStripMenuItem.Enabled = False
    End Sub
    ''' <summary>
    ''' Returns "" when nothing usable is checked, the tag of a checked script, or a comma list for
    ''' a checked folder. The folder scan reaches its children and grandchildren, so a folder with
    ''' script 5 and a subfolder holding 7 and 9 yields "5,7,9". A folder containing only empty
    ''' subfolders yields "" once the trailing comma is trimmed.
    ''' </summary>
    Private Function getScriptFilter() As String
        Dim filter = ""
        If m_checkedNode IsNot Nothing Then
            Select Case m_checkedNode.ImageIndex
                Case menuItemNames.ScriptsGeneric
                    filter = m_checkedNode.Tag.ToString
                Case menuItemNames.ScriptFolders
                    If m_checkedNode.GetNodeCount(True) > 0 Then
                        For Each uNode1 As TreeNode In m_checkedNode.Nodes
                            If uNode1.ImageIndex = menuItemNames.ScriptsGeneric Then
                                filter &= uNode1.Tag.ToString & ","
                            End If
                            If uNode1.GetNodeCount(True) > 0 Then
                                For Each uNode2 As TreeNode In uNode1.Nodes
                                    If uNode2.ImageIndex = menuItemNames.ScriptsGeneric Then
                                        filter &= uNode2.Tag.ToString & ","
                                    End If
                                Next
                            End If
                        Next
                        filter = filter.TrimEnd(",")
                    End If
            End Select
        End If
        Return filter
    End Function
    ''' <summary>
    ''' Enables actions from the selected node's kind. Scheduling also needs a filter item past the
    ''' combo's first entry, at index 1 or higher.
    ''' </summary>
    Private Sub ToggleControls()
        btnScheduleScript.Enabled = Me.treeMain.SelectedNode IsNot Nothing AndAlso
                cbxFilterItem.SelectedIndex > 0 AndAlso
                Me.treeMain.SelectedNode.ImageIndex = 63
        ScheduleTheScriptToolStripMenuItem.Enabled = btnScheduleScript.Enabled

        btnDelete.Enabled = Me.treeMain.SelectedNode IsNot Nothing AndAlso
                (Me.treeMain.SelectedNode.ImageIndex = menuItemNames.ScriptsGeneric OrElse
                Me.treeMain.SelectedNode.ImageIndex = menuItemNames.ScriptFolders)
        DeleteToolStripMenuItem.Enabled = btnDelete.Enabled

        CopyToolStripMenuItem.Enabled = Me.treeMain.SelectedNode IsNot Nothing AndAlso
                (Me.treeMain.SelectedNode.ImageIndex = menuItemNames.ScriptsGeneric)
        ' The toolbar paste uses the delete rule (a script or a folder is selected) plus a copied
        ' node. The context menu's paste below allows only folders.
        PasteToolStripMenuItem.Enabled = btnDelete.Enabled AndAlso Me.m_copiedNode IsNot Nothing

        ' Context menu items are looked up by name, and these names must match the Select Case in
        ' MenuHandler or lookups and routing fail.
        m_mnuScripts.Items("mnuScriptNew").Enabled = True
        m_mnuScripts.Items("mnuScriptEdit").Enabled = (Me.treeMain.SelectedNode IsNot Nothing AndAlso
            (Me.treeMain.SelectedNode.ImageIndex = menuItemNames.ScriptsGeneric))
        m_mnuScripts.Items("mnuFolderNew").Enabled = True
        m_mnuScripts.Items("mnuCopy").Enabled = (Me.treeMain.SelectedNode IsNot Nothing AndAlso
            (Me.treeMain.SelectedNode.ImageIndex = menuItemNames.ScriptsGeneric))
        m_mnuScripts.Items("mnuPaste").Enabled = (Me.treeMain.SelectedNode IsNot Nothing AndAlso
            (Me.treeMain.SelectedNode.ImageIndex = menuItemNames.ScriptFolders) AndAlso
            Me.m_copiedNode IsNot Nothing)
        m_mnuScripts.Items("mnuDelete").Enabled = (Me.treeMain.SelectedNode IsNot Nothing AndAlso
            (Me.treeMain.SelectedNode.ImageIndex = menuItemNames.ScriptFolders OrElse
            Me.treeMain.SelectedNode.ImageIndex = menuItemNames.ScriptsGeneric))
        m_mnuScripts.Items("mnuRename").Enabled = (Me.treeMain.SelectedNode IsNot Nothing AndAlso
            (Me.treeMain.SelectedNode.ImageIndex = menuItemNames.ScriptFolders OrElse
            Me.treeMain.SelectedNode.ImageIndex = menuItemNames.ScriptsGeneric))
    End Sub
    ''' <summary>
    ''' Routes context menu clicks to the matching button or menu item through PerformClick, so both
    ''' paths share one handler and its checks. Rename starts label editing on the selected node.
    ''' </summary>
    Private Sub MenuHandler(sender As System.Object, e As System.EventArgs)
        If TypeOf sender Is ToolStripMenuItem Then
            Select Case CType(sender, ToolStripMenuItem).Name
                Case "mnuScriptNew"
                    Me.btnNewScript.PerformClick()
                Case "mnuScriptEdit"
                    Me.btnOpenScript.PerformClick()
                Case "mnuFolderNew"
                    Me.btnNewScriptFolder.PerformClick()
                Case "mnuCopy"
                    Me.CopyToolStripMenuItem.PerformClick()
                Case "mnuPaste"
                    Me.PasteToolStripMenuItem.PerformClick()
                Case "mnuDelete"
                    Me.btnDelete.PerformClick()
                Case "mnuRename"
                    If Me.treeMain.SelectedNode IsNot Nothing Then
                        Me.treeMain.SelectedNode.BeginEdit()
                    End If

            End Select
        End If
    End Sub
#End Region

#Region "TOOLSTRIP EVENTS"
    ''' <summary>
    ''' Ignored while m_isLoading is set. A combo box, a tree view or a boxed True as sender forces
    ''' a rebuild. Any other sender, such as the tab control itself, only refreshes, so code can
    ''' force a rebuild by calling this with True as sender.
    ''' </summary>
    Private Sub tcMain_Click(sender As Object, e As System.EventArgs) Handles tcMain.Click
        If m_isLoading Then Exit Sub
        Dim canRefresh As Boolean = (TypeOf sender Is ToolStripComboBox OrElse TypeOf sender Is ComboBox OrElse TypeOf sender Is TreeView OrElse (TypeOf sender Is Boolean AndAlso CBool(sender)))
        ' Dispatch is on the lowercase tab caption, so renaming a tab silently stops its loader.
        ' "new debug" passes the current filters straight to its own control on every call.
        Select Case tcMain.SelectedTab.Text.ToLower
            Case "scheduled"
                loadScheduledScripts(canRefresh)
            Case "running"
                loadRunningScripts(lstRunningScripts, canRefresh)
            Case "logs"
                loadScriptLogs(lstScriptLogs, canRefresh)
            Case "states"
                loadScriptStates(canRefresh)
            Case "stats"
                loadScriptStats(canRefresh)
            Case "locator"
                loadScriptLocator(canRefresh)
            Case "debugging"
                loadDebugging(lstDebug_RunningScripts, lstDebug_ScriptLogs, canRefresh)
            Case "new debug"
                UcScriptDebug1.loadScripts(GetIDFromCombo(cbxFilterItem), cbxFilterType.Text, getScriptFilter)
        End Select
        canRefresh = False
    End Sub

    ''' <summary>
    ''' Only the id that matches the filter type is set, and the rest stay 0. CommandID comes from
    ''' the selected node's tag, which ToggleControls guarantees exists by enabling this button only
    ''' when a node is selected.
    ''' </summary>
    Private Sub btnScheduleScript_Click(sender As System.Object, e As System.EventArgs) Handles btnScheduleScript.Click
        Dim GroupID As Integer = 0
        Dim ClientID As Integer = 0
        Dim LocationID As Integer = 0
        Dim agentID As Integer = 0
        Select Case cbxFilterType.Text
            Case "Client"
                ClientID = GetIDFromCombo(cbxFilterItem)
            Case "Location"
                LocationID = GetIDFromCombo(cbxFilterItem)
            Case "Agent"
                agentID = GetIDFromCombo(cbxFilterItem)
            Case "Group"
                GroupID = GetIDFromCombo(cbxFilterItem)
        End Select
        ' ScriptMenuClick receives a one-element argument array built from the filter and the
        ' selected script.
        Dim labArgs(0) As EvvaLinCommandArgs
        labArgs(0) = New EvvaLinCommandArgs
        With labArgs(0)
            .GroupID = GroupID
            .ClientID = ClientID
            .LocationID = LocationID
            .computerID = agentID
            .SearchID = 0
            .CommandID = CInt(treeMain.SelectedNode.Tag)
        End With
        ScriptMenuClick(labArgs, e)
        labArgs = Nothing
        GroupID = 0
        ClientID = 0
        LocationID = 0
        agentID = 0
    End Sub

    Private Sub btnResetFilter_Click(sender As System.Object, e As System.EventArgs) Handles btnResetFilter.Click
        ResetFilterToolStripMenuItem.PerformClick()
    End Sub
    ''' <summary>
    ''' When the Open dropdown holds a second entry (one that ResetButtons removes), that entry is
    ''' clicked. Otherwise the default open item is clicked.
    ''' </summary>
    Private Sub btnOpenScript_Click(sender As System.Object, e As System.EventArgs) Handles btnOpenScript.Click
        If OpenToolStripMenuItem.DropDownItems.Count > 1 Then
            OpenToolStripMenuItem.DropDownItems.Item(1).PerformClick()
        Else
            OpenScriptToolStripMenuItem.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' These toolbar buttons only forward to their menu items, so the menu item handlers hold the
    ''' actual work and the permission checks.
    ''' </summary>
    Private Sub btnNewScript_Click(sender As System.Object, e As System.EventArgs) Handles btnNewScript.Click
        NewScriptToolStripMenuItem.PerformClick()
    End Sub
    Private Sub btnNewScriptFolder_Click(sender As System.Object, e As System.EventArgs) Handles btnNewScriptFolder.Click
        ScriptFolderToolStripMenuItem.PerformClick()
    End Sub
    Private Sub btnRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh.Click
        RefreshToolStripMenuItem.PerformClick()
    End Sub
    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        DeleteToolStripMenuItem.PerformClick()
    End Sub
    ''' <summary>
    ''' Requires the create permission, and creates a script only when a folder is selected.
    ''' Otherwise scriptID stays 0 and nothing is added.
    ''' </summary>
    Private Sub NewScriptToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles NewScriptToolStripMenuItem.Click
        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CreateNewCollector) Then Exit Sub

        Dim folderID As Integer = -1
        Dim scriptID As Integer = 0

        If treeMain.SelectedNode IsNot Nothing AndAlso treeMain.SelectedNode.ImageIndex = menuItemNames.ScriptFolders Then
            folderID = CInt(treeMain.SelectedNode.Tag)
            scriptID = CreateScript("New Script", "", folderID, -1, "", objdbfrm)
        End If
        ' A positive id means the row was created. The new node is tagged with the id as text, as
        ' the other handlers expect for CInt(Tag), and is registered in objCache. It is then added
        ' under the folder, selected, and put into label edit so the user can name it.
        If scriptID > 0 Then
            Dim uNode As New TreeNode("New Script")
            With uNode
                .ImageIndex = menuItemNames.ScriptsGeneric
                .SelectedImageIndex = menuItemNames.ScriptsGeneric
                .Tag = CStr(scriptID)
            End With
            objCache.AddNode(scriptID, clsCache.NodeType.Scripts, uNode)
            treeMain.SelectedNode.Nodes.Add(uNode)
            treeMain.SelectedNode = uNode
            uNode.BeginEdit()
            uNode = Nothing
        End If
        folderID = 0
        scriptID = 0

    End Sub
    ''' <summary>
    ''' Folders nest at most two levels below the root. A top folder (Level 1) can get a subfolder
    ''' (Level 2), but a Level 2 folder cannot. For that case the user is offered a new top-level
    ''' folder under the root instead.
    ''' </summary>
    Private Sub ScriptFolderToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ScriptFolderToolStripMenuItem.Click
        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CreateNewCollector) Then Exit Sub

        Dim folderID As Integer = -1
        Dim uNodeParent As TreeNode = treeMain.Nodes(0)

        If treeMain.SelectedNode IsNot Nothing AndAlso treeMain.SelectedNode.ImageIndex = menuItemNames.ScriptFolders Then
            If treeMain.SelectedNode.Level < 2 Then
                folderID = CreateScriptFolder(CInt(treeMain.SelectedNode.Tag), True, True)
                uNodeParent = treeMain.SelectedNode
            Else
                If MsgBox("Cannot create a new folder within the selected folder." & vbNewLine & _
                          "Would you like to create a new parent folder instead?", MsgBoxStyle.YesNo, "Create a New Parent Folder?") = MsgBoxResult.Yes Then
                    folderID = CreateScriptFolder(0, True, True)
                End If
            End If
        Else
            ' With no folder selected, parent id 0 creates a top-level folder under the root node.
            folderID = CreateScriptFolder(0, True, True)
        End If

        ' A declined prompt leaves folderID at -1, and a non-positive result from
        ' CreateScriptFolder is treated the same, so no node is added.
        If folderID > 0 Then
            Dim uNode As New TreeNode("New Script Folder")
            With uNode
                .ImageIndex = menuItemNames.ScriptFolders
                .SelectedImageIndex = menuItemNames.ScriptFolders
                .Tag = CStr(folderID)
            End With
            uNodeParent.Nodes.Add(uNode)
            treeMain.SelectedNode = uNode
            uNode.BeginEdit()
            uNode = Nothing
        End If
        uNodeParent = Nothing
        folderID = 0

    End Sub

#End Region

End Class
