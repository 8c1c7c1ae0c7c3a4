''' <summary>
''' Editor of one probe collection template of the probe control center: its name, the device
''' it collects from, whether it is a sub-procedure other templates call and whether collecting
''' stops at its device, its custom table, and its rules (frmProbeCollectionRule). templateList
''' holds every template of the cache frmProbeControlCenter.dsProbeData (tables
''' ProbeCollectionTemplates and ProbeCollectionRules) as collectionTemplate objects; a template
''' not saved yet has id 0. Saving writes probecollectiontemplates and probecollectionrules.
''' </summary>
Public Class ucProbeCollectionTemplate
    Inherits UserControl

    Public Event ChangesPending(ByVal enableListView As Boolean)
    Public Event ChangesFinished()

    ''' <summary>
    ''' Every collection template (those added and not saved yet too).
    ''' </summary>
    Public templateList As New List(Of collectionTemplate)
    ''' <summary>
    ''' The template shown (Nothing when none).
    ''' </summary>
    Public selectedTemplate As collectionTemplate
    Public pApplyCancelButtons As Panel

    Private ReadOnly txtTemplateName As New TextBox
    Private ReadOnly cbDevice As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly cbCustomTable As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly chkIsSub As New CheckBox With {.Text = "Sub-procedure (called by the rules of other templates)", .AutoSize = True}
    Private ReadOnly chkStopAtDevice As New CheckBox With {.Text = "Stop collecting at this device", .AutoSize = True}
    Private ReadOnly lvRules As New ListView With {.View = View.Details, .FullRowSelect = True, .HideSelection = False, .MultiSelect = False}
    Private ReadOnly btnRuleAdd As New Button With {.Text = "Add Rule"}
    Private ReadOnly btnRuleEdit As New Button With {.Text = "Edit Rule"}
    Private ReadOnly btnRuleRemove As New Button With {.Text = "Remove Rule"}
    Private ReadOnly btnApply As New Button With {.Text = "Apply"}
    Private ReadOnly btnCancel As New Button With {.Text = "Cancel"}
    Private m_Rules As List(Of collectionRule)
    Private m_EditedRule As collectionRule
    Private m_Changed As Boolean
    Private m_Loading As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        SuspendLayout()
        Dim fields As New TableLayoutPanel With {.Dock = DockStyle.Top, .ColumnCount = 2, .Height = 140, .Padding = New Padding(4)}
        fields.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 110))
        fields.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        For Each pair As Tuple(Of String, Control) In {Tuple.Create("Template Name", CType(txtTemplateName, Control)), Tuple.Create("Device", CType(cbDevice, Control)),
                                                      Tuple.Create("Custom Table", CType(cbCustomTable, Control)), Tuple.Create("", CType(chkIsSub, Control)),
                                                      Tuple.Create("", CType(chkStopAtDevice, Control))}
            fields.Controls.Add(New Label With {.Text = pair.Item1, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft})
            pair.Item2.Dock = DockStyle.Fill
            fields.Controls.Add(pair.Item2)
        Next
        lvRules.Dock = DockStyle.Fill
        lvRules.Columns.Add("Rule", 150)
        lvRules.Columns.Add("Type", 110)
        lvRules.Columns.Add("Argument", 150)
        lvRules.Columns.Add("Collect (s)", 70)
        Dim ruleButtons As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 32}
        ruleButtons.Controls.AddRange(New Control() {btnRuleAdd, btnRuleEdit, btnRuleRemove})
        pApplyCancelButtons = New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft, .Enabled = False}
        pApplyCancelButtons.Controls.AddRange(New Control() {btnCancel, btnApply})
        Controls.Add(lvRules)
        Controls.Add(ruleButtons)
        Controls.Add(fields)
        Controls.Add(pApplyCancelButtons)
        Size = New Size(487, 481)
        AddHandler txtTemplateName.TextChanged, AddressOf Field_Changed
        AddHandler cbDevice.SelectedIndexChanged, AddressOf Field_Changed
        AddHandler cbCustomTable.SelectedIndexChanged, AddressOf Field_Changed
        AddHandler chkIsSub.CheckedChanged, AddressOf Field_Changed
        AddHandler chkStopAtDevice.CheckedChanged, AddressOf Field_Changed
        AddHandler btnRuleAdd.Click, AddressOf btnRuleAdd_Click
        AddHandler btnRuleEdit.Click, AddressOf btnRuleEdit_Click
        AddHandler lvRules.DoubleClick, AddressOf btnRuleEdit_Click
        AddHandler btnRuleRemove.Click, AddressOf btnRuleRemove_Click
        AddHandler btnApply.Click, AddressOf btnApply_Click
        AddHandler btnCancel.Click, AddressOf btnCancel_Click
        ResumeLayout(False)
        ClearCollectionTemplate()
    End Sub

    Public ReadOnly Property HasDataChanged As Boolean
        Get
            Return m_Changed
        End Get
    End Property

    Private Shared Function Table(ByVal name As String) As DataTable
        If frmProbeControlCenter.dsProbeData Is Nothing OrElse Not frmProbeControlCenter.dsProbeData.Tables.Contains(name) Then Return Nothing
        Return frmProbeControlCenter.dsProbeData.Tables(name)
    End Function

    Private Shared Function ColumnText(ByVal row As DataRow, ByVal column As String) As String
        If Not row.Table.Columns.Contains(column) OrElse IsDBNull(row(column)) Then Return ""
        Return row(column).ToString()
    End Function

    Private Shared Function ColumnInt(ByVal row As DataRow, ByVal column As String, ByVal defaultValue As Integer) As Integer
        Dim text As String = ColumnText(row, column)
        If Not IsNumeric(text) Then Return defaultValue
        Return CInt(text)
    End Function

    ''' <summary>
    ''' Rebuilds templateList from the cache and refills the device and custom table lists.
    ''' </summary>
    Public Sub RefreshAllControls()
        m_Loading = True
        templateList.Clear()
        Dim templates As DataTable = Table("ProbeCollectionTemplates")
        Dim rules As DataTable = Table("ProbeCollectionRules")
        If templates IsNot Nothing Then
            For Each row As DataRow In templates.Rows
                Dim template As New collectionTemplate With {.id = ColumnInt(row, "Id", 0), .name = ColumnText(row, "TemplateName"),
                    .isSub = ColumnInt(row, "IsSubLevel", 0) <> 0, .stopAtDevice = ColumnInt(row, "LevelStop", 0) <> 0}
                If rules IsNot Nothing Then
                    For Each ruleRow As DataRow In rules.Rows
                        If ColumnInt(ruleRow, "TemplateId", -1) = template.id Then template.collectionRules.Add(RuleFromRow(ruleRow))
                    Next
                End If
                templateList.Add(template)
            Next
        End If
        cbDevice.Items.Clear()
        cbDevice.Items.Add(New frmProbeCollectionRule.comboboxObject("<None>", ""))
        Dim devices As DataTable = Table("DeviceLibrary")
        If devices IsNot Nothing Then
            For Each device As DataRow In devices.Rows
                cbDevice.Items.Add(New frmProbeCollectionRule.comboboxObject(device("DeviceName").ToString(), device("GUID").ToString()))
            Next
        End If
        cbCustomTable.Items.Clear()
        cbCustomTable.Items.Add(New frmProbeCollectionRule.comboboxObject("<None>", ""))
        Dim customTables As DataTable = Table("CustomProbeTables")
        If customTables IsNot Nothing Then
            For Each customTable As DataRow In customTables.Rows
                If Not IsDBNull(customTable(0)) AndAlso customTable(0).ToString() <> "" Then cbCustomTable.Items.Add(New frmProbeCollectionRule.comboboxObject(customTable(0).ToString(), customTable(0).ToString()))
            Next
        End If
        m_Loading = False
    End Sub

    Private Shared Function RuleFromRow(ByVal row As DataRow) As collectionRule
        Dim rule As New collectionRule
        rule.templateId = ColumnInt(row, "TemplateId", 0)
        rule.ruleNumber = ColumnInt(row, "RuleNumber", 0)
        rule.Name = ColumnText(row, "GetName")
        rule.isActive = ColumnInt(row, "IsActive", 1) <> 0
        rule.SNMPversion = ColumnInt(row, "SNMPVersion", 0)
        rule.collectionType = CType(ColumnInt(row, "CollectionType", 0), qCollections)
        rule.MonitorInterval = ColumnInt(row, "MonitorInterval", -1)
        rule.CollectionInterval = ColumnInt(row, "CollectionInterval", -1)
        rule.HistoricalInterval = ColumnInt(row, "HistoricalInterval", -1)
        rule.comparisonOperator = CType(ColumnInt(row, "ComparisonOperator", 0), EvvaLinComparer.Comparers)
        rule.comparisonValue = ColumnText(row, "ComparisonValue")
        rule.useExpression = CType(ColumnInt(row, "UseExpression", 0), CheckState)
        rule.alert.ID = ColumnInt(row, "AlertTemplateId", 0)
        rule.alert.styleID = ColumnInt(row, "AlertStyleId", 0)
        rule.alert.reportCategoryID = ColumnInt(row, "ReportCategoryId", 0)
        rule.alert.ticketCategoryID = ColumnInt(row, "TicketCategoryId", 0)
        rule.alert.scriptID = ColumnInt(row, "ScriptId", 0)
        rule.arg1 = ColumnText(row, "Arg1")
        rule.arg2 = ColumnText(row, "Arg2")
        rule.arg3 = ColumnText(row, "Arg3")
        rule.ParseAs = CType(ColumnInt(row, "ParseAs", CInt(dataTypes.type_integer)), dataTypes)
        rule.ParseSupport = ColumnText(row, "ParseSupport")
        Return rule
    End Function

    Public Sub ClearCollectionTemplate()
        m_Loading = True
        selectedTemplate = Nothing
        txtTemplateName.Text = ""
        cbDevice.SelectedIndex = -1
        cbCustomTable.SelectedIndex = -1
        chkIsSub.Checked = False
        chkStopAtDevice.Checked = False
        lvRules.Items.Clear()
        m_Rules = Nothing
        m_Changed = False
        pApplyCancelButtons.Enabled = False
        Enabled = False
        m_Loading = False
    End Sub

    ''' <summary>
    ''' Shows the template of that id (as text) from templateList.
    ''' </summary>
    Public Sub SetCollectionTemplate(ByVal templateId As String)
        If templateList.Count = 0 OrElse cbDevice.Items.Count = 0 Then
            Dim pending As List(Of collectionTemplate) = templateList.Where(Function(t) t.id = 0).ToList()
            RefreshAllControls()
            templateList.AddRange(pending)
        End If
        Dim template As collectionTemplate = templateList.LastOrDefault(Function(t) t.id.ToString() = templateId)
        If template Is Nothing Then
            ClearCollectionTemplate()
            Exit Sub
        End If
        m_Loading = True
        selectedTemplate = template
        txtTemplateName.Text = template.name
        chkIsSub.Checked = template.isSub
        chkStopAtDevice.Checked = template.stopAtDevice
        Dim row As DataRow = TemplateRow(template.id)
        frmProbeCollectionRule.setComboBox(cbDevice, If(row Is Nothing, "", ColumnText(row, "DeviceGuid")))
        frmProbeCollectionRule.setComboBox(cbCustomTable, If(row Is Nothing, "", ColumnText(row, "CustomTable")))
        m_Rules = New List(Of collectionRule)(template.collectionRules)
        FillRules()
        m_Changed = False
        pApplyCancelButtons.Enabled = False
        Enabled = True
        m_Loading = False
    End Sub

    Private Shared Function TemplateRow(ByVal templateId As Integer) As DataRow
        Dim templates As DataTable = Table("ProbeCollectionTemplates")
        If templates Is Nothing OrElse templateId <= 0 Then Return Nothing
        For Each row As DataRow In templates.Rows
            If ColumnInt(row, "Id", 0) = templateId Then Return row
        Next
        Return Nothing
    End Function

    Private Sub FillRules()
        lvRules.Items.Clear()
        If m_Rules Is Nothing Then Exit Sub
        For Each rule As collectionRule In m_Rules
            Dim item As ListViewItem = lvRules.Items.Add(rule.Name)
            item.SubItems.Add(rule.collectionType.ToString().Replace("_", " "))
            item.SubItems.Add(rule.arg1)
            item.SubItems.Add(If(rule.CollectionInterval > 0, rule.CollectionInterval.ToString(), ""))
            item.Tag = rule
        Next
    End Sub

    Private Sub MarkChanged()
        If m_Loading OrElse selectedTemplate Is Nothing Then Exit Sub
        If Not m_Changed Then RaiseEvent ChangesPending(False)
        m_Changed = True
        pApplyCancelButtons.Enabled = True
    End Sub

    Private Sub Field_Changed(ByVal sender As Object, ByVal e As EventArgs)
        MarkChanged()
    End Sub

    Private Sub btnRuleAdd_Click(ByVal sender As Object, ByVal e As EventArgs)
        If selectedTemplate Is Nothing Then Exit Sub
        m_EditedRule = Nothing
        EditRule(Nothing)
    End Sub

    Private Sub btnRuleEdit_Click(ByVal sender As Object, ByVal e As EventArgs)
        If lvRules.SelectedItems.Count = 0 Then Exit Sub
        m_EditedRule = DirectCast(lvRules.SelectedItems(0).Tag, collectionRule)
        EditRule(m_EditedRule)
    End Sub

    Private Sub EditRule(ByVal rule As collectionRule)
        Dim form As Form = FindForm()
        Dim customTable As String = frmProbeCollectionRule.getStringValue(cbCustomTable)
        ' A sub-procedure's rules cannot call sub-procedures themselves.
        Using dialog As New frmProbeCollectionRule(chkIsSub.Checked, If(form Is Nothing, Screen.PrimaryScreen.WorkingArea, form.Bounds), If(customTable = "-1", "", customTable), rule)
            AddHandler dialog.CollectionRuleClosed, AddressOf Rule_Closed
            dialog.ShowDialog(form)
            RemoveHandler dialog.CollectionRuleClosed, AddressOf Rule_Closed
        End Using
    End Sub

    ''' <summary>
    ''' The rule dialog closed: an OK replaces the edited rule, or adds the new one.
    ''' </summary>
    Private Sub Rule_Closed(ByVal dResult As DialogResult, ByRef ruleValues As collectionRule)
        If dResult <> DialogResult.OK OrElse ruleValues Is Nothing OrElse m_Rules Is Nothing Then Exit Sub
        If m_EditedRule IsNot Nothing AndAlso m_Rules.Contains(m_EditedRule) Then
            m_Rules(m_Rules.IndexOf(m_EditedRule)) = ruleValues
        Else
            m_Rules.Add(ruleValues)
        End If
        m_EditedRule = Nothing
        FillRules()
        MarkChanged()
    End Sub

    Private Sub btnRuleRemove_Click(ByVal sender As Object, ByVal e As EventArgs)
        If lvRules.SelectedItems.Count = 0 OrElse m_Rules Is Nothing Then Exit Sub
        m_Rules.Remove(DirectCast(lvRules.SelectedItems(0).Tag, collectionRule))
        FillRules()
        MarkChanged()
    End Sub

    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As EventArgs)
        SaveTemplateChanges()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim template As collectionTemplate = selectedTemplate
        m_Changed = False
        If template IsNot Nothing AndAlso template.id = 0 Then
            ' A template never saved is dropped.
            templateList.Remove(template)
            ClearCollectionTemplate()
        ElseIf template IsNot Nothing Then
            SetCollectionTemplate(template.id.ToString())
        End If
        RaiseEvent ChangesPending(True)
        RaiseEvent ChangesFinished()
    End Sub

    ''' <summary>
    ''' Stores the shown template and its rules; False (with a message) when it is not complete or
    ''' the database refused it.
    ''' </summary>
    Public Function SaveTemplateChanges() As Boolean
        Dim template As collectionTemplate = selectedTemplate
        If template Is Nothing Then Return True
        If txtTemplateName.Text.Trim() = "" Then
            MessageBox.Show("Please enter a name for this template.", "Template Name Not Entered", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Try
            Dim db As db = frmProbeControlCenter.currentDBObject
            Dim device As String = frmProbeCollectionRule.getStringValue(cbDevice)
            Dim customTable As String = frmProbeCollectionRule.getStringValue(cbCustomTable)
            If device = "-1" Then device = ""
            If customTable = "-1" Then customTable = ""
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery
            If template.id <= 0 Then
                query.Query = "INSERT INTO probecollectiontemplates (TemplateName, DeviceGuid, GUID, IsSubLevel, LevelStop, CustomTable) VALUES (@name, @device, UUID(), @sub, @stop, @custom); SELECT LAST_INSERT_ID();"
            Else
                query.Query = "UPDATE probecollectiontemplates SET TemplateName=@name, DeviceGuid=@device, IsSubLevel=@sub, LevelStop=@stop, CustomTable=@custom WHERE Id=@id; SELECT @id;"
                query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", template.id.ToString()))
            End If
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@name", txtTemplateName.Text.Trim()))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@device", device))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@sub", If(chkIsSub.Checked, "1", "0")))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@stop", If(chkStopAtDevice.Checked, "1", "0")))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@custom", customTable))
            Dim savedId As Integer = CInt(Val(db.ParameterizedScalar(query, "0")))
            If savedId <= 0 Then
                MessageBox.Show("The collection template could not be saved.", "Save Template", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            Dim remove As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "DELETE FROM probecollectionrules WHERE TemplateId = @template"}
            remove.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@template", savedId.ToString()))
            db.ParameterizedNonQuery(remove)
            Dim number As Integer = 0
            For Each rule As collectionRule In m_Rules
                number += 1
                rule.templateId = savedId
                rule.ruleNumber = number
                db.ParameterizedNonQuery(RuleInsert(rule))
            Next

            template.id = savedId
            template.name = txtTemplateName.Text.Trim()
            template.isSub = chkIsSub.Checked
            template.stopAtDevice = chkStopAtDevice.Checked
            template.collectionRules = New List(Of collectionRule)(m_Rules)
            UpdateCache(template, device, customTable)
            m_Changed = False
            pApplyCancelButtons.Enabled = False
            RaiseEvent ChangesPending(True)
            RaiseEvent ChangesFinished()
            Return True
        Catch ex As Exception
            LogEvent("Error saving probe collection template: " & ex.Message)
            MessageBox.Show("The collection template could not be saved: " & ex.Message, "Save Template", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function

    Private Shared ReadOnly RuleColumns As String() = {"TemplateId", "RuleNumber", "GetName", "IsActive", "SNMPVersion", "CollectionType", "MonitorInterval", "CollectionInterval",
        "HistoricalInterval", "ComparisonOperator", "ComparisonValue", "UseExpression", "AlertTemplateId", "AlertStyleId", "ReportCategoryId", "TicketCategoryId", "ScriptId",
        "Arg1", "Arg2", "Arg3", "ParseAs", "ParseSupport"}

    Private Shared Function RuleValues(ByVal rule As collectionRule) As String()
        Return {rule.templateId.ToString(), rule.ruleNumber.ToString(), rule.Name, If(rule.isActive, "1", "0"), rule.SNMPversion.ToString(), CInt(rule.collectionType).ToString(),
            rule.MonitorInterval.ToString(), rule.CollectionInterval.ToString(), rule.HistoricalInterval.ToString(), CInt(rule.comparisonOperator).ToString(), rule.comparisonValue,
            CInt(rule.useExpression).ToString(), rule.alert.ID.ToString(), rule.alert.styleID.ToString(), rule.alert.reportCategoryID.ToString(), rule.alert.ticketCategoryID.ToString(),
            rule.alert.scriptID.ToString(), rule.arg1, rule.arg2, rule.arg3, CInt(rule.ParseAs).ToString(), rule.ParseSupport}
    End Function

    Private Shared Function RuleInsert(ByVal rule As collectionRule) As EvvaLin.Interfaces.ParameterizedQuery
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {
            .Query = "INSERT INTO probecollectionrules (" & String.Join(", ", RuleColumns) & ") VALUES (@" & String.Join(", @", RuleColumns) & ")"}
        Dim values As String() = RuleValues(rule)
        For i As Integer = 0 To RuleColumns.Length - 1
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@" & RuleColumns(i), If(values(i), "")))
        Next
        Return query
    End Function

    ''' <summary>
    ''' The cache follows what was stored.
    ''' </summary>
    Private Shared Sub UpdateCache(ByVal template As collectionTemplate, ByVal device As String, ByVal customTable As String)
        Dim templates As DataTable = Table("ProbeCollectionTemplates")
        If templates Is Nothing Then Exit Sub
        For Each column As String In {"TemplateName", "DeviceGuid", "IsSubLevel", "LevelStop", "CustomTable"}
            If Not templates.Columns.Contains(column) Then templates.Columns.Add(column, GetType(String))
        Next
        Dim row As DataRow = TemplateRow(template.id)
        If row Is Nothing Then
            row = templates.NewRow()
            row("Id") = template.id
            templates.Rows.Add(row)
        End If
        row("TemplateName") = template.name
        row("DeviceGuid") = device
        row("IsSubLevel") = If(template.isSub, 1, 0)
        row("LevelStop") = If(template.stopAtDevice, 1, 0)
        row("CustomTable") = customTable
        Dim rules As DataTable = Table("ProbeCollectionRules")
        If rules Is Nothing Then Exit Sub
        For Each column As String In RuleColumns
            If Not rules.Columns.Contains(column) Then rules.Columns.Add(column, GetType(String))
        Next
        For i As Integer = rules.Rows.Count - 1 To 0 Step -1
            If ColumnInt(rules.Rows(i), "TemplateId", -1) = template.id Then rules.Rows.RemoveAt(i)
        Next
        For Each rule As collectionRule In template.collectionRules
            Dim cached As DataRow = rules.NewRow()
            Dim values As String() = RuleValues(rule)
            For i As Integer = 0 To RuleColumns.Length - 1
                cached(RuleColumns(i)) = values(i)
            Next
            rules.Rows.Add(cached)
        Next
    End Sub

End Class
