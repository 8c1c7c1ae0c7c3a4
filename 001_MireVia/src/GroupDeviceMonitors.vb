''' <summary>
''' A Windows Forms control for viewing and editing the network device monitors (ping, SNMP, TCP,
''' UDP and WBEM checks) of one group, including those inherited from parent groups. After GroupID,
''' ParentGroupIDs and GroupMonitorData are set, Initialize fills the fixed combo boxes and calls
''' LoadData, which pulls the lookup lists and monitors from GroupMonitorData and rebuilds the list
''' view through the filter combos. Selecting rows loads the editor through ShowMonitorSettings;
''' with several rows selected, check boxes in controlMap decide which fields may be edited. Each
''' edit is written straight into every selected GroupMonitor and marks it unsaved, and the Update
''' button sends only unsaved monitors back through GroupMonitorData. The shared _loading flag keeps
''' the change handlers from firing while controls are filled from code.
''' </summary>
Public Class GroupDeviceMonitors

    ''' <summary>
    ''' Sentinel id of the "All" entry in CheckActionFilterCombo; GetFilteredMonitors skips
    ''' filtering by check type when this id is selected.
    ''' </summary>
    Private Const ALL_CHECK_TYPES As Integer = -1
    ''' <summary>
    ''' Sentinel id of the "All" entry that the AlertTemplates setter adds to AlertTemplateCombo;
    ''' GetFilteredMonitors treats it as "no template filter".
    ''' </summary>
    Private Const ALL_ALERT_TEMPLATES As Integer = -1
    Private Const ADDUPDATE_TEXT_ADD As String = "Add"
    Private Const ADDUPDATE_TEXT_UPDATE As String = "Update"

    Private _GroupID As Integer
    Public Property GroupID() As Integer
        Set(ByVal value As Integer)
            _GroupID = value
        End Set
        Get
            Return _GroupID
        End Get
    End Property

    Private _ParentGroupIDs As List(Of Integer)
    Public Property ParentGroupIDs() As List(Of Integer)
        Set(ByVal value As List(Of Integer))
            _ParentGroupIDs = value
        End Set
        Get
            Return _ParentGroupIDs
        End Get
    End Property

    Public ReadOnly Property Saved As Boolean
        Get
            ' True when no monitors are loaded yet, or when no loaded monitor has been marked
            ' unsaved by DataValue_Changed.
            Return _monitors Is Nothing OrElse _monitors.All(Function(m As GroupMonitor) m.Saved)
        End Get
    End Property

    Private _groupMonitorData As GroupMonitorData
    Public Property GroupMonitorData() As GroupMonitorData
        Get
            Return _groupMonitorData
        End Get
        Set(ByVal gmd As GroupMonitorData)
            _groupMonitorData = gmd
        End Set
    End Property


    Private Property _AvailableSearches As List(Of modUtil.SimpleDataHolder)
    Public Property AvailableSearches() As List(Of modUtil.SimpleDataHolder)
        Get
            Return _AvailableSearches
        End Get
        Set(ByVal v As List(Of modUtil.SimpleDataHolder))
            _AvailableSearches = v
            ' A Nothing list leaves the combo's current items in place; any other list replaces
            ' them, with an id-0 "All" entry first.
            If v IsNot Nothing Then
                SearchCombo.Items.Clear()
                SearchCombo.Items.Add(New modUtil.SimpleDataHolder(0, "All"))
                If _AvailableSearches IsNot Nothing Then
                    SearchCombo.Items.AddRange(_AvailableSearches.ToArray)
                End If
            End If
        End Set
    End Property

    Private _TicketCategories As List(Of modUtil.SimpleDataHolder)
    Public Property TicketCategories() As List(Of modUtil.SimpleDataHolder)
        Get
            Return _TicketCategories
        End Get
        Set(ByVal v As List(Of modUtil.SimpleDataHolder))
            _TicketCategories = v
            If v IsNot Nothing Then
                TicketCategoryCombo.Items.Clear()
                'you need 0 entry
                TicketCategoryCombo.Items.Add(New modUtil.SimpleDataHolder(0, "<Not Specified>"))
                If _TicketCategories IsNot Nothing Then
                    TicketCategoryCombo.Items.AddRange(_TicketCategories.ToArray())
                End If
            End If
        End Set
    End Property

    Private _ReportCategories As List(Of modUtil.SimpleDataHolder)
    Public Property ReportCategories() As List(Of modUtil.SimpleDataHolder)
        Get
            Return _ReportCategories
        End Get
        Set(ByVal v As List(Of modUtil.SimpleDataHolder))
            _ReportCategories = v
            If v IsNot Nothing Then
                ' Unlike the other lookup combos, no placeholder entry is added here, so the combo
                ' holds only the supplied report categories.
                ReportCategoryCombo.Items.Clear()
                If _ReportCategories IsNot Nothing Then
                    ReportCategoryCombo.Items.AddRange(_ReportCategories.ToArray)
                End If
            End If
        End Set
    End Property

    Private _Scripts As List(Of modUtil.SimpleDataHolder)
    Public Property Scripts() As List(Of modUtil.SimpleDataHolder)
        Get
            Return _Scripts
        End Get
        Set(ByVal v As List(Of modUtil.SimpleDataHolder))
            _Scripts = v
            If v IsNot Nothing Then
                AlertScriptCombo.Items.Clear()
                'You need 0-value-entry
                AlertScriptCombo.Items.Add(New modUtil.SimpleDataHolder(0, "None Selected"))
                If _Scripts IsNot Nothing Then
                    AlertScriptCombo.Items.AddRange(_Scripts.ToArray)
                End If
            End If
        End Set
    End Property

    Private _AlertTemplates As List(Of modUtil.SimpleDataHolder)
    Public Property AlertTemplates() As List(Of modUtil.SimpleDataHolder)
        Get
            Return _AlertTemplates
        End Get
        Set(ByVal v As List(Of modUtil.SimpleDataHolder))
            _AlertTemplates = v
            If v IsNot Nothing Then
                AlertTemplateCombo.Items.Clear()
                'you need -1 entry
                AlertTemplateCombo.Items.Add(New modUtil.SimpleDataHolder(-1, "All"))
                If _AlertTemplates IsNot Nothing Then
                    AlertTemplateCombo.Items.AddRange(_AlertTemplates.ToArray())
                End If
                'make all selected
                modUtil.SimpleComboBoxEnsureIdSelected(AlertTemplateCombo, ALL_ALERT_TEMPLATES)
            End If
        End Set
    End Property


    Private Enum ActionMode
        Add
        Update
    End Enum

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Maps each multi-edit check box to the editor it unlocks; EnableAll,
        ' Settings_CheckedChanged and ShowMonitorSettings all go through this map, so a new
        ' editable field needs an entry here and a handler in Settings_CheckedChanged.
        controlMap = New Dictionary(Of Control, Control) From {
            {AgentNameCheck, AgentNameTextBox},
            {SearchCheck, SearchCombo},
            {AlertStyleCheck, AlertStyleCombo},
            {TicketCategoryCheck, TicketCategoryCombo},
            {ReportCategoryCheck, ReportCategoryCombo},
            {AlertScriptCheck, AlertScriptCombo},
            {AlertValuesCheck, _dummyControl},
            {CheckActionCheck, CheckActionCombo},
            {WhatCheck, WhatTextBox},
            {DataOutCheck, DataOutTextBox},
            {ComparorCheck, ComparorCombo},
            {IntervalCheck, IntervalTextBox},
            {ComparorDataCheck, ComparerData},
            {DataCollectorCheck, DataCollectorGroupBox},
            {AlertTemplateCheck, AlertTemplateSelector}
        }

        ' AlertValuesCheck controls a whole panel rather than one control, so it is mapped to a
        ' hidden placeholder whose Enabled changes are copied onto every control in
        ' AlertValuesTableLayoutPanel.
        AddHandler _dummyControl.EnabledChanged, AddressOf dummyControl_EnabledChanged

        ComparerData.InitializeControl()
    End Sub

    ''' <summary>
    ''' Field initializers run before the constructor body, so this placeholder already exists when
    ''' controlMap is built above.
    ''' </summary>
    Private _dummyControl As New Control
    Private _monitors As List(Of GroupMonitor)
    Private _ActionMode As ActionMode = ActionMode.Add
    ''' <summary>
    ''' Setting the mode also relabels AddUpdateButton, which is how AddUpdateButton_Click later
    ''' decides between opening the wizard and saving edits.
    ''' </summary>
    Private Property AddUpdateMode As ActionMode
        Get
            Return _ActionMode
        End Get
        Set(ByVal value As ActionMode)
            _ActionMode = value
            If _ActionMode = ActionMode.Add Then
                AddUpdateButton.Text = ADDUPDATE_TEXT_ADD
            Else
                AddUpdateButton.Text = ADDUPDATE_TEXT_UPDATE
            End If
        End Set
    End Property

    Private controlMap As Dictionary(Of Control, Control)
    ''' <summary>
    ''' Starts True so that no list rebuild or change handler runs while Initialize fills the
    ''' combos; ShowMonitorSettings also raises it briefly during multi-selection loads.
    ''' </summary>
    Private _loading As Boolean = True
    Public Sub LoadData()
        If _groupMonitorData IsNot Nothing Then
            ' The lookup lists are assigned before the monitors because AddMonitorToList searches
            ' _TicketCategories and _ReportCategories for each row.
            AlertTemplates = _groupMonitorData.GetAlertsSDHList()
            Scripts = _groupMonitorData.GetScriptsSDHList()
            ReportCategories = _groupMonitorData.GetReportCategoriesSDHList()
            TicketCategories = _groupMonitorData.GetTicketCategoriesSDHList()
            AvailableSearches = _groupMonitorData.GetAvailableSearchesSDHList()
            ' Only monitors of the five network check types are requested, matching the actions
            ' Initialize offers in the check-type combos.
            _monitors = _groupMonitorData.GetMonitors(_GroupID, _ParentGroupIDs, New Actions() {Actions.NetworkPing, Actions.NetworkSnmp, Actions.NetworkTcp, Actions.NetworkUdp, Actions.NetworkWbem})
            UpdateListView()
        End If
    End Sub

    Public Sub Initialize()
        ' Each AlertStyles value becomes one combo entry whose id is the enum's integer value and
        ' whose text is its name.
        For Each alertStyle As AlertStyles In System.Enum.GetValues(GetType(AlertStyles))
            AlertStyleCombo.Items.Add(New modUtil.SimpleDataHolder(CInt(alertStyle), [Enum].GetName(GetType(AlertStyles), alertStyle)))
        Next

        ' The same five network actions used by LoadData; the filter combo gets an extra -1 "All"
        ' entry, while the editor combo does not.
        Dim supportedActions() As Actions = New Actions() {Actions.NetworkPing, Actions.NetworkSnmp, Actions.NetworkTcp, Actions.NetworkUdp, Actions.NetworkWbem}
        CheckActionFilterCombo.Items.Add(New modUtil.SimpleDataHolder(-1, "All"))
        For Each supportedAction As Actions In supportedActions
            CheckActionCombo.Items.Add(New modUtil.SimpleDataHolder(CInt(supportedAction), GetDescription(supportedAction)))
            CheckActionFilterCombo.Items.Add(New modUtil.SimpleDataHolder(CInt(supportedAction), GetDescription(supportedAction)))
        Next

        Dim comparorsDictionary = EvvaLinComparer.GetDictionaryOfOptions(Nothing)
        ' Text is looked up per value of EvvaLinComparer.Comparers; a value with no option (Invalid,
        ' "none chosen") is not offered.
        For Each comparor As Comparors In System.Enum.GetValues(GetType(EvvaLinComparer.Comparers))
            If Not comparorsDictionary.ContainsKey(CInt(comparor)) Then Continue For
            ComparorCombo.Items.Add(New modUtil.SimpleDataHolder(CInt(comparor), comparorsDictionary(CInt(comparor))))
        Next
        ' Equals is preselected so a comparer is always chosen before ComparerData is told which
        ' one to use.
        modUtil.SimpleComboBoxEnsureIdSelected(ComparorCombo, EvvaLinComparer.Comparers.Equals)

        ComparerData.SetComparor(modUtil.SimpleComboboxGetSelectedId(ComparorCombo))
        modUtil.SimpleComboBoxEnsureIdSelected(CheckActionCombo, ALL_CHECK_TYPES)
        modUtil.SimpleComboBoxEnsureIdSelected(CheckActionFilterCombo, ALL_CHECK_TYPES)
        ' Context menu setup is wrapped between PrepareListView and FinishListView on the list
        ' view state they share.
        Dim lvs As modListView.ListViewState = modListView.PrepareListView(MonitorsListView)
        MonitorsListView.ContextMenu = New ContextMenu
        MonitorsListView.ContextMenu.MenuItems.Add("Delete", AddressOf DeleteMonitorItem)
        MonitorsListView.ContextMenu.MenuItems.Add("Duplicate", AddressOf DuplicateMonitorItem)
        ' A menu item with the text "-" is shown as a separator by WinForms.
        MonitorsListView.ContextMenu.MenuItems.Add("-")
        modListView.FinishListView(lvs, True)
        ' _loading is cleared only after all combos are filled, and before LoadData, so the
        ' LoadData call below actually builds the list.
        _loading = False
        EnableAll(False, False)
        LoadData()
    End Sub

    Private Sub UpdateListView()
        ' Guards against rebuilding while Initialize is still filling controls, when the lookup
        ' lists that AddMonitorToList needs may still be unset.
        If _loading Then Return

        MonitorsListView.BeginUpdate()
        MonitorsListView.Items.Clear()
        For Each gm As GroupMonitor In GetFilteredMonitors()
            AddMonitorToList(gm)
        Next

        For Each col As ColumnHeader In MonitorsListView.Columns
            col.AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
        Next
        MonitorsListView.EndUpdate()
        ' Clearing the items also clears the selection, so the selection handler is run by hand to
        ' reset the editor and the enabled state of its controls to match an empty selection.
        MonitorsListView_SelectedIndexChanged(Nothing, Nothing)
        AddUpdateMode = ActionMode.Add
    End Sub
    ''' <summary>
    ''' Builds one list row for a monitor and keeps the monitor itself in Tag, which is how every
    ''' selection, edit, duplicate and delete handler finds the GroupMonitor behind a row.
    ''' </summary>
    Private Sub AddMonitorToList(gm As GroupMonitor)

        Dim li As New ListViewItem(gm.Name)
        li.Tag = gm
        li.SubItems.Add(modEnums.GetDescription(gm.CheckAction))
        li.SubItems.Add(GetGroupMonitorService(gm))

        Dim intervalText As String = "0"

        ' Known intervals in seconds get a friendly label, e.g. 3600 shows "Every Hour" and
        ' 2419200 (28 days) shows "Monthly"; any other value such as 90 shows "90 secs".
        Select Case gm.Interval
            Case 300
                intervalText = "Every 5 mins"
            Case 3600
                intervalText = "Every Hour"
            Case 43200
                intervalText = "Every 12 Hours"
            Case 86400
                intervalText = "Daily"
            Case 604800
                intervalText = "Weekly"
            Case 1209600
                intervalText = "Bi-Weekly"
            Case 2419200
                intervalText = "Monthly"
            Case Else
                intervalText = String.Concat(gm.Interval.ToString, " secs")
        End Select

        li.SubItems.Add(intervalText)
        li.SubItems.Add(gm.SearchName)
        li.SubItems.Add(gm.AlertTemplateName)
        li.SubItems.Add(gm.ScriptName)
        li.SubItems.Add(gm.TotalInstalled.ToString)
        ' Ids are looked up in the stored list, not in the combo, so the id-0 "<Not Specified>"
        ' entry is never found and such monitors show an empty cell.
        Dim found As modUtil.SimpleDataHolder = _TicketCategories.FirstOrDefault(Function(s) s.Id = gm.TicketCategory)
        Dim strTicketCategory As String
        If found IsNot Nothing Then
            strTicketCategory = found.Text
        Else
            strTicketCategory = ""
        End If
        li.SubItems.Add(strTicketCategory)

        found = _ReportCategories.FirstOrDefault(Function(s) s.Id = gm.ReportCategoryID)
        Dim strReportCategory As String
        If found IsNot Nothing Then
            strReportCategory = found.Text
        Else
            strReportCategory = ""
        End If
        li.SubItems.Add(strReportCategory)
        ' Monitors loaded for a parent group carry that group's id, so they are drawn in gray to
        ' set them apart from this group's own monitors.
        If gm.GroupID <> _GroupID Then li.BackColor = Color.Gray
        MonitorsListView.Items.Add(li)

    End Sub
    Private Sub DuplicateMonitorItem(sender As Object, e As EventArgs)
        If MonitorsListView.SelectedItems.Count > 0 Then
            ' The copies are collected before any are added to the list, so adding rows never
            ' changes the selection being looped over.
            Dim copied As New List(Of GroupMonitor)
            For Each lvi As ListViewItem In MonitorsListView.SelectedItems
                copied.Add(DirectCast(lvi.Tag, GroupMonitor).Copy)
            Next

            For Each copy As GroupMonitor In copied
                _monitors.Add(copy)
                AddMonitorToList(copy)
                ' Each copy is stored through GroupMonitorData right away, unlike edits, which
                ' wait for the Update button.
                Me.GroupMonitorData.CreateMonitor(copy)
            Next

        End If
    End Sub
    Private Sub DeleteMonitorItem(sender As Object, e As EventArgs)
        If MonitorsListView.SelectedItems.Count > 0 Then
            Dim toBeDeleted As New List(Of ListViewItem)
            For Each lvi As ListViewItem In MonitorsListView.SelectedItems
                Dim gm As GroupMonitor = DirectCast(lvi.Tag, GroupMonitor)
                ' Monitors still flagged IsNew are only dropped from the local list and the view;
                ' any other monitor is deleted through GroupMonitorData first.
                If Not gm.IsNew Then
                    Me.GroupMonitorData.DeleteMonitor(gm)
                End If
                _monitors.Remove(gm)
                MonitorsListView.Items.Remove(lvi)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Applies the two filter combos to _monitors; the -1 "All" sentinel in either combo drops that
    ''' condition, e.g. template 5 with check type "All" keeps only monitors whose AlertAction is 5.
    ''' </summary>
    Private Function GetFilteredMonitors() As IEnumerable(Of GroupMonitor)
        If _monitors Is Nothing Then
            ' Returns an empty list before LoadData has run, so UpdateListView can loop over the
            ' result unconditionally.
            Return New List(Of GroupMonitor)
        End If

        Dim selectedAlertTemplateID As Integer = modUtil.SimpleComboboxGetSelectedId(AlertTemplateCombo)
        Dim selectedCheckType As Integer = modUtil.SimpleComboboxGetSelectedId(CheckActionFilterCombo)
        If selectedCheckType = ALL_CHECK_TYPES AndAlso selectedAlertTemplateID = ALL_ALERT_TEMPLATES Then
            Return _monitors
        ElseIf selectedCheckType = ALL_CHECK_TYPES Then
            Return _monitors.Where(Function(m As GroupMonitor) m.AlertAction = selectedAlertTemplateID)
        ElseIf selectedAlertTemplateID = ALL_ALERT_TEMPLATES Then
            Return _monitors.Where(Function(m As GroupMonitor) CInt(m.CheckAction) = selectedCheckType)
        Else
            ' Both filters are set, so a monitor must match the alert template and the check type.
            Return _monitors.Where(Function(m As GroupMonitor)
                                       If m.AlertAction <> selectedAlertTemplateID Then Return False
                                       If CInt(m.CheckAction) <> selectedCheckType Then Return False
                                       Return True
                                   End Function)
        End If
    End Function
    ''' <summary>
    ''' Short protocol name for the list's service column; any action outside the five network ones
    ''' gives an empty string.
    ''' </summary>
    Private Function GetGroupMonitorService(m As GroupMonitor) As String
        Dim service As String
        Select Case m.CheckAction
            Case Actions.NetworkPing
                service = "PING"
            Case Actions.NetworkSnmp
                service = "SNMP"
            Case Actions.NetworkTcp
                service = "TCP"
            Case Actions.NetworkUdp
                service = "UDP"
            Case Actions.NetworkWbem
                service = "WBEM"
            Case Else
                service = ""
        End Select
        Return service
    End Function
    ''' <summary>
    ''' enableChecks shows the multi-edit check boxes and lets each one decide whether its linked
    ''' editor is enabled; otherwise the check boxes are hidden and every mapped editor takes
    ''' enableControls.
    ''' </summary>
    Private Sub EnableAll(enableControls As Boolean, enableChecks As Boolean)
        AlertTemplateCheck.Visible = enableChecks
        AlertValuesCheck.Visible = enableChecks
        AgentNameCheck.Visible = enableChecks
        SearchCheck.Visible = enableChecks
        AlertStyleCheck.Visible = enableChecks
        TicketCategoryCheck.Visible = enableChecks
        ReportCategoryCheck.Visible = enableChecks
        AlertScriptCheck.Visible = enableChecks
        DataCollectorCheck.Visible = enableChecks
        '
        AlertTemplateCheck.Visible = enableChecks
        CheckActionCheck.Visible = enableChecks
        WhatCheck.Visible = enableChecks
        DataOutCheck.Visible = enableChecks
        ComparorCheck.Visible = enableChecks
        IntervalCheck.Visible = enableChecks
        ComparorDataCheck.Visible = enableChecks
        DataCollectorCheck.Visible = enableChecks

        For Each c As Control In controlMap.Keys
            If enableChecks Then
                ' Every key in controlMap is a CheckBox, so this cast holds for each entry.
                controlMap(c).Enabled = CType(c, CheckBox).Checked
            Else
                controlMap(c).Enabled = enableControls
            End If
        Next
    End Sub

    Private Sub Settings_CheckedChanged(sender As Object, e As System.EventArgs) Handles _
            WhatCheck.CheckedChanged,
            SearchCheck.CheckedChanged,
            DataOutCheck.CheckedChanged,
            ComparorDataCheck.CheckedChanged,
            ComparorCheck.CheckedChanged,
            IntervalCheck.CheckedChanged,
            DataCollectorCheck.CheckedChanged,
            CheckActionCheck.CheckedChanged,
            AlertValuesCheck.CheckedChanged,
            AlertTemplateCheck.CheckedChanged,
            AlertStyleCheck.CheckedChanged,
            AgentNameCheck.CheckedChanged,
            TicketCategoryCheck.CheckedChanged,
            ReportCategoryCheck.CheckedChanged,
            AlertScriptCheck.CheckedChanged
        '
        'Find the correct relationship 
        '
        controlMap(CType(sender, Control)).Enabled = CType(sender, CheckBox).Checked
    End Sub

    Private Sub dummyControl_EnabledChanged(sender As Object, e As EventArgs)
        For Each c As Control In AlertValuesTableLayoutPanel.Controls
            ' Copies the placeholder's Enabled state onto each alert message control, letting the
            ' single AlertValuesCheck entry in controlMap govern the whole panel.
            c.Enabled = _dummyControl.Enabled
        Next
    End Sub
    Private Sub MonitorsListView_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MonitorsListView.SelectedIndexChanged
        If _loading Then Return

        ' Several rows allow editing only through the check boxes, one row enables every editor,
        ' and no selection locks the editors and returns the button to Add mode.
        If MonitorsListView.SelectedIndices.Count > 1 Then
            EnableAll(True, True)
            AddUpdateMode = ActionMode.Update
        ElseIf MonitorsListView.SelectedIndices.Count = 1 Then
            EnableAll(True, False)
            AddUpdateMode = ActionMode.Update
        Else
            EnableAll(False, False)
            AddUpdateMode = ActionMode.Add
        End If
        ShowMonitorSettings(From lvi As ListViewItem In MonitorsListView.SelectedItems Select DirectCast(lvi.Tag, GroupMonitor))
    End Sub
    ''' <summary>
    ''' Fills the editor from one monitor, from a merged monitor when several are selected, or from
    ''' a blank monitor when none is, then sets up the multi-edit check boxes.
    ''' </summary>
    Private Sub ShowMonitorSettings(monitors As IEnumerable(Of GroupMonitor))

        Dim commonMonitor As New GroupMonitor
        Dim agentNameSame, searchNameSame, alertStyleSame,
                ticketcategorySame, reportcategorySame, scriptnameSame,
                checkActionSame, whereSame, whatSame, dataOutSame,
                comparorSame, intervalSame, dataInSame, alertActionSame,
                alertMessagesSame As Boolean
        ' Each xxxSame flag ends True when the selected monitors differ in that setting; the
        ' merged monitor only receives settings they all share.
        If monitors.Count > 1 Then
            'Each setting is compared across all selected monitors; a setting shared by
            'all of them is copied to the common monitor, otherwise its flag is set to
            'mark the difference.
            '
            Dim current As GroupMonitor = monitors(0)
            If monitors.All(Function(t As GroupMonitor) t.Name = current.Name) Then
                commonMonitor.Name = current.Name
            Else
                agentNameSame = True
            End If
            '
            If monitors.All(Function(t As GroupMonitor) t.SearchID = current.SearchID) Then
                commonMonitor.SearchID = current.SearchID
            Else
                searchNameSame = True
            End If
            '
            If monitors.All(Function(t As GroupMonitor) t.AlertStyle = current.AlertStyle) Then
                commonMonitor.AlertStyle = current.AlertStyle
            Else
                alertStyleSame = True
            End If
            '
            If monitors.All(Function(t As GroupMonitor) t.TicketCategory = current.TicketCategory) Then
                commonMonitor.TicketCategory = current.TicketCategory
            Else
                ticketcategorySame = True
            End If
            '
            If monitors.All(Function(t As GroupMonitor) t.ReportCategoryID = current.ReportCategoryID) Then
                commonMonitor.ReportCategoryID = current.ReportCategoryID
            Else
                reportcategorySame = True
            End If
            '
            If monitors.All(Function(t As GroupMonitor) t.ScriptID = current.ScriptID) Then
                commonMonitor.ScriptID = current.ScriptID
            Else
                scriptnameSame = True
            End If
            '
            If monitors.All(Function(t As GroupMonitor) t.CheckAction = current.CheckAction) Then
                commonMonitor.CheckAction = current.CheckAction
            Else
                checkActionSame = True
            End If
            '
            If monitors.All(Function(t As GroupMonitor) t.Where = current.Where) Then
                commonMonitor.Where = current.Where
            Else
                whereSame = True
            End If
            '
            If monitors.All(Function(t As GroupMonitor) t.What = current.What) Then
                commonMonitor.What = current.What
            Else
                whatSame = True
            End If
            '
            If monitors.All(Function(t As GroupMonitor) t.DataOut = current.DataOut) Then
                commonMonitor.DataOut = current.DataOut
            Else
                dataOutSame = True
            End If
            '
            If monitors.All(Function(t As GroupMonitor) t.Comparor = current.Comparor) Then
                commonMonitor.Comparor = current.Comparor
            Else
                comparorSame = True
            End If
            '
            If monitors.All(Function(t As GroupMonitor) t.Interval = current.Interval) Then
                commonMonitor.Interval = current.Interval
            Else
                intervalSame = True
            End If
            '
            If monitors.All(Function(t As GroupMonitor) t.DataIn = current.DataIn) Then
                commonMonitor.DataIn = current.DataIn
            Else
                dataInSame = True
            End If
            '
            If monitors.All(Function(t As GroupMonitor) t.AlertAction = current.AlertAction) Then
                commonMonitor.AlertAction = current.AlertAction
            Else
                alertActionSame = True
            End If
            '
            'These are encoded and we only really want to see if all our text is the same
            '
            Dim stringCurrMessages As String = current.GetEncodedAlertMessage()
            ' The four subject and message texts are compared as one encoded string, so a
            ' difference in any of them leaves all four blank in the merged monitor.
            If monitors.All(Function(t As GroupMonitor) t.GetEncodedAlertMessage().Equals(stringCurrMessages)) Then
                commonMonitor.AlertSubjectSuccess = current.AlertSubjectSuccess
                commonMonitor.AlertSubjectFail = current.AlertSubjectFail
                commonMonitor.AlertMessageSuccess = current.AlertMessageSuccess
                commonMonitor.AlertMessageFail = current.AlertMessageFail
            Else
                alertMessagesSame = True
            End If
        End If

        Dim gm As New GroupMonitor
        ' With no selection gm stays a new, blank GroupMonitor, so the editor is cleared.
        If monitors.Count = 1 Then
            gm = monitors(0)
        ElseIf monitors.Count > 1 Then
            gm = commonMonitor
        End If


        Dim wasLoading As Boolean = _loading
        ' For multiple selections the change handlers are suppressed while the merged values are
        ' loaded, so they are not written into every selected monitor; with one selection the
        ' handlers do run against that monitor.
        If monitors.Count > 1 Then _loading = True
        AgentNameTextBox.Text = gm.Name
        modUtil.SimpleComboBoxEnsureIdSelected(SearchCombo, gm.SearchID)
        modUtil.SimpleComboBoxEnsureIdSelected(AlertStyleCombo, gm.AlertStyle)
        modUtil.SimpleComboBoxEnsureIdSelected(TicketCategoryCombo, gm.TicketCategory)
        modUtil.SimpleComboBoxEnsureIdSelected(ReportCategoryCombo, gm.ReportCategoryID)
        modUtil.SimpleComboBoxEnsureIdSelected(AlertScriptCombo, gm.ScriptID)
        modUtil.SimpleComboBoxEnsureIdSelected(CheckActionCombo, CInt(gm.CheckAction))
        WhatTextBox.Text = gm.What
        DataOutTextBox.Text = gm.DataOut
        modUtil.SimpleComboBoxEnsureIdSelected(ComparorCombo, gm.Comparor)
        IntervalTextBox.Text = gm.Interval.ToString
        ' ComparerData is told the comparer before receiving its text, the same order Initialize
        ' uses.
        ComparerData.SetComparor(gm.Comparor)
        ComparerData.Text = gm.DataIn
        ComparerData.SetCurrentStateAsOriginal()

        DataCollectorValueTextBox.Text = gm.DataCollectorValue
        DataCollectorUnitTextBox.Text = gm.DataCollectorUnit
        DataCollectorMaxValueTextBox.Text = gm.DataCollectorMaxValue

        AlertTemplateSelector.AlertTemplateID = gm.AlertAction
        AlertMessageSubjectSuccessTextBox.Text = gm.AlertSubjectSuccess
        AlertMessageSuccessTextBox.Text = gm.AlertMessageSuccess
        AlertMessageSubjectFailureTextBox.Text = gm.AlertSubjectFail
        AlertMessageFailureTextBox.Text = gm.AlertMessageFail
        _loading = wasLoading

        If monitors.Count > 1 Then
            'With more than one monitor selected the check boxes are reset;
            'each check box in controlMap enables its linked control when checked.
            For Each chk As CheckBox In controlMap.Keys
                chk.Enabled = True
                chk.Checked = False
            Next

            ' A shared setting leaves its box checked and its editor enabled; e.g. two monitors
            ' with different names give agentNameSame True, so AgentNameCheck stays unchecked and
            ' the name box stays locked.
            AgentNameCheck.Checked = Not agentNameSame
            SearchCheck.Checked = Not searchNameSame
            AlertStyleCheck.Checked = Not alertStyleSame
            TicketCategoryCheck.Checked = Not ticketcategorySame
            ReportCategoryCheck.Checked = Not reportcategorySame
            AlertScriptCheck.Checked = Not scriptnameSame
            '
            CheckActionCheck.Checked = Not checkActionSame
            WhatCheck.Checked = Not whatSame
            DataOutCheck.Checked = Not dataOutSame
            IntervalCheck.Checked = Not intervalSame
            ComparorDataCheck.Checked = Not dataInSame
            ComparorCheck.Checked = Not comparorSame
            AlertTemplateCheck.Checked = Not alertActionSame
            AlertValuesCheck.Checked = Not alertMessagesSame
        End If
        ' The data collector fields are locked after every selection, whatever the number of
        ' selected monitors.
        DataCollectorCheck.Checked = False
        DataCollectorCheck.Enabled = False
        DataCollectorGroupBox.Enabled = False
    End Sub

    Private Sub ClearButton_Click(sender As Object, e As EventArgs) Handles ClearButton.Click
        ' A one-element array holding a blank monitor makes ShowMonitorSettings load empty values
        ' through its single-monitor path.
        ShowMonitorSettings(New GroupMonitor() {New GroupMonitor()})
        EnableAll(False, False)
        MonitorsListView.SelectedItems.Clear()
        UpdateListView()
    End Sub
    Private Sub FilterCombos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles AlertTemplateCombo.SelectedIndexChanged, CheckActionFilterCombo.SelectedIndexChanged
        ' Filter combos change while their items are filled during setup, so those changes must
        ' not rebuild the list.
        If _loading Then Return
        UpdateListView()
    End Sub
    Private Sub RefreshButton_Click(sender As Object, e As EventArgs) Handles RefreshButton.Click
        'Reset the filter boxes:
        modUtil.SimpleComboBoxEnsureIdSelected(CheckActionFilterCombo, ALL_CHECK_TYPES)
        modUtil.SimpleComboBoxEnsureIdSelected(AlertTemplateCombo, ALL_ALERT_TEMPLATES)
        LoadData()
    End Sub
    ''' <summary>
    ''' Handles all editor change events: the sender decides which field is copied into each
    ''' selected monitor, and any copied field marks that monitor unsaved until SaveMonitors sends
    ''' it.
    ''' </summary>
    Private Sub DataValue_Changed(sender As Object, e As EventArgs) Handles WhatTextBox.TextChanged, DataOutTextBox.TextChanged, ComparorCombo.SelectedIndexChanged, CheckActionCombo.SelectedIndexChanged, IntervalTextBox.TextChanged, DataCollectorValueTextBox.TextChanged, DataCollectorUnitTextBox.TextChanged, DataCollectorMaxValueTextBox.TextChanged, ComparerData.ValueChanged, AlertTemplateSelector.AlertTemplateChanged, SearchCombo.SelectedIndexChanged, AlertStyleCombo.SelectedIndexChanged, TicketCategoryCombo.SelectedIndexChanged, ReportCategoryCombo.SelectedIndexChanged, AlertScriptCombo.SelectedIndexChanged, AlertMessageSubjectSuccessTextBox.TextChanged, AlertMessageSuccessTextBox.TextChanged, AlertMessageSubjectFailureTextBox.TextChanged, AlertMessageFailureTextBox.TextChanged, AgentNameTextBox.TextChanged
        ' Set while ShowMonitorSettings loads several monitors, so programmatic fills are not
        ' treated as edits.
        If _loading Then Return
        'Apply change to Selected items in UI:
        If MonitorsListView.SelectedItems.Count > 0 Then
            Dim multiple As Boolean = MonitorsListView.SelectedItems.Count > 1
            For Each lvi As ListViewItem In MonitorsListView.SelectedItems
                Dim noSave As Boolean = False, gm As GroupMonitor = CType(lvi.Tag, GroupMonitor)
                If sender Is SearchCombo Then
                    gm.SearchID = modUtil.SimpleComboboxGetSelectedId(SearchCombo)
                ElseIf sender Is AgentNameTextBox Then
                    gm.Name = AgentNameTextBox.Text
                ElseIf sender Is AlertStyleCombo Then
                    gm.AlertStyle = modUtil.SimpleComboboxGetSelectedId(AlertStyleCombo)
                ElseIf sender Is TicketCategoryCombo Then
                    gm.TicketCategory = modUtil.SimpleComboboxGetSelectedId(TicketCategoryCombo)
                ElseIf sender Is ReportCategoryCombo Then
                    gm.ReportCategoryID = modUtil.SimpleComboboxGetSelectedId(ReportCategoryCombo)
                ElseIf sender Is AlertScriptCombo Then
                    gm.ScriptID = modUtil.SimpleComboboxGetSelectedId(AlertScriptCombo)
                ElseIf sender Is AlertMessageSubjectSuccessTextBox Then
                    gm.AlertSubjectSuccess = AlertMessageSubjectSuccessTextBox.Text
                ElseIf sender Is AlertMessageSuccessTextBox Then
                    gm.AlertMessageSuccess = AlertMessageSuccessTextBox.Text
                ElseIf sender Is AlertMessageSubjectFailureTextBox Then
                    gm.AlertSubjectFail = AlertMessageSubjectFailureTextBox.Text
                ElseIf sender Is AlertMessageFailureTextBox Then
                    gm.AlertMessageFail = AlertMessageFailureTextBox.Text
                ElseIf sender Is CheckActionCombo Then
                    gm.CheckAction = CType(modUtil.SimpleComboboxGetSelectedId(CheckActionCombo), Actions)
                    ' Changing the check type in multi-edit forces What and DataOut on, because
                    ' the fields below are reset per check type and must be applied to every
                    ' selected monitor.
                    If multiple AndAlso CheckActionCheck.Checked Then
                        'lock in multi-edit, after select of CheckAction - even if previously enabled.
                        WhatCheck.Visible = True
                        WhatCheck.Checked = True
                        DataOutCheck.Visible = True
                        DataOutCheck.Checked = True
                    End If
                    ' Labels and visibility follow the check type; setting WhatTextBox or
                    ' DataOutTextBox text here raises this handler again, e.g. choosing SNMP
                    ' writes "0" into What on every selected monitor.
                    Select Case gm.CheckAction
                        Case Actions.NetworkPing
                            WhatLabel.Visible = False
                            WhatTextBox.Visible = False
                            WhatTextBox.Text = ""
                            DataOutLabel.Visible = False
                            DataOutTextBox.Visible = False
                            DataOutTextBox.Text = ""
                        Case Actions.NetworkSnmp
                            WhatLabel.Visible = False
                            WhatTextBox.Visible = False
                            WhatCheck.Visible = False
                            WhatTextBox.Text = "0"
                            DataOutLabel.Visible = True
                            DataOutLabel.Text = "OID"
                            DataOutTextBox.Visible = True
                        Case Actions.NetworkTcp, Actions.NetworkUdp
                            WhatLabel.Visible = True
                            WhatLabel.Text = "Port"
                            WhatTextBox.Visible = True
                            DataOutLabel.Visible = True
                            DataOutLabel.Text = "Data to Send"
                            DataOutTextBox.Visible = True
                        Case Actions.NetworkWbem
                            WhatLabel.Visible = True
                            WhatLabel.Text = "Namespace"
                            WhatTextBox.Visible = True
                            DataOutLabel.Visible = True
                            DataOutLabel.Text = "Query"
                            DataOutTextBox.Visible = True
                    End Select
                ElseIf sender Is WhatTextBox Then
                    gm.What = WhatTextBox.Text
                ElseIf sender Is DataOutTextBox Then
                    gm.DataOut = DataOutTextBox.Text
                ElseIf sender Is ComparorCombo Then
                    gm.Comparor = modUtil.SimpleComboboxGetSelectedId(ComparorCombo)
                    ComparerData.SetComparor(modUtil.SimpleComboboxGetSelectedId(ComparorCombo))
                ElseIf sender Is IntervalTextBox Then
                    Dim intInterval As Integer
                    ' A value that does not parse turns the box red and leaves the monitor's
                    ' previous interval in place, while the monitor is still marked unsaved.
                    If Integer.TryParse(IntervalTextBox.Text, intInterval) Then
                        gm.Interval = intInterval
                        IntervalTextBox.BackColor = System.Drawing.Color.White
                    Else
                        IntervalTextBox.BackColor = System.Drawing.Color.Red
                    End If
                ElseIf sender Is DataCollectorValueTextBox Then
                    gm.DataCollectorValue = DataCollectorValueTextBox.Text
                ElseIf sender Is DataCollectorUnitTextBox Then
                    gm.DataCollectorUnit = DataCollectorUnitTextBox.Text
                ElseIf sender Is DataCollectorMaxValueTextBox Then
                    gm.DataCollectorMaxValue = DataCollectorMaxValueTextBox.Text
                ElseIf sender Is ComparerData Then
                    gm.DataIn = ComparerData.GetControlData()
                ElseIf sender Is AlertTemplateSelector Then
                    ' The template id is read from the selector's own combo rather than from
                    ' AlertTemplateCombo, which only filters the list.
                    gm.AlertAction = modUtil.GetIDFromCombo(AlertTemplateSelector.cbxAlertTemplate)
                Else
                    'not a settable data point
                    noSave = True
                End If
                If Not noSave Then gm.Saved = False
            Next
        End If
    End Sub
    Private Sub AddUpdateButton_Click(sender As Object, e As EventArgs) Handles AddUpdateButton.Click
        ' When the configured HostedGroupLock value, "0" if unset, is greater than this group's
        ' id, editing is refused before either adding or saving.
        If CInt(objConfig.Prop("HostedGroupLock", "0")) > GroupID Then
            MessageBox.Show("This item is controlled by a Master system and cannot be changed here.", "Edit Access Denied", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        If AddUpdateMode = ActionMode.Add Then
            ' Add mode opens the wizard for this group, passing GetOidValue so the wizard can ask
            ' for an SNMP OID, and the same database used by GroupMonitorData.
            Dim newMonitorWizard As New NewDeviceMonitorWizard(GroupID, NewDeviceMonitorWizard.GroupModeType.Group, GroupID, AddressOf GetOidValue, _groupMonitorData.DB)
            newMonitorWizard.ReportCategories = ReportCategories
            newMonitorWizard.TicketCategories = TicketCategories
            ' The wizard reports back through WizardFinished, which stores the new monitor and
            ' adds it to the list.
            newMonitorWizard.Callback = AddressOf WizardFinished
            newMonitorWizard.Show()
        Else
            SaveMonitors()
        End If
    End Sub
    Private Sub SaveMonitors()
        '
        'Save the modifications to cached items
        '
        Me.GroupMonitorData.UpdateMonitors(From m As GroupMonitor In _monitors Where Not m.Saved)
    End Sub
    ''' <summary>
    ''' Called by the wizard; a Nothing monitor means nothing was created and nothing happens.
    ''' </summary>
    Private Sub WizardFinished(mon As GroupMonitor)
        If mon IsNot Nothing Then
            Me.GroupMonitorData.CreateMonitor(mon)
            For Each lvi As ListViewItem In MonitorsListView.Items
                ' The selection is cleared so the editor is not left pointing at rows chosen
                ' before the wizard opened.
                lvi.Selected = False
            Next
            _monitors.Add(mon)
            ' The row is appended directly, without passing through the current filters.
            AddMonitorToList(mon)
        End If
    End Sub
    ''' <summary>
    ''' Shows the OID picker modally and returns the chosen OID, or an empty string when the dialog
    ''' is not confirmed with OK.
    ''' </summary>
    Private Function GetOidValue() As String
        Using oidSelect As New frmOidSelector
            If oidSelect.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Return oidSelect.ReportingOid
            End If
        End Using
        Return ""
    End Function

    Private Sub AlertMessageSuccessTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles AlertMessageSuccessTextBox.KeyDown, AlertMessageSubjectSuccessTextBox.KeyDown, AlertMessageSubjectFailureTextBox.KeyDown, AlertMessageFailureTextBox.KeyDown
        ' F2 in any of the four alert message boxes opens the replacement picker for that box.
        If e.KeyCode = Keys.F2 Then
            modUtil.ShowReplacements(FindForm(), "", 0, -1, CType(sender, TextBox))
        End If
    End Sub
End Class
