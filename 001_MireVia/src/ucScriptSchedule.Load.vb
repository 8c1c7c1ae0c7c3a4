Imports EvvaLin.Interfaces

' Loads a schedule into the editor (the reverse of GetSQL): the script and target lists, then the
' fields of the schedule row, or the defaults of a new schedule.
Partial Public Class ucScriptSchedule

    ''' <summary>
    ''' What the schedule targets; GetSQL's mStyle takes the same numbers.
    ''' </summary>
    Public Enum ScheduleTypes
        Computer = 1
        Client = 2
        Location = 3
        Group = 4
        NetDevice = 5
        Contact = 6
    End Enum

    ''' <summary>
    ''' row: the schedule's DataRow (Nothing for a new one); scheduleType and id: the target;
    ''' standAlone: scheduledscripts (True) or groupscripts (False); itemId: the schedule's id
    ''' (0 new); scriptId: the script to preselect; multiple: more than one target was chosen (the
    ''' target list is then not offered); scriptsFilter: the ScriptTypes the script list offers
    ''' (-1 all).
    ''' </summary>
    Public Shadows Sub Load(ByVal row As Object, ByVal scheduleType As ScheduleTypes, ByVal id As Integer, ByVal standAlone As Boolean,
                            ByVal itemId As Integer, ByVal scriptId As Integer, ByVal multiple As Boolean, ByVal scriptsFilter As Integer)
        mStyle = scheduleType
        m_ID = id
        mStandAlone = standAlone
        mItemID = itemId
        mScriptID = scriptId

        Dim dr As DataRow = TryCast(row, DataRow)
        If dr IsNot Nothing AndAlso mScriptID = 0 AndAlso dr.Table.Columns.Contains("ScriptID") Then mScriptID = CInt(dr("ScriptID"))

        FillCombo(cbxScriptID, ScriptListSql(scriptsFilter), "", mScriptID)
        FillCombo(cbxWakeScript, "SELECT ScriptName, ScriptID FROM lt_scripts ORDER BY ScriptName", "None", FieldInt(dr, "WakeScript"))
        FillCombo(cbxSearchID, "SELECT Name, SensID FROM sensorchecks WHERE querytype=3 ORDER BY Name", "All", FieldInt(dr, "SearchID"))

        ' The target list of the schedule's type, with the target selected.
        cbxComputerID.Visible = False : cbxClientID.Visible = False : cbxLocationID.Visible = False : cbxGroupID.Visible = False
        Select Case scheduleType
            Case ScheduleTypes.Computer, ScheduleTypes.NetDevice
                FillCombo(cbxComputerID, "SELECT Name, ComputerID FROM computers ORDER BY Name", "", id)
                cbxComputerID.Visible = Not multiple
            Case ScheduleTypes.Client
                FillCombo(cbxClientID, "SELECT Name, ClientID FROM clients ORDER BY Name", "", id)
                cbxClientID.Visible = Not multiple
            Case ScheduleTypes.Location
                FillCombo(cbxLocationID, "SELECT Name, LocationID FROM locations ORDER BY Name", "", id)
                cbxLocationID.Visible = Not multiple
            Case ScheduleTypes.Group
                FillCombo(cbxGroupID, "SELECT Name, GroupID FROM mastergroups ORDER BY Name", "", id)
                cbxGroupID.Visible = Not multiple
        End Select

        ' Schedule fields; a new schedule runs once, now.
        Dim startDate As Date = FieldDate(dr, "EffectiveStartDate", Now)
        Dim runTime As Date = FieldDate(dr, If(dr IsNot Nothing AndAlso dr.Table.Columns.Contains("NextRun"), "NextRun", "RunTime"), Now)
        For Each dtp As DateTimePicker In New DateTimePicker() {dtpOnceDate, dtpMinDate, dtpHourDate, dtpDayDate, dtpWeekDate, dtpMonthDate}
            dtp.Value = startDate
        Next
        For Each dtp As DateTimePicker In New DateTimePicker() {dtpOnceTime, dtpMinTime, dtpHourTime, dtpDayTime, dtpWeekTime, dtpMonthTime}
            dtp.Value = runTime
        Next

        Dim interval As Integer = FieldInt(dr, "Interval")
        Dim weeks As Integer = FieldInt(dr, "ScheduleWeekofMonth")
        Dim days As Integer = FieldInt(dr, "ScheduleDayofWeek")
        Dim excluded As Boolean = dr IsNot Nothing AndAlso dr.Table.Columns.Contains("ExcludeTimeStart") AndAlso Not dr.IsNull("ExcludeTimeStart")
        chkMinuteExclusionEnable.Checked = False
        chkHourExclusion.Checked = False
        Select Case FieldInt(dr, "ScheduleType")
            Case 2
                rbSMinute.Checked = True
                txtMinutes.Text = interval.ToString
                chkMinuteExclusionEnable.Checked = excluded
                If excluded Then dtpMinExcludeStart.Value = CDate(dr("ExcludeTimeStart")) : dtpMinExcludeEnd.Value = CDate(dr("ExcludeTimeEnd"))
            Case 3
                rbSHourly.Checked = True
                txtHours.Text = interval.ToString
                chkHourExclusion.Checked = excluded
                If excluded Then dtpHourExcludeStart.Value = CDate(dr("ExcludeTimeStart")) : dtpHourExcludeEnd.Value = CDate(dr("ExcludeTimeEnd"))
            Case 4
                rbSDaily.Checked = True
                txtDays.Text = interval.ToString
                SetBits(pnlDayDayList, days)
                cbxDayRepeatType.SelectedIndex = Math.Min(FieldInt(dr, "RepeatType"), cbxDayRepeatType.Items.Count - 1)
                txtDayRepeat.Text = FieldInt(dr, "RepeatAmount").ToString
                txtDayRepeatStop.Text = FieldInt(dr, "RepeatStopAfter").ToString
            Case 5
                rbSWeekly.Checked = True
                SetBits(pnlWeekWeekList, weeks)
                SetBits(pnlWeekDayList, days)
            Case 6
                rbSMonthly.Checked = True
                txtMonths.Text = interval.ToString
                txtMonthDay.Text = weeks.ToString
            Case Else
                rbSNow.Checked = True
        End Select

        ' Run options.
        chkIncludeSubgroups.Checked = FieldInt(dr, "IncludeSubGroups") = 1
        chkDisabled.Checked = FieldInt(dr, "Disabled") = 1
        chkSkipOffline.Checked = FieldInt(dr, "SkipOffline") = 1
        chkOfflineOnly.Checked = FieldInt(dr, "OfflineOnly") = 1
        chkWakeOffline.Checked = FieldInt(dr, "WakeOffline") = 1
        chkDisableTimezone.Checked = FieldInt(dr, "DisableTimeZone") = 1
        chkProbeScript.Checked = FieldInt(dr, "RunScriptOnProbe") = 1
        chkEffectiveOccurences.Checked = FieldInt(dr, "EffectiveOccurrences") > 0
        txtEffectiveOccurences.Text = FieldInt(dr, "EffectiveOccurrences").ToString
        chkEffectiveEndDate.Checked = dr IsNot Nothing AndAlso dr.Table.Columns.Contains("EffectiveEndDate") AndAlso Not dr.IsNull("EffectiveEndDate")
        If chkEffectiveEndDate.Checked Then dtpEffectiveEndDate.Value = CDate(dr("EffectiveEndDate"))
        SetIndex(cbxDistributeType, FieldInt(dr, "DistributionWindowType") - 1)
        txtDistributeAmount.Text = FieldInt(dr, "DistributionWindowAmount").ToString
        ' Priority is stored one above the list index; a new schedule takes the middle entry.
        SetIndex(cbxPriority, If(dr Is Nothing, cbxPriority.Items.Count \ 2, FieldInt(dr, "Priority") - 1))
        txtParameters.Text = If(dr IsNot Nothing AndAlso dr.Table.Columns.Contains("Parameters"), dr("Parameters").ToString, "")
    End Sub

    ' Scripts the list offers: computer scripts exclude the contact (128) and network device (64) ones.
    Private Shared Function ScriptListSql(ByVal scriptsFilter As Integer) As String
        Select Case scriptsFilter
            Case 128
                Return "SELECT ScriptName, ScriptID FROM lt_scripts WHERE (ScriptFlags & 128) = 128 ORDER BY ScriptName"
            Case 64
                Return "SELECT ScriptName, ScriptID FROM lt_scripts WHERE (ScriptFlags & 64) = 64 ORDER BY ScriptName"
            Case -1
                Return "SELECT ScriptName, ScriptID FROM lt_scripts ORDER BY ScriptName"
            Case Else
                Return "SELECT ScriptName, ScriptID FROM lt_scripts WHERE (ScriptFlags & 128) <> 128 AND (ScriptFlags & 64) <> 64 ORDER BY ScriptName"
        End Select
    End Function

    ' Fills a combo with "name" & Chr(0) & "id" items (GetIDFromCombo's form) and selects the id.
    Private Sub FillCombo(ByVal combo As ComboBox, ByVal sql As String, ByVal noneText As String, ByVal selectedId As Integer)
        combo.BeginUpdate()
        combo.Items.Clear()
        If noneText <> "" Then combo.Items.Add(noneText & vbNullChar & "0")
        Dim ds As DataSet = objdbfrm.ExecuteDataTable(sql)
        If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
            For Each r As DataRow In ds.Tables(0).Rows
                combo.Items.Add(r(0).ToString & vbNullChar & r(1).ToString)
            Next
        End If
        combo.EndUpdate()
        combo.SelectedIndex = FindInCombo(combo, selectedId, If(combo.Items.Count > 0, 0, -1))
    End Sub

    ' Checks the check boxes of a panel whose Tag bit is set in value.
    Private Shared Sub SetBits(ByVal pnl As Control, ByVal value As Integer)
        For Each c As Control In pnl.Controls
            Dim chk As CheckBox = TryCast(c, CheckBox)
            If chk IsNot Nothing AndAlso chk.Tag IsNot Nothing Then chk.Checked = (value And CInt(2 ^ CInt(chk.Tag))) <> 0
        Next
    End Sub

    Private Shared Sub SetIndex(ByVal combo As ComboBox, ByVal index As Integer)
        If combo.Items.Count = 0 Then Return
        combo.SelectedIndex = Math.Max(0, Math.Min(index, combo.Items.Count - 1))
    End Sub

    Private Shared Function FieldInt(ByVal dr As DataRow, ByVal name As String) As Integer
        If dr Is Nothing OrElse Not dr.Table.Columns.Contains(name) OrElse dr.IsNull(name) Then Return 0
        ' The TINYINT(1) flags (IncludeSubGroups, RunScriptOnProbe ...) come back as Boolean: True is 1.
        If TypeOf dr(name) Is Boolean Then Return If(CBool(dr(name)), 1, 0)
        Dim v As Integer
        Integer.TryParse(dr(name).ToString, v)
        Return v
    End Function

    Private Shared Function FieldDate(ByVal dr As DataRow, ByVal name As String, ByVal fallback As Date) As Date
        If dr Is Nothing OrElse Not dr.Table.Columns.Contains(name) OrElse dr.IsNull(name) Then Return fallback
        Dim v As Date
        If Date.TryParse(dr(name).ToString, v) Then Return v
        Return fallback
    End Function

End Class
