Imports System.Text.RegularExpressions
Imports EvvaLinCommon

Partial Public Class frmDAgents
    Inherits System.Windows.Forms.Form

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        If Me.txtName.Text = "" Then
            MessageBox.Show("Please give the monitor a name.", "Monitor name missing", MessageBoxButtons.OK)
            Return
        End If
        Dim MySender As System.Windows.Forms.Button = sender
        Dim [iS] As String = "0"
        Select Case Me.cbxInterval.Text
            Case "Every 5 mins"
                [iS] = "300"
            Case "Every Hour"
                [iS] = "3600"
            Case "Every 4 Hours"
                [iS] = "14400"
            Case "Every 6 Hours"
                [iS] = "21600"
            Case "Every 12 Hours"
                [iS] = "43200"
            Case "Daily"
                [iS] = "86400"
            Case "Weekly"
                [iS] = "604800"
            Case "Bi-Weekly"
                [iS] = "1209600"
            Case "Monthly"
                [iS] = "2419200"
            Case Else
                Dim strInterval As String = Me.cbxInterval.Text
                Dim test As String = strInterval
                Dim num As Integer = 0
                If Int32.TryParse(test, num) Then
                    If Int32.Parse(strInterval) < 60 Then
                        MessageBox.Show("Interval must be greater or equal to 60. A default value of 60 has been set", "Invalid Interval")
                        Me.cbxInterval.Text = "60"
                    End If
                    [iS] = Me.cbxInterval.Text
                Else
                    [iS] = "86400"
                    MessageBox.Show("Invalid interval. A default value of 'Daily' has been set", "Invalid Interval")
                End If
        End Select

        Dim FC As Integer
        Dim localCompsonly As Integer
        FC = Me.cbxComparor.SelectedIndex + 1
        If Me.chkNot.Checked Then
            FC = FC * -1
        End If
        If Me.cbxClients.Items.Count > 0 Then
            m_Groups = GetGroups()
        Else
            m_Groups = m_GroupID
        End If
        Dim amSubjectSuccess As String = txtSubjectSuccess.Text
        Dim amSubjectFail As String = txtSubjectFailure.Text
        Dim amString As String = ""
        Dim QSQL As String
        Dim amMessage As String = txtAlertMessage.Text
        Dim amMessageFailure As String = txtAlertMessageFailure.Text
        If amSubjectSuccess <> amSubjectFail Then
            Dim strUserAnswer As String = "Alert subjects for success and failure should be the same if you are creating Tickets or Alerts from this monitor. ""Send Fail after Success"" will not function correctly if they differ. Would you like to automatically set these equal to each other?"
            Dim dlgResult As System.Windows.Forms.DialogResult = MessageBox.Show(strUserAnswer, "Warning", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
            If dlgResult = DialogResult.Cancel Then
                Return
            ElseIf dlgResult = DialogResult.Yes Then
                amSubjectFail = amSubjectSuccess
            End If
        End If
        amString = $"{amSubjectSuccess.Replace("~~~", "").Replace("!!!", "")}~~~{amMessage.Replace("~~~", "").Replace("!!!", "")}"
        amString &= $"!!!{amSubjectFail.Replace("~~~", "").Replace("!!!", "")}~~~{amMessageFailure.Replace("~~~", "").Replace("!!!", "")}"
        QSQL = GetQuerySQL(False).ToLower

        QSQL = QSQL.Substring(0, QSQL.IndexOf(" from "))
        localCompsonly = 0
        If QSQL.ToLower.Contains("computerid") = False Then
            localCompsonly = 1
        End If

        If Me.txtName.Text.Length < 1 Then
            MessageBox.Show("Monitor name is required.")
            Exit Sub
        End If
        Dim strSQL As String
        Select Case MySender.Text
            Case "Add"

                strSQL = "Insert INTO agents " &
                        "(Name,ComputerID,LocID,ClientID,DriveID,CheckAction,AlertAction,AlertMessage,`interval`,`Where`,`What`,DataOut,Comparor,DataIn,LastScan,AlertStyle,Changed,ReportCategory,TicketCategory,Flags,IDField,GUID) VALUES("
                strSQL &= CheckString(Me.txtName.Text, ",", True)
                strSQL &= GetIDFromCombo(Me.cbxComputers) & ","
                strSQL &= GetIDFromCombo(Me.cbxLocations) & ","
                strSQL &= GetIDFromCombo(Me.cbxClients) & ","
                If m_Groups = String.Empty Then
                    strSQL &= "0,"
                Else
                    strSQL &= CheckString(m_Groups, ",", True)
                End If
                strSQL &= "0,"
                strSQL &= AlertTemplateSelector.AlertTemplateID & ","
                strSQL &= CheckString(amString, ",", True)
                strSQL &= [iS] & ","
                strSQL &= CheckString(Me.txtWhere.Text, ",", True)
                strSQL &= CheckString(Me.txtWhat.Text, ",", True)
                strSQL &= CheckString(Me.txtDataOUT.Text, ",", False)
                strSQL &= FC & ","
                strSQL &= CheckString(Me.txtDataIN.Text, ",", True)
                strSQL &= "'" & Me.dtpNextRunTime.Value.ToString("yyyy-MM-dd HH:mm:ss") & "',"
                If cbxAlertStyle.SelectedIndex > 7 Then
                    Select Case cbxAlertStyle.SelectedIndex
                        Case 8
                            strSQL &= "30,"
                        Case 9
                            strSQL &= "60,"
                        Case 10
                            strSQL &= "90,"
                        Case 11
                            strSQL &= "365,"
                        Case 12
                            strSQL &= "1825,"
                    End Select
                Else
                    strSQL &= Me.cbxAlertStyle.SelectedIndex & ","
                End If
                strSQL &= GetIDFromCombo(cbxAutoFixAction) & ","
                strSQL &= GetIDFromCombo(cbxReportCategory) & ","
                strSQL &= GetIDFromCombo(ComboBoxTicketCategory) & ","
                strSQL &= CheckString(localCompsonly.ToString, ",", True)
                strSQL &= CheckString(Me.txtIDField.Text, ",", True)
                strSQL &= String.Format("'{0}')", Guid.NewGuid.ToString("D"))
                m_AgentID = objDB.ExecuteSQLL(strSQL)
                g_Audit.AuditAction(Me.Tag.ToString() & "-" & Me.Text, AuditConst._Action.Add, m_AgentID, objDB, "")

                MySender.Text = "Save"
                If m_Groups.Trim(",") = "" Then
                    objDB.Execute("Delete From GroupDAgents Where AgentID=" & m_AgentID & ";")
                Else
                    objDB.Execute("Delete From GroupDAgents Where AgentID=" & m_AgentID & " and GroupID NOT IN (" & m_Groups.Trim(",") & ")")
                End If
                strSQL = Nothing
                Try
                    If g_OpenWindows.List.ContainsKey("All Monitors") Then
                        Dim temp As frmAgentsList = g_OpenWindows.List.Item("All Monitors")
                        temp.lstDatabaseMonitors.RefreshList()
                    End If
                Catch ex As Exception

                End Try
                FullTreeRefresh()
            Case "Save"
                If CInt(objConfig.Prop("HostedAgentLock", "0")) > m_AgentID Then
                    MsgBox("This item is controlled by a Master system and cannot be changed here.", MsgBoxStyle.Critical, "Edit Access Denied")
                    Exit Sub
                End If
                strSQL = "Update agents SET "

                If monitorTargetsViewed Then
                    strSQL &= $"ComputerID={GetIDFromCombo(cbxComputers)},"
                    strSQL &= $"LocID={GetIDFromCombo(cbxLocations)},"
                    strSQL &= $"ClientID={GetIDFromCombo(cbxClients)},"
                End If

                strSQL &= $"DriveID={CheckString(m_Groups, ",", True)}"
                strSQL &= $"Name={CheckString(Me.txtName.Text, ",", True)}"
                strSQL &= "CheckAction=0,"
                strSQL &= $"AlertAction={AlertTemplateSelector.AlertTemplateID},"
                strSQL &= $"AlertMessage={CheckString(amString, ",", True)}"
                strSQL &= "`interval`=" & [iS] & ","
                If Me.dtpNextRunTime.Value < Now() Then
                    dtpNextRunTime.Value = dtpNextRunTime.Value.AddDays(1)
                End If
                strSQL &= "LastScan='" & dtpNextRunTime.Value.ToString("yyyy-MM-dd HH:mm:ss") & "',"
                strSQL &= "`Where`=" & CheckString(Me.txtWhere.Text, ",", True)
                strSQL &= "`What`=" & CheckString(Me.txtWhat.Text, ",", True)
                strSQL &= "DataOut=" & CheckString(Me.txtDataOUT.Text, ",", False)
                strSQL &= "Flags=" & CheckString(localCompsonly.ToString, ",", True)
                strSQL &= " Comparor=" & FC & ","
                strSQL &= " DataIn=" & CheckString(Me.txtDataIN.Text, ",", True)
                If cbxAlertStyle.SelectedIndex > 7 Then
                    Select Case cbxAlertStyle.SelectedIndex
                        Case 8
                            strSQL &= "AlertStyle=30,"
                        Case 9
                            strSQL &= "AlertStyle=60,"
                        Case 10
                            strSQL &= "AlertStyle=90,"
                        Case 11
                            strSQL &= "AlertStyle=365,"
                        Case 12
                            strSQL &= "AlertStyle=1825,"
                    End Select
                Else
                    strSQL &= " AlertStyle=" & Me.cbxAlertStyle.SelectedIndex & ","
                End If
                strSQL &= "IDField=" & CheckString(Me.txtIDField.Text, ",", True)
                strSQL &= " ReportCategory=" & GetIDFromCombo(cbxReportCategory) & ","
                strSQL &= " TicketCategory=" & GetIDFromCombo(ComboBoxTicketCategory) & ","
                strSQL &= " Changed=" & GetIDFromCombo(cbxAutoFixAction) & " "
                strSQL &= " WHERE AgentID=" & m_AgentID
                Try
                    g_Audit.AuditAction(Me.Tag.ToString() & "-" & Me.Text, AuditConst._Action.Edit, m_AgentID, objDB, GenerateUpdateBackup("Agents", m_AgentID, "AgentID", objDB))
                Catch ex As Exception

                End Try
                objDB.Execute(strSQL)

                If m_Groups.Trim(",") = "" Then
                    objDB.Execute("Delete From GroupDAgents Where AgentID=" & m_AgentID & ";")
                Else
                    objDB.Execute("Delete From GroupDAgents Where AgentID=" & m_AgentID & " and GroupID NOT IN (" & m_Groups.Trim(",") & ")")
                End If

                strSQL = Nothing
                If Me.exclusionsViewed Then
                    SaveDisableList()
                End If

        End Select

        FC = Nothing
        [iS] = Nothing
        MySender = Nothing
        btnSave.Enabled = False
        Me.Close()
    End Sub

    Private Function getInstalled(ByVal driveID As Integer) As String
        Dim returnVal As String = ""
        Select Case driveID
            Case 0
                returnVal = "Not Installed"
            Case 1
                returnVal = "Installed"
        End Select
        Return returnVal
    End Function
    Private Function getAlertStyle(ByVal alertStyle As Integer) As String
        Dim returnVal As String = ""
        Select Case alertStyle
            Case 0
                returnVal = "Not Repeated"
            Case 1
                returnVal = "Runs Repeated"
        End Select
        Return returnVal
    End Function

    Private Function getCheckAction(ByVal checkAction As Integer) As String
        Dim returnVal As String = ""
        Select Case checkAction
            Case 0
                returnVal = "Database Check"
            Case 1
                returnVal = "Ping Result"
            Case 2
                returnVal = "TCP"
            Case 3
                returnVal = "UDP"
            Case 4
                returnVal = "SNMP"
            Case 5
                returnVal = "Performance Counter"
        End Select
        Return returnVal
    End Function
    Private Function getComparor(ByVal comparor As Integer) As String
        Dim returnVal As String = ""
        Select Case comparor
            Case 1
                returnVal = "eq"
            Case 2
                returnVal = "ne"
            Case 3
                returnVal = "gt"
            Case 4
                returnVal = "lt"
            Case 5
                returnVal = "ct"
            Case 6
                returnVal = "at"
        End Select
        Return returnVal
    End Function
    Private Function getAlertAction(ByVal alertAction As Integer) As String
        Dim returnVal As String = ""
        Do While alertAction > 0
            Select Case alertAction And -alertAction
                Case (1 And alertAction)
                    returnVal &= "Raise Alert "
                    alertAction -= 1
                Case (2 And alertAction)
                    returnVal &= "Email "
                    alertAction -= 2
                Case (4 And alertAction)
                    returnVal &= "Pager "
                    alertAction -= 4
                Case (8 And alertAction)
                    returnVal &= "Voice "
                    alertAction -= 8
                Case (16 And alertAction)
                    returnVal &= "Fax "
                    alertAction -= 16
                Case (32 And alertAction)
                    returnVal &= "Print "
                    alertAction -= 32
                Case (64 And alertAction)
                    returnVal &= "File "
                    alertAction -= 64
                Case (128 And alertAction)
                    returnVal &= "Messenger "
                    alertAction -= 128
                Case (256 And alertAction)
                    returnVal &= "InstantMsg "
                    alertAction -= 256
                Case Else
                    Exit Do
            End Select
        Loop
        Return returnVal
    End Function

    Private Sub Form_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged, chkReverseQuery.CheckedChanged, dtpNextRunTime.ValueChanged, txtDataOUT.TextChanged, txtDataIN.TextChanged, cbxAlertStyle.TextChanged, cbxComparor.SelectedIndexChanged, cbxComparor.TextChanged, cbxComputers.TextChanged, chkNot.CheckedChanged, cbxLocations.TextChanged, cbxClients.TextChanged, lstGroups.SelectedIndexChanged, txtWhere.TextChanged, txtWhat.TextChanged, txtIDField.TextChanged,
        AlertTemplateSelector.AlertTemplateChanged, txtAlertMessageFailure.TextChanged, txtAlertMessage.TextChanged, txtSubjectSuccess.TextChanged, txtSubjectFailure.TextChanged
        If mLoading Then Exit Sub
        Try
            Changed = 1
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Add_Edit_Delete_Monitors) Then
                btnSave.Enabled = True
            End If
        Catch ex As Exception
            g_Logger.LogEventHandler("None", ex)
        End Try

    End Sub
    Private Sub DeselectText()
        Try
            Threading.Thread.Sleep(100)
            Me.cbxComputers.Select(0, 0)
            Me.txtAlertMessage.Select(0, 0)
            Me.cbxComparor.Select(0, 0)
            Me.cbxAlertStyle.Select(0, 0)
            Me.cbxLocations.Select(0, 0)
            Me.cbxClients.Select(0, 0)
            Me.txtWhere.Select(0, 0)
            Me.txtWhat.Select(0, 0)
            Me.BringToFront()
            Me.Focus()
            Me.Activate()
        Catch

        End Try
    End Sub
