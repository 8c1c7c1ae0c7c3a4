' Fills the remote-monitor editor of the group form from the GroupAgents table whenever the
' monitor list selection changes, sorts two list views on column clicks, and copies selected
' monitors into the current group. The selection handler builds one query over the selected agent
' IDs. With several rows it merges them field by field, and with one row it loads the row
' directly. In both cases it unpacks compound columns such as AlertMessage, DataOut and
' DataCollector into separate controls. txtAgentName.Tag keeps the ID, or comma-joined IDs, of
' what is being edited, while objDB.SQLString and LanguageOverrideValues are shared state that
' each pass overwrites. The copy command inserts new rows, audits each one, then reloads the list
' through LoadMonitors with the current filter.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Design
Imports System.Data
Imports System.Collections
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.Globalization
Imports MireVia.NetMonitor

Partial Public Class frmGroup
    Inherits System.Windows.Forms.Form

#Region "frmGroup Events"

    ''' <summary>
    ''' Drives the whole editor from the list selection and branches three ways: nothing or an
    ''' inherited first item clears the editor, several items load merged values with per-field
    ''' checkboxes, and one item loads that monitor's row in full.
    ''' </summary>
    Private Sub lstAgents_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoteMonitorsListView.SelectedIndexChanged
        ' While m_Loading is set, selection changes leave the editor, the query string and the
        ' language overrides untouched.
        If m_Loading Then Return
        Try
            ' Overrides are cleared on every pass and refilled only by a single monitor whose
            ' DataIn starts with "PMI:", so no earlier monitor's overrides survive a new
            ' selection. The advanced options button likewise stays disabled unless exactly one
            ' monitor is shown.
            LanguageOverrideValues.Clear()
            advancedOptionsBtn.Enabled = False
            ' Clearing goes through the clear button's own Click handler, so any reset logic it
            ' has also runs for an empty selection.
            If (RemoteMonitorsListView.SelectedItems.Count = 0) Then
                btnMonClear.PerformClick()
                Exit Sub
            End If
            ' Only the first selected item is tested, so a multi-selection whose first item is
            ' inherited is cleared as a whole.
            If (CType(RemoteMonitorsListView.SelectedItems(0).Text, String).StartsWith("Inherited")) Then
                btnMonClear.PerformClick()
                Exit Sub
            End If
            If RemoteMonitorsListView.SelectedItems.Count > 1 Then
                lblMultiSelect.Visible = True
                lblMultiSelect.Enabled = True
                GroupBox9.Text = "Multiple Remote Monitor Settings"
                ' The column list matches the single-monitor query further down. The IN list is
                ' appended by the loop below and closed after the last ID.
                objDB.SQLString = "Select GroupAgents.AgentID,GroupAgents.Name ,Comparor,CheckAction,`Where`,AlertAction,AlertMessage,ScriptID,DataIn,DataOut,AlertStyle,`What`,`Interval`,Convert(CONCAT(Contacts.FirstName,' ',Contacts.LastName,CHAR(0),Contacts.ContactID) Using Latin1) As Contact,Convert(CONCAT(IFNULL(Sensorchecks.Name ,'All'),CHAR(0),IFNULL(sensorchecks.sensid,0)) Using Latin1) as Search,ScriptID,groupagents.ContactID,groupagents.DataCollector,GroupAgents.Category,GroupAgents.TicketCategory,groupagents.SearchID From GroupAgents Left Join Contacts on groupagents.contactid=contacts.contactid  left join SensorChecks on GroupAgents.SearchID=SensorChecks.SensID Where groupagents.agentid in ("
                txtAgentName.Tag = ""
                ' Each Tag goes through CInt before it reaches the SQL text, so the IN list holds
                ' only integers, while txtAgentName.Tag collects the raw Tag strings. For example,
                ' tags 12 and 15 give "...in (12,15);" and a Tag of "12,15".
                For Each itmX As ListViewItem In RemoteMonitorsListView.SelectedItems
                    objDB.SQLString &= CInt(itmX.Tag).ToString & ","
                    txtAgentName.Tag = txtAgentName.Tag.ToString & itmX.Tag.ToString & ","
                Next

                ' Both strings end with a comma after the loop, and trimming it keeps the IN list
                ' and the stored ID list well formed.
                objDB.SQLString = objDB.SQLString.TrimEnd(","c) & ");"
                txtAgentName.Tag = txtAgentName.Tag.ToString.TrimEnd(","c)

                ' Only slots 0 to 15 are used, one per merged column. A slot is Nothing until the
                ' first row fills it and becomes "" as soon as any row differs. For example, names
                ' "Ping A","Ping A" keep "Ping A", while "Ping A","Disk","Ping A" end as "",
                ' because "" never matches a later non-empty value.
                Dim vals(20) As String
                ' An empty result leaves every slot Nothing. VB string comparison treats Nothing
                ' as equal to "", so the checks below then fill nothing.
                Dim ds As DataSet = objDB.ExecuteDataTable(objDB.SQLString)
                If Not ds Is Nothing Then
                    If ds.Tables(0).Rows.Count > 0 Then
                        For Each Row As DataRow In ds.Tables(0).Rows

                            ' Every block below follows this first-value-or-blank pattern, so ""
                            ' means either that the rows disagree or that all of them hold an
                            ' empty value.
                            If vals(0) Is Nothing Then
                                vals(0) = Row("Name").ToString
                            Else
                                If CType(vals(0), String) <> Row("Name").ToString Then vals(0) = ""
                            End If
                            If vals(1) Is Nothing Then
                                vals(1) = Row("AlertAction").ToString
                            Else
                                If CType(vals(1), String) <> Row("AlertAction").ToString Then vals(1) = ""
                            End If
                            If vals(2) Is Nothing Then
                                vals(2) = Row("CheckAction").ToString
                            Else
                                If CType(vals(2), String) <> Row("CheckAction").ToString Then vals(2) = ""
                            End If
                            If vals(3) Is Nothing Then
                                vals(3) = Row("Where").ToString
                            Else
                                If CType(vals(3), String) <> Row("Where").ToString Then vals(3) = ""
                            End If
                            If vals(4) Is Nothing Then
                                vals(4) = Row("Comparor").ToString
                            Else
                                If CType(vals(4), String) <> Row("Comparor").ToString Then vals(4) = ""
                            End If
                            If vals(5) Is Nothing Then
                                vals(5) = Row("What").ToString
                            Else
                                If CType(vals(5), String) <> Row("What").ToString Then vals(5) = ""
                            End If
                            If vals(6) Is Nothing Then
                                vals(6) = Row("AlertMessage").ToString
                            Else
                                If CType(vals(6), String) <> Row("AlertMessage").ToString Then vals(6) = ""
                            End If
                            If vals(7) Is Nothing Then
                                vals(7) = Row("AlertStyle").ToString
                            Else
                                If CType(vals(7), String) <> Row("AlertStyle").ToString Then vals(7) = ""
                            End If
                            If vals(8) Is Nothing Then
                                vals(8) = Row("ScriptID").ToString
                            Else
                                If CType(vals(8), String) <> Row("ScriptID").ToString Then vals(8) = ""
                            End If
                            If vals(9) Is Nothing Then
                                vals(9) = Row("DataIn").ToString
                            Else
                                If CType(vals(9), String) <> Row("DataIn").ToString Then vals(9) = ""
                            End If
                            If vals(10) Is Nothing Then
                                vals(10) = Row("DataOut").ToString
                            Else
                                If CType(vals(10), String) <> Row("DataOut").ToString Then vals(10) = ""
                            End If
                            ' The lower-case "interval" and the "Datacollector" spelling below
                            ' still resolve, because DataRow column lookup falls back to a
                            ' case-insensitive match.
                            If vals(11) Is Nothing Then
                                vals(11) = Row("interval").ToString
                            Else
                                If CType(vals(11), String) <> Row("interval").ToString Then vals(11) = ""
                            End If
                            If vals(12) Is Nothing Then
                                vals(12) = Row("SearchID").ToString
                            Else
                                If CType(vals(12), String) <> Row("SearchID").ToString Then vals(12) = ""
                            End If
                            If vals(13) Is Nothing Then
                                vals(13) = Row("Category").ToString
                            Else
                                If CType(vals(13), String) <> Row("Category").ToString Then vals(13) = ""
                            End If
                            If vals(14) Is Nothing Then
                                vals(14) = Row("TicketCategory").ToString
                            Else
                                If CType(vals(14), String) <> Row("TicketCategory").ToString Then vals(14) = ""
                            End If
                            If vals(15) Is Nothing Then
                                vals(15) = Row("Datacollector").ToString
                            Else
                                If CType(vals(15), String) <> Row("Datacollector").ToString Then vals(15) = ""
                            End If
                        Next
                    End If
                End If

                ' If the query returned Nothing, Dispose throws and the empty Catch swallows it.
                Try
                    ds.Dispose()
                Catch : End Try
                ' In multi-select mode every field gets a visible checkbox that starts unticked.
                ' Only some of them are re-ticked below when the rows agree, namely name, alert
                ' template, alert message, alert style, alert script, search, report category and
                ' ticket category.
                chktxtAgentName.Visible = True
                chktxtWhere.Visible = True
                chktxtDataIN.Visible = True
                chktxtDataOUT.Visible = True
                chktxtWhat.Visible = True
                chktxtInterval.Visible = True
                chktxtAlertMessage.Visible = True
                chkcbxComparor.Visible = True
                chkcbxCheckAction.Visible = True
                chkcbxAlertStyle.Visible = True
                chktxtDCValue.Visible = True
                chkcbxMonAlertScript.Visible = True
                chkRemoteAlertTemplate.Visible = True
                chkcbxReportCategory.Visible = True
                chkComboBoxRemoteMonitorTicketCategory.Visible = True
                chkcbxMonSearch.Visible = True
                chktxtAgentName.Checked = False
                chktxtWhere.Checked = False
                chktxtDataIN.Checked = False
                chktxtDataOUT.Checked = False
                chktxtWhat.Checked = False
                chktxtInterval.Checked = False
                chktxtAlertMessage.Checked = False
                chkcbxComparor.Checked = False
                chkcbxCheckAction.Checked = False
                chkcbxAlertStyle.Checked = False
                chktxtDCValue.Checked = False
                chkcbxMonAlertScript.Checked = False
                chkRemoteAlertTemplate.Checked = False
                chkcbxReportCategory.Checked = False
                chkComboBoxRemoteMonitorTicketCategory.Checked = False
                chkcbxMonSearch.Checked = False

                ' Each block fills its control only when all selected rows share a non-empty
                ' value, so disagreeing fields keep whatever the editor showed before.
                If vals(0) <> "" Then
                    txtAgentName.Text = CStr(vals(0))
                    chktxtAgentName.Checked = True
                End If

                If vals(1) <> "" Then
                    ' AlertAction is taken as a template ID and must be numeric, or CInt throws
                    ' into the outer Catch.
                    RemoteAlertTemplate.AlertTemplateID = CInt(vals(1))
                    chkRemoteAlertTemplate.Checked = True
                End If
                ' CheckAction is stored 1-based and the combo is 0-based, so a stored 4 selects
                ' index 3. That index later decides how DataOut is unpacked.
                If vals(2) <> "" Then cbxCheckAction.SelectedIndex = CInt(vals(2)) - 1
                If vals(3) <> "" Then txtWhere.Text = vals(3)
                ' Comparor is matched by its stored ID rather than used as a list position.
                If vals(4) <> "" Then SimpleComboBoxEnsureIdSelected(cbxComparor, CInt(vals(4)))
                If vals(5) <> "" Then txtWhat.Text = vals(5)
                ' Alert messages use "!!!" to separate the success part from the failure part, and
                ' "~~~" to separate a subject from its body. For example, "Up~~~Host
                ' ok!!!Down~~~Host lost" gives success subject "Up", body "Host ok", failure
                ' subject "Down" and body "Host lost". Pieces after the second of either split are
                ' ignored.
                If vals(6) <> "" Then
                    If vals(6).Contains("!!!") Then 'Monitor has success AND failure templates
                        Dim arrAlertMessage() As String = Split(vals(6), "!!!")

                        If arrAlertMessage(0).Contains("~~~") Then 'Its a Dynamic Self-Destructing alert message
                            Dim SplitTemplate As String() = Split(arrAlertMessage(0), "~~~")
                            txtSubjectSuccess.Text = SplitTemplate(0)
                            txtAlertMessage.Text = SplitTemplate(1)
                        Else 'Standard message
                            txtAlertMessage.Text = arrAlertMessage(0)
                            txtSubjectSuccess.Text = ""
                        End If

                        If arrAlertMessage(1).Contains("~~~") Then 'Its a Dynamic Self-Destructing alert message
                            Dim SplitTemplate() As String = Split(arrAlertMessage(1), "~~~")
                            txtSubjectFailure.Text = SplitTemplate(0)
                            txtAlertMessageFailure.Text = SplitTemplate(1)
                        Else 'Standard message
                            txtAlertMessageFailure.Text = arrAlertMessage(1)
                            txtSubjectFailure.Text = ""
                        End If
                    ElseIf vals(6).Contains("~~~") Then 'Monitors uses dynamic self-destructing alert template
                        Dim SplitTemplate() As String = Split(vals(6), "~~~")
                        txtSubjectSuccess.Text = SplitTemplate(0)
                        txtAlertMessage.Text = SplitTemplate(1)
                        txtAlertMessageFailure.Text = ""
                        txtSubjectFailure.Text = ""
                    Else 'Old style single templates
                        txtAlertMessage.Text = vals(6)
                        txtSubjectSuccess.Text = ""
                        txtAlertMessageFailure.Text = ""
                        txtSubjectFailure.Text = ""
                    End If
                    chktxtAlertMessage.Checked = True
                End If
                If vals(7) <> "" Then
                    ' AlertStyle is stored as the combo index itself, with no 1-based shift.
                    cbxAlertStyle.SelectedIndex = CInt(vals(7))
                    chkcbxAlertStyle.Checked = True
                End If
                If vals(8) <> "" Then
                    ' The stored script ID is mapped to a position by FindInCombo, and that
                    ' position becomes the selection.
                    cbxMonAlertScript.SelectedIndex = FindInCombo(cbxMonAlertScript, CInt(vals(8)), -1)
                    chkcbxMonAlertScript.Checked = True
                End If
                If vals(9) <> "" Then
                    txtDataIN.Text = vals(9)
                End If
                ' DataOut is unpacked only when What also agrees, because for check action index 3
                ' What holds a length. This must run after CheckAction is applied. When the rows'
                ' actions differ, the index left from before decides the case.
                If vals(10) <> "" AndAlso vals(5) <> "" Then
                    Select Case cbxCheckAction.SelectedIndex
                        ' Index 3: What is the split point. For example, DataOut "abcdef" with
                        ' What "2" gives txtWhat "ab" and txtDataOUT "cdef".
                        Case 3
                            txtWhat.Text = vals(10).ToString.Substring(0, CInt(vals(5)))
                            txtDataOUT.Text = vals(10).ToString.Substring(CInt(vals(5)))
                        ' Index 4: DataOut holds three "!!!"-separated parts, which go into Where,
                        ' What and DataOut in that order. Here they overwrite the values set
                        ' earlier from the Where and What columns.
                        Case 4
                            Dim arrDataOut() As String = Split(vals(10), "!!!")
                            txtWhere.Text = arrDataOut(0)
                            txtWhat.Text = arrDataOut(1)
                            txtDataOUT.Text = arrDataOut(2)
                        ' Index 5: a What of 8 or less is a 1-based list position. A larger value
                        ' is looked up from position 8 onward as a suffix, so What 12 selects the
                        ' first item ending in "_12". If no item matches, the selection is left as
                        ' it was.
                        Case 5
                            If CInt(vals(5)) > 8 Then
                                For idx As Integer = 8 To txtWhat.Items.Count - 1
                                    If txtWhat.Items(idx).ToString.EndsWith("_" & CStr(vals(5)).Trim) Then
                                        txtWhat.SelectedIndex = idx
                                        Exit For
                                    End If
                                Next
                            Else
                                txtWhat.SelectedIndex = CInt(vals(5)) - 1
                            End If
                            txtDataOUT.Text = vals(10)
                        Case Else
                            txtDataOUT.Text = vals(10)
                    End Select
                End If
                ' The interval is shown only when every selected row has the same value.
                If vals(11) <> "" Then txtInterval.Text = vals(11)
                ' The search, report category and ticket category lookups each pass a different
                ' third argument to FindInCombo: -1, 0 and -1 respectively.
                If vals(12) <> "" Then
                    cbxMonSearch.SelectedIndex = FindInCombo(cbxMonSearch, CInt(vals(12)), -1)
                    chkcbxMonSearch.Checked = True
                End If
                If vals(13) <> "" Then
                    cbxReportCategory.SelectedIndex = FindInCombo(cbxReportCategory, CInt(vals(13)), 0)
                    chkcbxReportCategory.Checked = True
                End If
                If vals(14) <> "" Then
                    ComboBoxRemoteMonitorTicketCategory.SelectedIndex = FindInCombo(ComboBoxRemoteMonitorTicketCategory, CInt(vals(14)), -1)
                    chkComboBoxRemoteMonitorTicketCategory.Checked = True
                End If
                ' DataCollector holds three comma-separated parts, value, unit and max. For
                ' example, "50,MB,100" fills the three boxes with 50, MB and 100.
                If vals(15) <> "" Then
                    If vals(15) <> "" Then
                        Dim strDC() As String = vals(15).Split(","c)
                        txtDCValue.Text = strDC(0)
                        txtDCUnit.Text = strDC(1)
                        txtDCMax.Text = strDC(2)
                    Else
                        txtDCValue.Text = ""
                        txtDCUnit.Text = ""
                        txtDCMax.Text = ""
                    End If
                End If
                ' The editor is enabled and the button reads "Update" so the merged settings can
                ' be applied to the listed IDs kept in txtAgentName.Tag.
                SplitContainer1.Enabled = True
                btnMonAdd.Text = "Update"
                If (CType(RemoteMonitorsListView.SelectedItems(0).Text, String).StartsWith("Inherited")) Then
                    btnMonAdd.Enabled = False
                    ScriptDeleteMenuItem.Enabled = False
                Else
                    btnMonAdd.Enabled = True
                End If
            Else
                ' With one monitor, every per-field checkbox is ticked and then hidden, and the
                ' multi-select label and heading are reset. The editor then looks like a normal
                ' single-monitor form while each field still reports ticked.
                advancedOptionsBtn.Enabled = True
                chktxtAgentName.Checked = True
                chktxtWhere.Checked = True
                chktxtDataIN.Checked = True
                chktxtDataOUT.Checked = True
                chktxtWhat.Checked = True
                chktxtInterval.Checked = True
                chktxtAlertMessage.Checked = True
                chkcbxComparor.Checked = True
                chkcbxCheckAction.Checked = True
                chkcbxAlertStyle.Checked = True
                chktxtDCValue.Checked = True
                chkcbxMonAlertScript.Checked = True
                chkRemoteAlertTemplate.Checked = True
                chkcbxReportCategory.Checked = True
                chkComboBoxRemoteMonitorTicketCategory.Checked = True
                chkcbxMonSearch.Checked = True
                chktxtAgentName.Visible = False
                chktxtWhere.Visible = False
                chktxtDataIN.Visible = False
                chktxtDataOUT.Visible = False
                chktxtWhat.Visible = False
                chktxtInterval.Visible = False
                chktxtAlertMessage.Visible = False
                chkcbxComparor.Visible = False
                chkcbxCheckAction.Visible = False
                chkcbxAlertStyle.Visible = False
                chktxtDCValue.Visible = False
                chkcbxMonAlertScript.Visible = False
                chkRemoteAlertTemplate.Visible = False
                chkcbxReportCategory.Visible = False
                chkComboBoxRemoteMonitorTicketCategory.Visible = False
                chkcbxMonSearch.Visible = False
                lblMultiSelect.Visible = False
                lblMultiSelect.Enabled = False
                GroupBox9.Text = "Remote Monitor Settings"
                ScriptDeleteMenuItem.Enabled = True

                ' Only a positive agent ID loads a row. Otherwise the editor keeps its previous
                ' contents and enabled state.
                Dim intAgentID As Integer = CInt(RemoteMonitorsListView.SelectedItems(0).Tag)
                If intAgentID > 0 Then
                    SplitContainer1.Enabled = True
                    ' Here the Tag holds a single Integer, unlike the comma-joined string used for
                    ' several monitors.
                    txtAgentName.Tag = intAgentID

                    ' The same column list as the multi-select query, filtered by a single ID.
                    objDB.SQLString = "Select GroupAgents.AgentID,GroupAgents.Name ,Comparor,CheckAction,`Where`,AlertAction,AlertMessage,ScriptID,DataIn,DataOut,AlertStyle,`What`,`Interval`,Convert(CONCAT(Contacts.FirstName,' ',Contacts.LastName,CHAR(0),Contacts.ContactID) Using Latin1) As Contact,Convert(CONCAT(IFNULL(Sensorchecks.Name ,'All'),CHAR(0),IFNULL(sensorchecks.sensid,0)) Using Latin1) as Search,ScriptID,groupagents.ContactID,groupagents.DataCollector,GroupAgents.Category,GroupAgents.TicketCategory,groupagents.SearchID From GroupAgents Left Join Contacts on groupagents.contactid=contacts.contactid  left join SensorChecks on GroupAgents.SearchID=SensorChecks.SensID Where groupagents.agentid=" & CStr(intAgentID)

                    Dim ds As DataSet = objDB.ExecuteDataTable(objDB.SQLString)
                    If Not ds Is Nothing Then
                        If ds.Tables(0).Rows.Count > 0 Then
                            For Each Row As DataRow In ds.Tables(0).Rows
                                txtAgentName.Text = Row("Name").ToString
                                ' AlertAction, CheckAction, Comparor, AlertStyle, ScriptID,
                                ' SearchID, Category and TicketCategory are converted with CInt
                                ' without a null check, so a DBNull in any of them throws into the
                                ' outer Catch.
                                RemoteAlertTemplate.AlertTemplateID = CInt(Row("AlertAction"))
                                cbxCheckAction.SelectedIndex = CInt(Row("CheckAction")) - 1
                                If Not Row.IsNull("Where") Then txtWhere.Text = Row("Where").ToString
                                SimpleComboBoxEnsureIdSelected(cbxComparor, CInt(Row("Comparor")))
                                If Not Row.IsNull("What") Then txtWhat.Text = Row("What").ToString

                                ' The same "!!!" and "~~~" unpacking as in the multi-select
                                ' branch, applied straight to the row value.
                                If Not Row.IsNull("AlertMessage") Then
                                    If (Row("AlertMessage").ToString.Contains("!!!")) Then
                                        Dim arrAlertMessage() As String = Split(Row("AlertMessage").ToString, "!!!")
                                        If arrAlertMessage(0).Contains("~~~") Then 'Its a Dynamic Self-Destructing alert message
                                            Dim SplitTemplate As String() = Split(arrAlertMessage(0), "~~~")
                                            txtSubjectSuccess.Text = SplitTemplate(0)
                                            txtAlertMessage.Text = SplitTemplate(1)
                                        Else 'Standard message
                                            txtAlertMessage.Text = arrAlertMessage(0)
                                            txtSubjectSuccess.Text = ""
                                        End If

                                        If arrAlertMessage(1).Contains("~~~") Then 'Its a Dynamic Self-Destructing alert message
                                            Dim SplitTemplate() As String = Split(arrAlertMessage(1), "~~~")
                                            txtSubjectFailure.Text = SplitTemplate(0)
                                            txtAlertMessageFailure.Text = SplitTemplate(1)
                                        Else 'Standard message
                                            txtAlertMessageFailure.Text = arrAlertMessage(1)
                                            txtSubjectFailure.Text = ""
                                        End If
                                    ElseIf Row("AlertMessage").ToString.Contains("~~~") Then 'Monitors uses dynamic self-destructing alert template
                                        Dim SplitTemplate() As String = Split(Row("AlertMessage").ToString, "~~~")
                                        txtSubjectSuccess.Text = SplitTemplate(0)
                                        txtAlertMessage.Text = SplitTemplate(1)
                                        txtAlertMessageFailure.Text = ""
                                        txtSubjectFailure.Text = ""
                                    Else 'Old style single templates
                                        txtAlertMessage.Text = Row("AlertMessage").ToString
                                        txtSubjectSuccess.Text = ""
                                        txtAlertMessageFailure.Text = ""
                                        txtSubjectFailure.Text = ""
                                    End If
                                End If
                                cbxAlertStyle.SelectedIndex = CInt(Row("AlertStyle"))
                                cbxMonAlertScript.SelectedIndex = FindInCombo(cbxMonAlertScript, CInt(Row("ScriptID")), -1)
                                If Not Row.IsNull("DataIn") Then
                                    Dim dIn As String = Row("DataIn").ToString
                                    ' A DataIn starting with "PMI:" is handed to a MonitorDef with
                                    ' "eq " prefixed. The editor shows that object's DataIn, and
                                    ' LanguageOverrideValues takes its LanguageOverrides. Any
                                    ' other value is shown as stored.
                                    If dIn.StartsWith("PMI:") Then
                                        Dim odd As New MonitorDef("", "", Nothing, Nothing, Nothing, "eq " & dIn, "", Nothing, Nothing, False, Nothing)
                                        txtDataIN.Text = odd.DataIn
                                        LanguageOverrideValues = odd.LanguageOverrides
                                    Else
                                        txtDataIN.Text = Row("DataIn").ToString
                                    End If
                                End If
                                If Not Row.IsNull("DataOut") Then
                                    ' Unpacking relies on the CheckAction index that was just set
                                    ' from this same row.
                                    Select Case cbxCheckAction.SelectedIndex
                                        Case 3
                                            ' What is read as a length here, so it must be numeric
                                            ' and no longer than DataOut.
                                            txtWhat.Text = Row("DataOut").ToString.Substring(0, CInt(Row("What")))
                                            txtDataOUT.Text = Row("DataOut").ToString.Substring(CInt(Row("What")))
                                        Case 4
                                            Dim arrDataOut() As String = Split(Row("DataOut").ToString, "!!!")
                                            ' Outside the en-US culture, the first two DataOut
                                            ' parts are converted from English performance counter
                                            ' names to local ones using the two name tables read
                                            ' from the registry. The third part is shown
                                            ' unchanged. The multi-select branch shows these parts
                                            ' untranslated.
                                            If CultureInfo.CurrentCulture.Name <> "en-US" Then
                                                Dim arrNames As List(Of Hashtable) = GetLocalizedPerfNameFromRegistry.GetPerfCounterNamesToLocalCollection()
                                                arrDataOut(0) = GetLocalizedPerfNameFromRegistry.GetPerfNameFromEnglishToLocal(arrDataOut(0), arrNames(0), arrNames(1))
                                                arrDataOut(1) = GetLocalizedPerfNameFromRegistry.GetPerfNameFromEnglishToLocal(arrDataOut(1), arrNames(0), arrNames(1))
                                                txtWhere.Text = arrDataOut(0)
                                                txtWhat.Text = arrDataOut(1)
                                                txtDataOUT.Text = arrDataOut(2)
                                            Else
                                                txtWhere.Text = arrDataOut(0)
                                                txtWhat.Text = arrDataOut(1)
                                                txtDataOUT.Text = arrDataOut(2)
                                            End If
                                        Case 5
                                            ' The same position-or-suffix lookup as in
                                            ' multi-select mode, driven by the row's What value.
                                            If CInt(Row("What")) > 8 Then
                                                For idx As Integer = 8 To txtWhat.Items.Count - 1
                                                    If txtWhat.Items(idx).ToString.EndsWith("_" & Row("What").ToString.Trim) Then
                                                        txtWhat.SelectedIndex = idx
                                                        Exit For
                                                    End If
                                                Next
                                            Else
                                                txtWhat.SelectedIndex = CInt(Row("What")) - 1
                                            End If
                                            txtDataOUT.Text = Row("DataOut").ToString
                                        Case Else
                                            txtDataOUT.Text = Row("DataOut").ToString
                                    End Select
                                End If
                                txtInterval.Text = Row("interval").ToString
                                cbxMonSearch.SelectedIndex = FindInCombo(cbxMonSearch, CInt(Row("SearchID")), -1)
                                cbxReportCategory.SelectedIndex = FindInCombo(cbxReportCategory, CInt(Row("Category")), 0)
                                ComboBoxRemoteMonitorTicketCategory.SelectedIndex = FindInCombo(ComboBoxRemoteMonitorTicketCategory, CInt(Row("TicketCategory")), -1)
                                ' An empty DataCollector blanks all three boxes, so values from
                                ' the previously shown monitor are not kept.
                                If Row("Datacollector").ToString <> "" Then
                                    Dim strDC() As String = Row("Datacollector").ToString.Split(","c)
                                    txtDCValue.Text = strDC(0)
                                    txtDCUnit.Text = strDC(1)
                                    txtDCMax.Text = strDC(2)
                                Else
                                    txtDCValue.Text = ""
                                    txtDCUnit.Text = ""
                                    txtDCMax.Text = ""
                                End If
                                btnMonAdd.Text = "Update"
                                ' Inherited monitors can be viewed but neither updated nor deleted
                                ' from here.
                                If (CType(RemoteMonitorsListView.SelectedItems(0).Text, String).StartsWith("Inherited")) Then
                                    btnMonAdd.Enabled = False
                                    ScriptDeleteMenuItem.Enabled = False
                                Else
                                    btnMonAdd.Enabled = True
                                End If
                            Next
                        End If
                    End If
                    ' As above, a Nothing result makes Dispose throw, and the empty Catch absorbs
                    ' it.
                    Try
                        ds.Dispose()
                    Catch : End Try
                End If
            End If
        Catch ex As Exception
            ' Any exception ends the handler with a message and disables Update, so a partly filled editor is not saved.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            btnMonAdd.Enabled = False
            Return
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Both monitor lists share one column-click handler, so their sorting follows
    ''' SetListViewSorter alike.
    ''' </summary>
    Private Sub lstHotFixes_ColumnClick(ByVal sender As Object, _
      ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstInternalMon.ColumnClick, RemoteMonitorsListView.ColumnClick

        SetListViewSorter(sender, e)

    End Sub

    ''' <summary>
    ''' Copies each selected monitor row within GroupAgents, after a permission check and a Yes/No
    ''' confirmation.
    ''' </summary>
    Private Sub CompRemoteMonitorDuplicateMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompRemoteMonitorDuplicateMenuItem.Click
        ' An error stops the remaining copies and is shown in a message. Copies already inserted stay.
        Try
            ' Without the UpdateGroupScripts permission nothing is copied or audited.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UpdateGroupScripts) = False Then
                MsgBox("Permission Denied for Updating Group Monitors.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            If (RemoteMonitorsListView.SelectedItems.Count > 0) Then
                If MsgBox("Copy these items?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    For Each itmX As ListViewItem In RemoteMonitorsListView.SelectedItems
                        ' INSERT ... SELECT copies every listed column from the source row and
                        ' puts m_GroupID in GroupID, so the copy lands in the group open in this
                        ' form. AgentID is not in the column list, so the new row's AgentID comes
                        ' from the table's own default.
                        objDB.Execute("Insert Into GroupAgents (`GroupID`, `SearchID`, `Name`, `CheckAction`, `AlertAction`, `AlertMessage`, `ContactID`, `interval`, `Where`, `What`, `DataOut`, `Comparor`, `DataIn`, `IDField`, `AlertStyle`, `ScriptID`,`Category`,`TicketCategory`,`DataCollector`) (Select " & m_GroupID & ", `SearchID`, `Name`, `CheckAction`, `AlertAction`, `AlertMessage`, `ContactID`, `interval`, `Where`, `What`, `DataOut`, `Comparor`, `DataIn`, `IDField`, `AlertStyle`, `ScriptID`,`Category`,`TicketCategory`,`DataCollector` From GroupAgents Where AgentID=" & CInt(itmX.Tag).ToString & ")")
                        ' Each copy is audited right after its insert, with the item's displayed
                        ' text in the description and the form's group ID.
                        g_Audit.AuditAction("Copy Monitor " & itmX.Text, 134, m_GroupID, objDB, "")
                    Next
                    ' The list is reloaded once, after all copies, and keeps the current filter.
                    LoadMonitors(GetRemoteMonitorFilterString())
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            ' The list is reloaded after a failure too, so copies made before the error appear.
            ' Any error during that reload is swallowed so that only the first message is shown.
            Try : LoadMonitors(GetRemoteMonitorFilterString()) : Catch : End Try
        End Try

    End Sub
End Class
