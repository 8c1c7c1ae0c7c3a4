Imports EvvaLin.Interfaces

''' <summary>
''' Construction, loading and saving of the group window:
''' the group's row of mastergroups on the Main tab, its remote monitors (its own and,
''' marked Inherited, those of its parent groups) and the tabs that load when first shown.
''' </summary>
Partial Public Class frmGroup

    ''' <summary>
    ''' Fills one tab the first time it is shown.
    ''' </summary>
    Private Delegate Sub TabLoader()

    ''' <summary>The parent of a new group (0: a top level group).</summary>
    Private m_NewParentID As Integer

    ''' <summary>
    ''' groupID: the group to open; with isNew (or no id) a new group is made, under groupID when
    ''' that is a group.
    ''' </summary>
    Public Sub New(ByVal groupID As Integer, Optional ByVal isNew As Boolean = False)
        MyBase.New()
        InitializeComponent()
        If isNew OrElse groupID <= 0 Then
            m_NewParentID = Math.Max(groupID, 0)
            m_GroupID = 0
        Else
            m_GroupID = groupID
        End If
        modUtil.ModCombos(Me)
    End Sub

    ''' <summary>
    ''' The registry's performance counter names; read once per window.
    ''' </summary>
    Public ReadOnly Property GetLocalizedPerfNameFromRegistry As PerfCounterRegistryNameCollection
        Get
            If __GetLocalizedPerfNameFromRegistry Is Nothing Then
                __GetLocalizedPerfNameFromRegistry = New PerfCounterRegistryNameCollection
            End If
            Return __GetLocalizedPerfNameFromRegistry
        End Get
    End Property

    Private Sub frmGroup_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        m_Loading = True
        objDB = objdbfrm
        tTip = New ToolTip
        NewLine = Environment.NewLine
        LanguageOverrideValues = New Dictionary(Of String, String)
        m_ParentGroupIDs = New List(Of Integer)
        tabLoaded = New Dictionary(Of TabPage, Boolean)
        tabLoaders = New Dictionary(Of TabPage, TabLoader) From {
            {tpgComputersRemoteMonitors, AddressOf LoadRemoteMonitorsTab},
            {tpgComputersInternalMonitors, AddressOf LoadInternalMonitors},
            {tpgComputersPatches, AddressOf LoadPatchesTab},
            {tpgComputersMembers, AddressOf LoadComputerMembers},
            {tpgNetworkDevicesMembers, AddressOf LoadNetworkDeviceMembers},
            {tpgNetworkDevicesMonitors, AddressOf LoadDeviceMonitorsTab},
            {tpgContactsMembers, AddressOf LoadContactMembers},
            {tpgStatus, AddressOf LoadGroupStatus}}
        Try
            FillSearchCombo(cbxAutoJoinSearch, 4)
            FillSearchCombo(cbxAutoJoinNetworkDevices, 20)
            FillSearchCombo(cbxAutoJoinContacts, 21)
            cbxTemplate.Items.Clear()
            cbxTemplate.Items.Add("Non Defined" & vbNullChar & "0")
            cbxTemplate.Items.AddRange(objDB.GetValues("SELECT CONVERT(CONCAT(Name, CHAR(0), TemplateID) USING utf8) FROM templates ORDER BY Name").ToArray)
            LoadGroup()
        Catch ex As Exception
            LogEvent("Error loading group " & m_GroupID & ": " & ex.Message)
        End Try
        Try
            ' The permissions box shows and edits the permissions of the group's user classes.
            If m_GroupID > 0 Then
                permsDao = New GroupPermissionDAO(m_GroupID, objDB)
                permViewModel = New PermissionsViewModel(permsDao)
                PermsEdit.AttachViewModel(permViewModel)
            End If
        Catch ex As Exception
            LogEvent("Error loading the permissions of group " & m_GroupID & ": " & ex.Message)
        End Try
        Try
            InitRemoteMonitorEditor()
        Catch ex As Exception
            LogEvent("Error filling the remote monitor editor of group " & m_GroupID & ": " & ex.Message)
        End Try
        m_Loading = False
        btnSave.Enabled = (m_GroupID = 0)
        TopTabControl_LastSelectedTab = TopTabControl.SelectedTab
    End Sub

    ''' <summary>
    ''' "None" and the saved searches of one kind (sensorchecks.QueryType: 4 computers, 20
    ''' network devices, 21 contacts) as "name" NUL id.
    ''' </summary>
    Private Sub FillSearchCombo(ByVal combo As ComboBox, ByVal queryType As Integer)
        combo.Items.Clear()
        combo.Items.Add("None" & vbNullChar & "0")
        Dim query As New ParameterizedQuery With {.Query = "SELECT CONVERT(CONCAT(Name, CHAR(0), SensID) USING utf8) FROM sensorchecks WHERE QueryType=@type ORDER BY Name"}
        query.Parameters.Add(New QueryParameter("@type", queryType.ToString()))
        Dim ds As DataSet = objDB.ParameterizedQuery(query)
        If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
            For Each row As DataRow In ds.Tables(0).Rows
                combo.Items.Add(row(0).ToString())
            Next
            ds.Dispose()
        End If
        combo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The group's row into the Main tab (a new group: empty fields and the parent's type).
    ''' LimitToParent holds the "limit to the searches" boxes as bits: 1 computers, 2 network
    ''' devices, 4 contacts. Control is 1 (client) or 2 (location), negative when not synced.
    ''' </summary>
    Private Sub LoadGroup()
        Dim id As Integer = If(m_GroupID > 0, m_GroupID, m_NewParentID)
        Dim query As New ParameterizedQuery With {.Query = "SELECT * FROM mastergroups WHERE GroupID=@id"}
        query.Parameters.Add(New QueryParameter("@id", id.ToString()))
        Dim ds As DataSet = objDB.ParameterizedQuery(query)
        If ds Is Nothing OrElse ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then
            Me.Text = "New Group"
            rbNone.Checked = True
            Exit Sub
        End If
        Dim row As DataRow = ds.Tables(0).Rows(0)
        parents = row("Parents").ToString()
        children = row("Children").ToString()
        If m_GroupID = 0 Then
            ' A new group below this one: it takes the parent's type only.
            parents = parents.TrimEnd(","c) & "," & id & ","
            If Not parents.StartsWith(",") Then parents = "," & parents
            cbxGroupType.SelectedIndex = Math.Min(CInt(row("GroupType")), cbxGroupType.Items.Count - 1)
            Me.Text = "New Group"
            rbNone.Checked = True
        Else
            txtName.Text = row("Name").ToString()
            txtNotes.Text = row("Notes").ToString()
            cbxGroupType.SelectedIndex = Math.Max(-1, Math.Min(CInt(row("GroupType")), cbxGroupType.Items.Count - 1))
            chkMaster.Checked = (CInt(row("Master")) <> 0)
            PriorityComboBox.SelectedIndex = Math.Max(0, Math.Min(CInt(row("Priority")), PriorityComboBox.Items.Count - 1))
            cbxAutoJoinSearch.SelectedIndex = FindInCombo(cbxAutoJoinSearch, CInt(row("AutoJoinScript")), 0)
            cbxAutoJoinNetworkDevices.SelectedIndex = FindInCombo(cbxAutoJoinNetworkDevices, CInt(Val(row("NetworkJoin").ToString())), 0)
            cbxAutoJoinContacts.SelectedIndex = FindInCombo(cbxAutoJoinContacts, CInt(Val(row("ContactJoin").ToString())), 0)
            Dim limit As Integer = CInt(row("LimitToParent"))
            chkLimitComputersToSearches.Checked = (limit And 1) <> 0
            chkLimitNetworkDevicesToSearches.Checked = (limit And 2) <> 0
            chkLimitContactsToSearches.Checked = (limit And 4) <> 0
            cbxTemplate.SelectedIndex = FindInCombo(cbxTemplate, CInt(row("Template")), 0)
            MaintenanceWindowSelector.WindowID = CInt(row("MaintenanceID"))
            m_PermId = CInt(row("Permissions"))
            Dim control As Integer = CInt(row("Control"))
            Select Case Math.Abs(control)
                Case 1 : rbClients.Checked = True
                Case 2 : rbLocations.Checked = True
                Case Else : rbNone.Checked = True
            End Select
            cbxControl.SelectedIndex = FindInCombo(cbxControl, CInt(row("ControlID")), If(cbxControl.Items.Count > 0, 0, -1))
            chkSync.Checked = (control > 0)
            Me.Text = "Group - " & row("FullName").ToString()
        End If
        For Each parentID As String In parents.Split({","c}, StringSplitOptions.RemoveEmptyEntries)
            If IsNumeric(parentID) AndAlso CInt(parentID) <> m_GroupID Then m_ParentGroupIDs.Add(CInt(parentID))
        Next
        ds.Dispose()
    End Sub

    ''' <summary>
    ''' Saves the Main tab into the group's row (a new group gets its row, under its parent).
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        If txtName.Text.Trim.Length = 0 Then
            MsgBox("A group needs a name.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If txtName.Text.Contains(".") Then
            MsgBox("Dots, ' . ', separate the levels of a group name and are not permitted in it.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.GroupsUpdate) Then
            MsgBox("Permission to Groups Update is denied.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim control As Integer = If(rbClients.Checked, 1, If(rbLocations.Checked, 2, 0))
        If control <> 0 AndAlso Not chkSync.Checked Then control = -control
        Dim limit As Integer = If(chkLimitComputersToSearches.Checked, 1, 0) Or If(chkLimitNetworkDevicesToSearches.Checked, 2, 0) Or If(chkLimitContactsToSearches.Checked, 4, 0)
        Dim values As New List(Of QueryParameter) From {
            New QueryParameter("@name", txtName.Text.Trim),
            New QueryParameter("@notes", txtNotes.Text),
            New QueryParameter("@type", Math.Max(cbxGroupType.SelectedIndex, 0).ToString()),
            New QueryParameter("@master", If(chkMaster.Checked, "1", "0")),
            New QueryParameter("@priority", Math.Max(PriorityComboBox.SelectedIndex, 0).ToString()),
            New QueryParameter("@search", GetIDFromCombo(cbxAutoJoinSearch).ToString()),
            New QueryParameter("@netsearch", GetIDFromCombo(cbxAutoJoinNetworkDevices).ToString()),
            New QueryParameter("@contactsearch", GetIDFromCombo(cbxAutoJoinContacts).ToString()),
            New QueryParameter("@limit", limit.ToString()),
            New QueryParameter("@template", GetIDFromCombo(cbxTemplate).ToString()),
            New QueryParameter("@maint", MaintenanceWindowSelector.WindowID.ToString()),
            New QueryParameter("@control", control.ToString()),
            New QueryParameter("@controlid", If(control = 0, 0, GetIDFromCombo(cbxControl)).ToString())}
        Dim query As New ParameterizedQuery
        If m_GroupID > 0 Then
            query.Query = "UPDATE mastergroups SET Name=@name, Notes=@notes, GroupType=@type, Master=@master, Priority=@priority, AutoJoinScript=@search, NetworkJoin=@netsearch, ContactJoin=@contactsearch, LimitToParent=@limit, Template=@template, MaintenanceID=@maint, Control=@control, ControlID=@controlid, FullName=CONCAT(IFNULL((SELECT p.FullName FROM (SELECT GroupID, FullName FROM mastergroups) p WHERE p.GroupID=mastergroups.ParentID), ''), IF(ParentID>0, '.', ''), @name) WHERE GroupID=@id"
            values.Add(New QueryParameter("@id", m_GroupID.ToString()))
        Else
            query.Query = "INSERT INTO mastergroups (ParentID, Parents, Children, Depth, FullName, Name, Notes, GroupType, Master, Priority, AutoJoinScript, NetworkJoin, ContactJoin, LimitToParent, Template, MaintenanceID, Control, ControlID, `GUID`) SELECT @parent, @parents, ',', @depth, CONCAT(IFNULL((SELECT FullName FROM mastergroups WHERE GroupID=@parent), ''), IF(@parent>0, '.', ''), @name), @name, @notes, @type, @master, @priority, @search, @netsearch, @contactsearch, @limit, @template, @maint, @control, @controlid, UUID()"
            values.Add(New QueryParameter("@parent", m_NewParentID.ToString()))
            values.Add(New QueryParameter("@parents", If(m_NewParentID > 0, parents, ",")))
            values.Add(New QueryParameter("@depth", m_ParentGroupIDs.Count.ToString()))
        End If
        For Each p As QueryParameter In values
            query.Parameters.Add(p)
        Next
        If Not objDB.ParameterizedNonQuery(query) Then
            MsgBox("The group could not be saved.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If m_GroupID = 0 Then
            Dim newId As New ParameterizedQuery With {.Query = "SELECT MAX(GroupID) FROM mastergroups WHERE Name=@name"}
            newId.Parameters.Add(New QueryParameter("@name", txtName.Text.Trim))
            m_GroupID = CInt(Val(objDB.ParameterizedScalar(newId, "0")))
            ' The new group joins the Children list of each of its parents.
            For Each parentID As Integer In m_ParentGroupIDs
                Dim child As New ParameterizedQuery With {.Query = "UPDATE mastergroups SET Children=CONCAT(IF(Children='', ',', Children), @child, ',') WHERE GroupID=@parent"}
                child.Parameters.Add(New QueryParameter("@child", m_GroupID.ToString()))
                child.Parameters.Add(New QueryParameter("@parent", parentID.ToString()))
                objDB.ParameterizedNonQuery(child)
            Next
            g_Audit.AuditAction("Group " & txtName.Text, 17, m_GroupID, objDB, "")
        Else
            g_Audit.AuditAction("Group " & txtName.Text, 31, m_GroupID, objDB, "")
        End If
        If permsDao IsNot Nothing Then
            PermsEdit.SaveChanges(permsDao)
        ElseIf m_GroupID > 0 Then
            ' A new group gets its permissions box once it has its row.
            permsDao = New GroupPermissionDAO(m_GroupID, objDB)
            permViewModel = New PermissionsViewModel(permsDao)
            PermsEdit.AttachViewModel(permViewModel)
        End If
        Me.Text = "Group - " & txtName.Text.Trim
        btnSave.Enabled = False
    End Sub

#Region "Tabs"

    ''' <summary>
    ''' A tab with a loader is filled the first time it is selected.
    ''' </summary>
    Private Sub GroupTab_Selected(ByVal sender As Object, ByVal e As TabControlEventArgs) Handles TopTabControl.Selected, tcComputers.Selected, tcNetworkDevices.Selected, tcContacts.Selected
        If e.TabPage Is Nothing OrElse tabLoaders Is Nothing Then Exit Sub
        Dim page As TabPage = e.TabPage
        If sender Is TopTabControl Then
            TopTabControl_LastSelectedTab = page
            If page Is tpgComputers Then page = tcComputers.SelectedTab
            If page Is tpgNetworkDevices Then page = tcNetworkDevices.SelectedTab
            If page Is tpgContacts Then page = tcContacts.SelectedTab
        End If
        RunTabLoader(page)
    End Sub

    Private Sub RunTabLoader(ByVal page As TabPage)
        If page Is Nothing OrElse m_GroupID <= 0 Then Exit Sub
        Dim loaded As Boolean
        If tabLoaded.TryGetValue(page, loaded) AndAlso loaded Then Exit Sub
        Dim loader As TabLoader = Nothing
        If tabLoaders.TryGetValue(page, loader) Then
            tabLoaded(page) = True
            loader()
        End If
    End Sub

    Private Sub LoadRemoteMonitorsTab()
        LoadMonitors(GetRemoteMonitorFilterString())
    End Sub

    ''' <summary>
    ''' The network device monitors of this group and, listed in grey, of its parent groups.
    ''' </summary>
    Private Sub LoadDeviceMonitorsTab()
        GroupDeviceMonitors.GroupMonitorData = New GroupMonitorData(New EvvaLinConnection.EvvaLinConnectionFactory().CreateConnection(objConfig))
        GroupDeviceMonitors.GroupID = m_GroupID
        GroupDeviceMonitors.ParentGroupIDs = m_ParentGroupIDs
        GroupDeviceMonitors.Initialize()
    End Sub

    Private Sub btnMonRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMonRefresh.Click
        LoadMonitors(GetRemoteMonitorFilterString())
    End Sub

    ''' <summary>
    ''' The remote monitors shown: those of this group and of its parent groups, as the list
    ''' filters narrow them.
    ''' </summary>
    Private Function GetRemoteMonitorFilterString() As String
        Dim ids As New List(Of Integer)(m_ParentGroupIDs)
        ids.Add(m_GroupID)
        Return "groupagents.GroupID IN (" & String.Join(",", ids.Select(Function(id, i) "@g" & i)) & ")" & RemoteMonitorListFilter()
    End Function

    ''' <summary>
    ''' The values of the parameters GetRemoteMonitorFilterString names (@g0.. the group ids,
    ''' then those of the list filters).
    ''' </summary>
    Private Function RemoteMonitorFilterParameters() As List(Of QueryParameter)
        Dim ids As New List(Of Integer)(m_ParentGroupIDs)
        ids.Add(m_GroupID)
        Dim result As New List(Of QueryParameter)
        For i As Integer = 0 To ids.Count - 1
            result.Add(New QueryParameter("@g" & i, ids(i).ToString()))
        Next
        result.AddRange(RemoteMonitorListFilterParameters())
        Return result
    End Function

    ''' <summary>
    ''' Lists the remote monitors of the filter (a WHERE condition on groupagents); a monitor of a
    ''' parent group shows as "Inherited - name" and cannot be edited here.
    ''' </summary>
    Private Sub LoadMonitors(ByVal filter As String)
        If objDB Is Nothing OrElse m_GroupID <= 0 Then Exit Sub
        Dim wasLoading As Boolean = m_Loading
        m_Loading = True
        RemoteMonitorsListView.BeginUpdate()
        RemoteMonitorsListView.Items.Clear()
        Try
            Dim query As New ParameterizedQuery With {.Query = "SELECT groupagents.AgentID, groupagents.GroupID, groupagents.Name, groupagents.CheckAction, groupagents.`Where`, groupagents.`What`, groupagents.`interval`, IFNULL(sensorchecks.Name, 'All') AS SearchName, IFNULL(alerttemplate.Name, '') AS TemplateName, IFNULL(lt_scripts.ScriptName, '') AS ScriptName, (SELECT COUNT(*) FROM groupagentscontrol WHERE groupagentscontrol.GroupAgentID=groupagents.AgentID) AS Installed, IFNULL(infocategory.CategoryName, '') AS TicketCategory, IFNULL(reportcategory.Name, '') AS ReportCategory FROM groupagents LEFT JOIN sensorchecks ON sensorchecks.SensID=groupagents.SearchID LEFT JOIN alerttemplate ON alerttemplate.AlertActionID=groupagents.AlertAction LEFT JOIN lt_scripts ON lt_scripts.ScriptID=groupagents.ScriptID LEFT JOIN infocategory ON infocategory.ID=groupagents.TicketCategory LEFT JOIN reportcategory ON reportcategory.ID=groupagents.Category WHERE " & filter & " ORDER BY groupagents.GroupID<>@group, groupagents.Name"}
            query.Parameters.Add(New QueryParameter("@group", m_GroupID.ToString()))
            For Each p As QueryParameter In RemoteMonitorFilterParameters()
                query.Parameters.Add(p)
            Next
            Dim ds As DataSet = objDB.ParameterizedQuery(query)
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                For Each row As DataRow In ds.Tables(0).Rows
                    Dim inherited As Boolean = CInt(row("GroupID")) <> m_GroupID
                    Dim item As New ListViewItem(If(inherited, "Inherited - ", "") & row("Name").ToString())
                    item.Tag = CInt(row("AgentID"))
                    item.SubItems.Add(CheckTypeName(CInt(row("CheckAction"))))
                    item.SubItems.Add(row("Where").ToString())
                    item.SubItems.Add(row("What").ToString())
                    item.SubItems.Add(row("interval").ToString())
                    item.SubItems.Add(row("SearchName").ToString())
                    item.SubItems.Add(row("TemplateName").ToString())
                    item.SubItems.Add(row("ScriptName").ToString())
                    item.SubItems.Add(row("Installed").ToString())
                    item.SubItems.Add(row("TicketCategory").ToString())
                    item.SubItems.Add(row("ReportCategory").ToString())
                    If inherited Then item.ForeColor = SystemColors.GrayText
                    RemoteMonitorsListView.Items.Add(item)
                Next
                ds.Dispose()
            End If
        Catch ex As Exception
            LogEvent("frmGroup LoadMonitors: " & ex.Message)
        Finally
            RemoteMonitorsListView.EndUpdate()
            m_Loading = wasLoading
        End Try
    End Sub

    ''' <summary>
    ''' The check type of a remote monitor's CheckAction (cbxCheckAction holds CheckAction 1 first).
    ''' </summary>
    Private Function CheckTypeName(ByVal checkAction As Integer) As String
        If checkAction >= 1 AndAlso checkAction <= cbxCheckAction.Items.Count Then Return cbxCheckAction.Items(checkAction - 1).ToString()
        Return checkAction.ToString()
    End Function

    ''' <summary>
    ''' The internal monitors and whether each is on for this group (groupdagents).
    ''' </summary>
    Private Sub LoadInternalMonitors()
        lstInternalMon.BeginUpdate()
        lstInternalMon.Items.Clear()
        Try
            Dim query As New ParameterizedQuery With {.Query = "SELECT agents.AgentID, agents.Name, IF(groupdagents.AgentID IS NULL, 'No', 'Yes') AS Enabled, IFNULL(alerttemplate.Name, '') AS TemplateName, IFNULL(alerttemplate.Comment, '') AS TemplateComment, IFNULL(infocategory.CategoryName, '') AS TicketCategory FROM agents LEFT JOIN groupdagents ON groupdagents.AgentID=agents.AgentID AND groupdagents.GroupID=@group LEFT JOIN alerttemplate ON alerttemplate.AlertActionID=agents.AlertAction LEFT JOIN infocategory ON infocategory.ID=agents.TicketCategory WHERE agents.CheckAction=0 ORDER BY agents.Name"}
            query.Parameters.Add(New QueryParameter("@group", m_GroupID.ToString()))
            Dim ds As DataSet = objDB.ParameterizedQuery(query)
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                For Each row As DataRow In ds.Tables(0).Rows
                    Dim item As New ListViewItem(row("Name").ToString()) With {.Tag = CInt(row("AgentID"))}
                    item.SubItems.Add(row("Enabled").ToString())
                    item.SubItems.Add(row("TemplateName").ToString())
                    item.SubItems.Add(row("TemplateComment").ToString())
                    item.SubItems.Add(row("TicketCategory").ToString())
                    lstInternalMon.Items.Add(item)
                Next
                ds.Dispose()
            End If
        Catch ex As Exception
            LogEvent("frmGroup LoadInternalMonitors: " & ex.Message)
        Finally
            lstInternalMon.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Turns the selected internal monitors on or off for this group (rows of groupdagents).
    ''' </summary>
    Private Sub InternalMonitorEnable_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EnableCompInternalMonitorMenuItem.Click, DisableCompInternalMonitorMenuItem.Click
        If m_GroupID <= 0 OrElse lstInternalMon.SelectedItems.Count = 0 Then Exit Sub
        Dim enable As Boolean = (sender Is EnableCompInternalMonitorMenuItem)
        For Each item As ListViewItem In lstInternalMon.SelectedItems
            Dim query As New ParameterizedQuery
            If enable Then
                query.Query = "INSERT INTO groupdagents (GroupID, AgentID) SELECT @group, @agent FROM DUAL WHERE NOT EXISTS (SELECT 1 FROM groupdagents WHERE GroupID=@group AND AgentID=@agent)"
            Else
                query.Query = "DELETE FROM groupdagents WHERE GroupID=@group AND AgentID=@agent"
            End If
            query.Parameters.Add(New QueryParameter("@group", m_GroupID.ToString()))
            query.Parameters.Add(New QueryParameter("@agent", CInt(item.Tag).ToString()))
            objDB.ParameterizedNonQuery(query)
        Next
        LoadInternalMonitors()
    End Sub

    ''' <summary>
    ''' A double-clicked own remote monitor opens in the editor (the selection handler fills it).
    ''' </summary>
    Private Sub RemoteMonitorsListView_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles RemoteMonitorsListView.DoubleClick
        If RemoteMonitorsListView.SelectedItems.Count = 0 Then Exit Sub
        If RemoteMonitorsListView.SelectedItems(0).Text.StartsWith("Inherited") Then
            MsgBox("This monitor belongs to a parent group; edit it there.", MsgBoxStyle.Information)
            Exit Sub
        End If
        lstAgents_SelectedIndexChanged(sender, e)
    End Sub

#End Region

End Class