#Region "Controls"
#Region "Clients"


    Private Sub cbxClients_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbxClients.SelectedIndexChanged
        If mLoading Then Return

        Me.cbxLocations.Items.Clear()


        cbxLocations.Items.Add("Not Specified" & vbNullChar & "0")
        If Me.cbxClients.SelectedIndex > 0 Then
            Dim drs As DataRow() = objCache.RSLocations.Tables(0).Select("ClientID=" & GetIDFromCombo(sender))
            For Each dr As DataRow In drs
                Me.cbxLocations.Items.Add(dr("Name") & vbNullChar & CInt(dr("LocationID")))
            Next
            drs = Nothing
        End If

        Me.cbxLocations.SelectedIndex = 0
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Add_Edit_Delete_Monitors) Then
            btnSave.Enabled = True
        End If
    End Sub
#End Region
#Region "Locations"


    Private Sub cbxLocations_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbxLocations.SelectedIndexChanged
        If mLoading Then Return
        Me.cbxComputers.Items.Clear()
        Me.cbxComputers.Items.Add("Not Specified" & vbNullChar & "0")
        If cbxLocations.SelectedIndex > 0 Then

            Me.cbxComputers.Items.AddRange(objDB.GetValues("select Convert(concat(Name,CHAR(0),ComputerID) using utf8) from computers where locationid=" & GetIDFromCombo(cbxLocations) & " order by Name").ToArray)
        End If

        cbxComputers.SelectedIndex = 0
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Add_Edit_Delete_Monitors) Then
            btnSave.Enabled = True
        End If
    End Sub
