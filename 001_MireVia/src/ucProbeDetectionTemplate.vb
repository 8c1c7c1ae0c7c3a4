''' <summary>
''' Editor of one probe detection template of the probe control center: its name, the device it
''' applies to (the parent) and the device a match results in, the protocol of its rules, and the
''' rules (frmProbeDetectionRule). It works on the shared cache frmProbeControlCenter.dsProbeData
''' (tables ProbeDetectionTemplates, ProbeDetectionRules, DeviceLibrary) and saves to
''' probedetectiontemplates and probedetectionrules (whose Id is the template's id). A template
''' added and not saved yet has a negative Id.
''' </summary>
Public Class ucProbeDetectionTemplate
    Inherits UserControl

    ''' <summary>
    ''' Raised when an edit starts (enableListView False: the template lists should wait) or is
    ''' dropped.
    ''' </summary>
    Public Event ChangesPending(ByVal enableListView As Boolean)
    ''' <summary>
    ''' Raised after the template was saved or its changes were dropped.
    ''' </summary>
    Public Event ChangesFinished()

    ''' <summary>
    ''' The template row shown (Nothing when none).
    ''' </summary>
    Public drCurrentDetectionTemplate As DataRow
    ''' <summary>
    ''' The Apply and Cancel buttons, enabled while there are changes.
    ''' </summary>
    Public pApplyCancelButtons As Panel

    Private ReadOnly txtTemplateName As New TextBox
    Private ReadOnly cbAppliesTo As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly cbResultsIn As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly cbProtocol As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly lvRules As New ListView With {.View = View.Details, .FullRowSelect = True, .HideSelection = False, .MultiSelect = False}
    Private ReadOnly btnRuleAdd As New Button With {.Text = "Add Rule"}
    Private ReadOnly btnRuleEdit As New Button With {.Text = "Edit Rule"}
    Private ReadOnly btnRuleRemove As New Button With {.Text = "Remove Rule"}
    Private ReadOnly btnApply As New Button With {.Text = "Apply"}
    Private ReadOnly btnCancel As New Button With {.Text = "Cancel"}
    Private m_Rules As DataTable
    Private m_Changed As Boolean
    Private m_Loading As Boolean
    Private m_EditedRule As ListViewItem

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        SuspendLayout()
        Dim fields As New TableLayoutPanel With {.Dock = DockStyle.Top, .ColumnCount = 2, .Height = 116, .Padding = New Padding(4)}
        fields.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 110))
        fields.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        For Each pair As Tuple(Of String, Control) In {Tuple.Create("Template Name", CType(txtTemplateName, Control)), Tuple.Create("Applies To", CType(cbAppliesTo, Control)),
                                                      Tuple.Create("Results In", CType(cbResultsIn, Control)), Tuple.Create("Protocol", CType(cbProtocol, Control))}
            fields.Controls.Add(New Label With {.Text = pair.Item1, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft})
            pair.Item2.Dock = DockStyle.Fill
            fields.Controls.Add(pair.Item2)
        Next
        cbProtocol.Items.AddRange(New Object() {"SNMP", "SSDP"})
        lvRules.Dock = DockStyle.Fill
        lvRules.Columns.Add("Rule", 160)
        lvRules.Columns.Add("Type", 80)
        lvRules.Columns.Add("Argument 1", 120)
        lvRules.Columns.Add("Argument 2", 120)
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
        AddHandler cbAppliesTo.SelectedIndexChanged, AddressOf Field_Changed
        AddHandler cbResultsIn.SelectedIndexChanged, AddressOf Field_Changed
        AddHandler cbProtocol.SelectedIndexChanged, AddressOf Field_Changed
        AddHandler btnRuleAdd.Click, AddressOf btnRuleAdd_Click
        AddHandler btnRuleEdit.Click, AddressOf btnRuleEdit_Click
        AddHandler lvRules.DoubleClick, AddressOf btnRuleEdit_Click
        AddHandler btnRuleRemove.Click, AddressOf btnRuleRemove_Click
        AddHandler btnApply.Click, AddressOf btnApply_Click
        AddHandler btnCancel.Click, AddressOf btnCancel_Click
        ResumeLayout(False)
        ClearDetectionTemplate()
    End Sub

    ''' <summary>
    ''' True while the shown template has changes not saved.
    ''' </summary>
    Public ReadOnly Property HasDataChanged As Boolean
        Get
            Return m_Changed
        End Get
    End Property

    Private Shared Function Table(ByVal name As String) As DataTable
        If frmProbeControlCenter.dsProbeData Is Nothing OrElse Not frmProbeControlCenter.dsProbeData.Tables.Contains(name) Then Return Nothing
        Return frmProbeControlCenter.dsProbeData.Tables(name)
    End Function

    ''' <summary>
    ''' Refills the device lists from the device library.
    ''' </summary>
    Public Sub RefreshAllControls()
        m_Loading = True
        For Each cb As ComboBox In {cbAppliesTo, cbResultsIn}
            cb.Items.Clear()
            cb.Items.Add(New frmProbeCollectionRule.comboboxObject("<None>", ""))
            Dim devices As DataTable = Table("DeviceLibrary")
            If devices IsNot Nothing Then
                For Each device As DataRow In devices.Rows
                    cb.Items.Add(New frmProbeCollectionRule.comboboxObject(device("DeviceName").ToString(), device("GUID").ToString()))
                Next
            End If
        Next
        m_Loading = False
        If drCurrentDetectionTemplate IsNot Nothing AndAlso Not m_Changed Then ShowTemplate(drCurrentDetectionTemplate)
    End Sub

    ''' <summary>
    ''' Empties the editor; nothing is shown and no change is pending.
    ''' </summary>
    Public Sub ClearDetectionTemplate()
        m_Loading = True
        drCurrentDetectionTemplate = Nothing
        txtTemplateName.Text = ""
        cbAppliesTo.SelectedIndex = -1
        cbResultsIn.SelectedIndex = -1
        cbProtocol.SelectedIndex = -1
        lvRules.Items.Clear()
        m_Rules = Nothing
        m_Changed = False
        pApplyCancelButtons.Enabled = False
        Enabled = False
        m_Loading = False
    End Sub

    ''' <summary>
    ''' Shows the template of that Id (as text).
    ''' </summary>
    Public Sub SetDetectionTemplate(ByVal templateId As String)
        Dim templates As DataTable = Table("ProbeDetectionTemplates")
        If templates Is Nothing Then Exit Sub
        For Each row As DataRow In templates.Rows
            If row.RowState <> DataRowState.Deleted AndAlso row("Id").ToString() = templateId Then
                ShowTemplate(row)
                Exit Sub
            End If
        Next
        ClearDetectionTemplate()
    End Sub

    Private Sub ShowTemplate(ByVal row As DataRow)
        If cbAppliesTo.Items.Count = 0 Then RefreshAllControls()
        m_Loading = True
        drCurrentDetectionTemplate = row
        txtTemplateName.Text = row("TemplateName").ToString()
        frmProbeCollectionRule.setComboBox(cbAppliesTo, ColumnText(row, "AppliesToGuid"))
        frmProbeCollectionRule.setComboBox(cbResultsIn, ColumnText(row, "ResultsInGuid"))
        cbProtocol.SelectedIndex = If(ColumnText(row, "ProtocolType") = "2", 1, 0)
        ' The rules are edited in a copy, which Apply writes back.
        Dim rules As DataTable = Table("ProbeDetectionRules")
        m_Rules = New DataTable("Rules")
        For Each column As String In {"RuleName", "RuleCode", "Arg1", "Arg2"}
            m_Rules.Columns.Add(column, GetType(String))
        Next
        If rules IsNot Nothing Then
            For Each rule As DataRow In rules.Rows
                If rule.RowState <> DataRowState.Deleted AndAlso rule("Id").ToString() = row("Id").ToString() Then
                    m_Rules.Rows.Add(ColumnText(rule, "RuleName"), ColumnText(rule, "RuleCode"), ColumnText(rule, "Arg1"), ColumnText(rule, "Arg2"))
                End If
            Next
        End If
        FillRules()
        m_Changed = False
        pApplyCancelButtons.Enabled = False
        Enabled = True
        m_Loading = False
    End Sub

    Private Shared Function ColumnText(ByVal row As DataRow, ByVal column As String) As String
        If Not row.Table.Columns.Contains(column) OrElse IsDBNull(row(column)) Then Return ""
        Return row(column).ToString()
    End Function

    Private Sub FillRules()
        lvRules.Items.Clear()
        If m_Rules Is Nothing Then Exit Sub
        For Each rule As DataRow In m_Rules.Rows
            Dim item As ListViewItem = lvRules.Items.Add(rule("RuleName").ToString())
            item.SubItems.Add(RuleTypeName(rule("RuleCode").ToString()))
            item.SubItems.Add(rule("Arg1").ToString())
            item.SubItems.Add(rule("Arg2").ToString())
            item.Tag = rule
        Next
    End Sub

    Private Shared Function RuleTypeName(ByVal code As String) As String
        Select Case code
            Case "1" : Return "Internal Test"
            Case "2" : Return "OID Exists"
            Case "3" : Return "OID RegEx"
            Case "4" : Return "OID Missing"
            Case "5" : Return "SSDP RegEx"
        End Select
        Return code
    End Function

    ''' <summary>
    ''' Adds a template not stored yet (with a temporary negative Id) to the cache and returns
    ''' its Id; appliesTo and resultsIn are devices (Id or GUID) of the library.
    ''' </summary>
    Public Function AddNewTemporaryTemplateEntry(Optional ByVal templateName As String = "New Detection Template", Optional ByVal appliesTo As String = "", Optional ByVal resultsIn As String = "") As Integer
        Dim templates As DataTable = Table("ProbeDetectionTemplates")
        If templates Is Nothing Then Return 0
        For Each column As String In {"AppliesToGuid", "ResultsInGuid", "ProtocolType"}
            If Not templates.Columns.Contains(column) Then templates.Columns.Add(column, GetType(String))
        Next
        Dim newId As Integer = -1
        For Each row As DataRow In templates.Rows
            If row.RowState <> DataRowState.Deleted AndAlso CInt(Val(row("Id").ToString())) <= newId Then newId = CInt(Val(row("Id").ToString())) - 1
        Next
        Dim template As DataRow = templates.NewRow()
        template("Id") = newId
        template("TemplateName") = templateName
        template("AppliesToGuid") = DeviceGuid(appliesTo)
        template("ResultsInGuid") = DeviceGuid(resultsIn)
        template("ProtocolType") = "1"
        templates.Rows.Add(template)
        Return newId
    End Function

    ''' <summary>
    ''' The GUID of a library device named by its Id (a GUID is returned as given).
    ''' </summary>
    Private Shared Function DeviceGuid(ByVal device As String) As String
        Dim devices As DataTable = Table("DeviceLibrary")
        If devices IsNot Nothing AndAlso device <> "" Then
            For Each row As DataRow In devices.Rows
                If row("Id").ToString() = device Then Return row("GUID").ToString()
            Next
        End If
        Return device
    End Function

    Private Sub MarkChanged()
        If m_Loading OrElse drCurrentDetectionTemplate Is Nothing Then Exit Sub
        If Not m_Changed Then RaiseEvent ChangesPending(False)
        m_Changed = True
        pApplyCancelButtons.Enabled = True
    End Sub

    Private Sub Field_Changed(ByVal sender As Object, ByVal e As EventArgs)
        MarkChanged()
    End Sub

    Private Sub btnRuleAdd_Click(ByVal sender As Object, ByVal e As EventArgs)
        If drCurrentDetectionTemplate Is Nothing Then Exit Sub
        m_EditedRule = Nothing
        EditRule(New frmProbeDetectionRule(ParentRectangle()))
    End Sub

    Private Sub btnRuleEdit_Click(ByVal sender As Object, ByVal e As EventArgs)
        If lvRules.SelectedItems.Count = 0 Then Exit Sub
        m_EditedRule = lvRules.SelectedItems(0)
        EditRule(New frmProbeDetectionRule(DirectCast(m_EditedRule.Tag, DataRow), ParentRectangle()))
    End Sub

    Private Sub EditRule(ByVal dialog As frmProbeDetectionRule)
        dialog.drProtocolType = cbProtocol.SelectedIndex + 1
        AddHandler dialog.DetectionRuleClosed, AddressOf Rule_Closed
        dialog.ShowDialog(FindForm())
        RemoveHandler dialog.DetectionRuleClosed, AddressOf Rule_Closed
        dialog.Dispose()
    End Sub

    Private Function ParentRectangle() As Rectangle
        Dim form As Form = FindForm()
        If form Is Nothing Then Return Screen.PrimaryScreen.WorkingArea
        Return form.Bounds
    End Function

    ''' <summary>
    ''' The rule dialog closed: an OK puts the rule into the template's rules.
    ''' </summary>
    Private Sub Rule_Closed(ByVal dResult As DialogResult, ByVal ruleValues As DetectionRuleValues)
        If dResult <> DialogResult.OK OrElse ruleValues Is Nothing OrElse m_Rules Is Nothing Then Exit Sub
        Dim arg1 As String = ""
        Dim arg2 As String = ""
        Select Case ruleValues.RuleType
            Case 1 : arg1 = ruleValues.InternalTestId.ToString()
            Case 2, 4 : arg1 = ruleValues.OidString
            Case 3 : arg1 = ruleValues.OidString : arg2 = ruleValues.RegExString
            Case 5 : arg1 = ruleValues.SSDDataSectionIndex.ToString() : arg2 = ruleValues.RegExString
        End Select
        Dim rule As DataRow
        If m_EditedRule IsNot Nothing Then
            rule = DirectCast(m_EditedRule.Tag, DataRow)
        Else
            rule = m_Rules.NewRow()
            m_Rules.Rows.Add(rule)
        End If
        rule("RuleName") = ruleValues.RuleName
        rule("RuleCode") = ruleValues.RuleType.ToString()
        rule("Arg1") = arg1
        rule("Arg2") = arg2
        m_EditedRule = Nothing
        FillRules()
        MarkChanged()
    End Sub

    Private Sub btnRuleRemove_Click(ByVal sender As Object, ByVal e As EventArgs)
        If lvRules.SelectedItems.Count = 0 OrElse m_Rules Is Nothing Then Exit Sub
        m_Rules.Rows.Remove(DirectCast(lvRules.SelectedItems(0).Tag, DataRow))
        FillRules()
        MarkChanged()
    End Sub

    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As EventArgs)
        SaveTemplateChanges()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim row As DataRow = drCurrentDetectionTemplate
        m_Changed = False
        If row IsNot Nothing AndAlso CInt(Val(row("Id").ToString())) < 0 Then
            ' A template never saved is dropped.
            row.Table.Rows.Remove(row)
            ClearDetectionTemplate()
        ElseIf row IsNot Nothing Then
            ShowTemplate(row)
        End If
        RaiseEvent ChangesPending(True)
        RaiseEvent ChangesFinished()
    End Sub

    ''' <summary>
    ''' Stores the shown template and its rules; False (with a message) when it is not complete or
    ''' the database refused it.
    ''' </summary>
    Public Function SaveTemplateChanges() As Boolean
        Dim row As DataRow = drCurrentDetectionTemplate
        If row Is Nothing Then Return True
        If txtTemplateName.Text.Trim() = "" Then
            MessageBox.Show("Please enter a name for this template.", "Template Name Not Entered", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Try
            Dim db As db = frmProbeControlCenter.currentDBObject
            Dim appliesTo As String = frmProbeCollectionRule.getStringValue(cbAppliesTo)
            Dim resultsIn As String = frmProbeCollectionRule.getStringValue(cbResultsIn)
            Dim templateId As Integer = CInt(Val(row("Id").ToString()))
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery
            If templateId < 0 Then
                query.Query = "INSERT INTO probedetectiontemplates (TemplateName, AppliesToGuid, ResultsInGuid, ProtocolType) VALUES (@name, @applies, @results, @protocol); SELECT LAST_INSERT_ID();"
            Else
                query.Query = "UPDATE probedetectiontemplates SET TemplateName=@name, AppliesToGuid=@applies, ResultsInGuid=@results, ProtocolType=@protocol WHERE Id=@id; SELECT @id;"
                query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", templateId.ToString()))
            End If
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@name", txtTemplateName.Text.Trim()))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@applies", If(appliesTo = "-1", "", appliesTo)))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@results", If(resultsIn = "-1", "", resultsIn)))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@protocol", (cbProtocol.SelectedIndex + 1).ToString()))
            Dim savedId As Integer = CInt(Val(db.ParameterizedScalar(query, "0")))
            If savedId <= 0 Then
                MessageBox.Show("The detection template could not be saved.", "Save Template", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            Dim remove As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "DELETE FROM probedetectionrules WHERE Id = @id"}
            remove.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", savedId.ToString()))
            db.ParameterizedNonQuery(remove)
            For Each rule As DataRow In m_Rules.Rows
                Dim insert As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "INSERT INTO probedetectionrules (Id, RuleName, RuleCode, Arg1, Arg2) VALUES (@id, @name, @code, @arg1, @arg2)"}
                insert.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", savedId.ToString()))
                insert.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@name", rule("RuleName").ToString()))
                insert.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@code", rule("RuleCode").ToString()))
                insert.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@arg1", rule("Arg1").ToString()))
                insert.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@arg2", rule("Arg2").ToString()))
                db.ParameterizedNonQuery(insert)
            Next

            ' The cache follows what was stored.
            For Each column As String In {"AppliesToGuid", "ResultsInGuid", "ProtocolType"}
                If Not row.Table.Columns.Contains(column) Then row.Table.Columns.Add(column, GetType(String))
            Next
            row("Id") = savedId
            row("TemplateName") = txtTemplateName.Text.Trim()
            row("AppliesToGuid") = If(appliesTo = "-1", "", appliesTo)
            row("ResultsInGuid") = If(resultsIn = "-1", "", resultsIn)
            row("ProtocolType") = (cbProtocol.SelectedIndex + 1).ToString()
            Dim rules As DataTable = Table("ProbeDetectionRules")
            If rules IsNot Nothing Then
                For i As Integer = rules.Rows.Count - 1 To 0 Step -1
                    If rules.Rows(i)("Id").ToString() = savedId.ToString() Then rules.Rows.RemoveAt(i)
                Next
                For Each column As String In {"RuleName", "RuleCode", "Arg1", "Arg2"}
                    If Not rules.Columns.Contains(column) Then rules.Columns.Add(column, GetType(String))
                Next
                For Each rule As DataRow In m_Rules.Rows
                    Dim cached As DataRow = rules.NewRow()
                    cached("Id") = savedId
                    For Each column As String In {"RuleName", "RuleCode", "Arg1", "Arg2"}
                        cached(column) = rule(column)
                    Next
                    rules.Rows.Add(cached)
                Next
            End If
            m_Changed = False
            pApplyCancelButtons.Enabled = False
            RaiseEvent ChangesPending(True)
            RaiseEvent ChangesFinished()
            Return True
        Catch ex As Exception
            LogEvent("Error saving probe detection template: " & ex.Message)
            MessageBox.Show("The detection template could not be saved: " & ex.Message, "Save Template", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function

End Class