#End Region

#Region "SQL"

    Private Sub txtWhere_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtWhere.SelectedIndexChanged
        If mLoading Then Return
        Try
            If txtWhere.Items.Contains(txtWhere.Text) Then
                txtWhat.Items.Clear()
                txtWhat.Items.AddRange(objDB.GetValues("Describe " & txtWhere.Text).ToArray)
            End If
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Add_Edit_Delete_Monitors) Then
                btnSave.Enabled = True
            End If
        Catch ex As Exception
            g_Logger.LogEventHandler("None", ex)
        End Try

    End Sub
#End Region
#End Region

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    Private Sub txtWhat_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtWhat.SelectedIndexChanged
        If mLoading Then Return
        Try
            If txtWhat.Items.Contains(txtWhat.Text) Then
                txtDataIN.Items.Clear()
                txtDataIN.Items.AddRange(objDB.GetValues("SELECT DISTINCT " & Me.txtWhat.Text & " FROM " & txtWhere.Text & " LIMIT 50;").ToArray)
            End If
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Add_Edit_Delete_Monitors) Then
                btnSave.Enabled = True
            End If
        Catch ex As Exception
            g_Logger.LogEventHandler("None", ex)
        End Try

    End Sub
    Private Sub chkDay1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDay1.CheckedChanged, chkDay2.CheckedChanged, chkDay3.CheckedChanged, chkDay4.CheckedChanged, chkDay5.CheckedChanged, chkDay6.CheckedChanged, chkDay7.CheckedChanged
        If mLoading Then Return
        Try
            txtDataOUT.Text = Regex.Replace(txtDataOUT.Text, "( AND)? DAYOFWEEK\(NOW\(\)\) NOT IN \([1234567,]*\)", "")
            If chkDay1.Checked = True And chkDay2.Checked = True And chkDay3.Checked = True And chkDay4.Checked = True And chkDay5.Checked = True And chkDay6.Checked = True And chkDay7.Checked = True Then
                Exit Sub
            End If
            If Me.txtDataOUT.Text.Length = 0 Then
                txtDataOUT.Text &= "1"
            End If


            txtDataOUT.Text &= " AND DAYOFWEEK(NOW()) NOT IN ("
            If chkDay1.Checked = False Then
                txtDataOUT.Text &= "1,"
            End If
            If chkDay2.Checked = False Then
                txtDataOUT.Text &= "2,"
            End If
            If chkDay3.Checked = False Then
                txtDataOUT.Text &= "3,"
            End If
            If chkDay4.Checked = False Then
                txtDataOUT.Text &= "4,"
            End If
            If chkDay5.Checked = False Then
                txtDataOUT.Text &= "5,"
            End If
            If chkDay6.Checked = False Then
                txtDataOUT.Text &= "6,"
            End If
            If chkDay7.Checked = False Then
                txtDataOUT.Text &= "7,"
            End If


            txtDataOUT.Text = txtDataOUT.Text.TrimEnd(",") & ")"

        Catch ex As Exception
            g_Logger.LogEventHandler("None", ex)
        End Try

    End Sub
    Private Sub chkOnline_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkOnline.CheckedChanged
        If mLoading Then Return

        txtDataOUT.Text = Regex.Replace(txtDataOUT.Text, "( AND)? Computers.LastContact > DATE_ADD\(NOW\(\)\,INTERVAL \-15 MINUTE\)", "")
        If chkOnline.Checked Then
            If Me.txtDataOUT.Text.Length > 1 Then
                txtDataOUT.Text &= " AND"
            End If
            txtDataOUT.Text &= " Computers.LastContact > DATE_ADD(NOW(),INTERVAL -15 MINUTE)"
        End If
    End Sub
    Private Sub chkEventLog24_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkEventLog24.CheckedChanged
        If mLoading Then Return
        txtDataOUT.Text = Regex.Replace(txtDataOUT.Text, "( AND)? STR_TO_DATE\(eventlogs.TimeGen \,\'\%m\/\%d\/\%Y \%H\:\%i\:\%S\'\) \> DATE_ADD\(NOW\(\)\,INTERVAL \-1 DAY\)", "")
        If chkEventLog24.Checked Then
            If Me.txtDataOUT.Text.Length > 1 Then
                txtDataOUT.Text &= " AND"
            End If
            txtDataOUT.Text &= " STR_TO_DATE(eventlogs.TimeGen ,'%m/%d/%Y %H:%i:%S') > DATE_ADD(NOW(),INTERVAL -1 DAY)"
        End If
    End Sub
    Private Sub btnExport_Click(sender As System.Object, e As System.EventArgs) Handles btnExport.Click
        Try
            Dim fp As String = saveFile("SQL File|*.sql|EvvaLin Expansion|*.xml", "")
            If fp.Length > 0 Then
                If fp.ToLower.EndsWith(".xml") Then
                    Dim expac As _Expansion
                    expac = New _Expansion
                    expac.Name = "EvvaLin Monitor Expansion"
                    expac.Filename = fp
                    expac.Extra = New ArrayList
                    expac.Type = modExpansion._ExpansionType.Monitor
                    buildExpansion(expac, m_AgentID.ToString)

                Else
                    objDB.ExportTable("Agents", "AgentID", m_AgentID.ToString(), True, fp, False, "", "", "", "")
                End If
                MessageBox.Show("Export successful", "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            fp = Nothing
        Catch ex As Exception
            g_Logger.LogEventHandler("None", ex)
            MessageBox.Show("Export failed: " & ex.Message, "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmDAgents_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.F5
                    RefreshTabs(True)
                Case Keys.F7
                    If Not g_SpellCheck Is Nothing Then
                        g_SpellCheck.SpellCheck(Me)
                    End If
                Case Keys.F8
                    Me.btnClose.PerformClick()
                Case Keys.F6
                    Me.btnSave.PerformClick()
                Case Keys.F12
                    Search(Me)
                Case Keys.F1
                    OpenHelp(Me.Name)
                Case Keys.F2
                    If Me.ActiveControl.Name = "txtAlertMessage" Or Me.ActiveControl.Name = "txtAlertMessageFailure" Then
                        ShowReplacements(Me, "", 0, -2, Nothing)
                    End If
                Case Keys.F3

                Case Keys.F4

                Case Keys.F9

                Case Keys.F10

                Case Keys.F11

            End Select
        Catch

        End Try


    End Sub


    Private Sub cbxAlertStyle_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbxAlertStyle.SelectedIndexChanged
        If cbxAlertStyle.SelectedIndex = 0 Then
            lblSendFailAfterSuccess.Visible = True
            lblNormalMonitor.Visible = False
            gbxDaysOfWeek.Visible = False
            gbxConditions.Visible = False
        Else
            lblSendFailAfterSuccess.Visible = False
            lblNormalMonitor.Visible = True
            gbxDaysOfWeek.Visible = True
            gbxConditions.Visible = True
        End If
        If mLoading Then Exit Sub
        Try
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Add_Edit_Delete_Monitors) Then
                btnSave.Enabled = True
            End If
        Catch

        End Try
    End Sub

    Private Sub cbxAutoFixAction_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbxAutoFixAction.SelectedIndexChanged, cbxInterval.TextChanged, cbxReportCategory.SelectedIndexChanged, txtDataIN.SelectedIndexChanged, ComboBoxTicketCategory.SelectedIndexChanged, cbxComputers.SelectedIndexChanged
        If mLoading Then Return
        Try
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Add_Edit_Delete_Monitors) Then
                btnSave.Enabled = True
            End If
        Catch

        End Try
    End Sub
End Class
