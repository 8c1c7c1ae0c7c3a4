Partial Public Class ucScriptSchedule
    Inherits UserControl

    Public Function GetSQL(Optional ByVal Params As String = "") As String
        Dim sql As String = ""
        If Not Params = "" Then txtParameters.Text = Params
        If mScriptID = 0 Then
            mScriptID = GetIDFromCombo(cbxScriptID)
        Else
            If GetIDFromCombo(cbxScriptID) > 0 Then mScriptID = GetIDFromCombo(cbxScriptID)
        End If
        If mScriptID = 0 Then Return ""
        If mStandAlone Then
            If mItemID > 0 Then
                sql = "Update scheduledscripts SET "
                sql &= "ScriptID=" & CheckString(mScriptID.ToString, ",", True)
                Select Case mStyle
                    Case ScheduleTypes.Computer, ScheduleTypes.NetDevice
                        sql &= "ClientID=0,"
                        sql &= "LocationID=0,"
                        sql &= "ComputerID=" & CheckString(GetIDFromCombo(cbxComputerID).ToString, ",", True)
                        sql &= "GroupID=0,"
                        sql &= "IncludeSubGroups=0,"
                        sql &= "SearchID=" & CheckString(GetIDFromCombo(cbxSearchID).ToString, ",", True)
                    Case ScheduleTypes.Client
                        sql &= "ClientID=" & CheckString(GetIDFromCombo(cbxClientID).ToString, ",", True)
                        sql &= "LocationID=0,"
                        sql &= "ComputerID=0,"
                        sql &= "GroupID=0,"
                        sql &= "IncludeSubGroups=0,"
                        sql &= "SearchID=" & CheckString(GetIDFromCombo(cbxSearchID).ToString, ",", True)
                    Case ScheduleTypes.Location
                        sql &= "ClientID=0,"
                        sql &= "LocationID=" & CheckString(GetIDFromCombo(cbxLocationID).ToString, ",", True)
                        sql &= "ComputerID=0,"
                        sql &= "GroupID=0,"
                        sql &= "IncludeSubGroups=0,"
                        sql &= "SearchID=" & CheckString(GetIDFromCombo(cbxSearchID).ToString, ",", True)
                    Case ScheduleTypes.Group
                        sql &= "ClientID=0,"
                        sql &= "LocationID=0,"
                        sql &= "ComputerID=0,"
                        sql &= "GroupID=" & CheckString(GetIDFromCombo(cbxGroupID).ToString, ",", True)
                        sql &= "IncludeSubGroups=" & CheckString(IIf(chkIncludeSubgroups.Checked, "1", "0").ToString, ",", True)
                        sql &= "SearchID=" & CheckString(GetIDFromCombo(cbxSearchID).ToString, ",", True)
                    Case ScheduleTypes.Contact
                        sql &= "ClientID=0,"
                        sql &= "LocationID=0,"
                        sql &= "ComputerID=0,"
                        sql &= "GroupID=0,"
                        sql &= "IncludeSubGroups=0,"
                        sql &= "SearchID=" & CheckString(GetIDFromCombo(cbxSearchID).ToString, ",", True)
                End Select
                sql &= "Disabled=" & CheckString(IIf(chkDisabled.Checked, "1", "0").ToString, ",", True)
                If chkEffectiveEndDate.Checked Then
                    sql &= "EffectiveEndDate=" & CheckString(dtpEffectiveEndDate.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                Else
                    sql &= "EffectiveEndDate=NULL,"
                End If
                If chkEffectiveOccurences.Checked Then
                    sql &= "EffectiveOccurrences=" & CheckString(txtEffectiveOccurences.Text, ",", True)
                Else
                    sql &= "EffectiveOccurrences=0,"
                End If
                sql &= "DistributionWindowType=" & CheckString((cbxDistributeType.SelectedIndex + 1).ToString, ",", True)
                sql &= "DistributionWindowAmount=" & CheckString(txtDistributeAmount.Text, ",", True)
                Select Case True
                    Case rbSNow.Checked
                        sql &= "EffectiveStartDate=" & CheckString(dtpOnceDate.Value.ToString("yyyy-MM-dd"), ",", True)
                        sql &= "NextRun=" & CheckString(ToServerDate(dtpOnceTime.Value).ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        sql &= "ScheduleType='1',"
                        sql &= "ExcludeTimeStart=NULL,"
                        sql &= "ExcludeTimeEnd=NULL,"
                        sql &= "`Interval`=0,"
                        sql &= "ScheduleWeekofMonth=0,"
                        sql &= "ScheduleDayofWeek=0,"
                        sql &= "RepeatType=0,"
                        sql &= "RepeatAmount=0,"
                        sql &= "RepeatStopAfter=0,"
                        sql &= "NextSchedule=NULL,"
                    Case rbSMinute.Checked
                        sql &= "EffectiveStartDate=" & CheckString(dtpMinDate.Value.ToString("yyyy-MM-dd"), ",", True)
                        sql &= "NextRun=" & CheckString(dtpMinTime.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        sql &= "ScheduleType='2',"
                        If chkMinuteExclusionEnable.Checked Then
                            sql &= "ExcludeTimeStart=" & CheckString(dtpMinExcludeStart.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                            sql &= "ExcludeTimeEnd=" & CheckString(dtpMinExcludeEnd.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        Else
                            sql &= "ExcludeTimeStart=NULL,"
                            sql &= "ExcludeTimeEnd=NULL,"
                        End If
                        sql &= "`Interval`=" & CheckString(txtMinutes.Text, ",", True)
                        sql &= "ScheduleWeekofMonth=0,"
                        sql &= "ScheduleDayofWeek=0,"
                        sql &= "RepeatType=0,"
                        sql &= "RepeatAmount=0,"
                        sql &= "RepeatStopAfter=0,"
                        sql &= "NextSchedule=NULL,"
                    Case rbSHourly.Checked
                        sql &= "EffectiveStartDate=" & CheckString(dtpHourDate.Value.ToString("yyyy-MM-dd"), ",", True)
                        sql &= "NextRun=" & CheckString(dtpHourTime.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        sql &= "ScheduleType='3',"
                        If chkHourExclusion.Checked Then
                            sql &= "ExcludeTimeStart=" & CheckString(dtpHourExcludeStart.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                            sql &= "ExcludeTimeEnd=" & CheckString(dtpHourExcludeEnd.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        Else
                            sql &= "ExcludeTimeStart=NULL,"
                            sql &= "ExcludeTimeEnd=NULL,"
                        End If
                        sql &= "`Interval`=" & CheckString(txtHours.Text, ",", True)
                        sql &= "ScheduleWeekofMonth=0,"
                        sql &= "ScheduleDayofWeek=0,"
                        sql &= "RepeatType=0,"
                        sql &= "RepeatAmount=0,"
                        sql &= "RepeatStopAfter=0,"
                        sql &= "NextSchedule=NULL,"
                    Case rbSDaily.Checked
                        sql &= "EffectiveStartDate=" & CheckString(dtpDayDate.Value.ToString("yyyy-MM-dd"), ",", True)
                        sql &= "NextRun=" & CheckString(dtpDayTime.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        sql &= "ScheduleType='4',"
                        sql &= "ExcludeTimeStart=NULL,"
                        sql &= "ExcludeTimeEnd=NULL,"
                        sql &= "`Interval`=" & CheckString(txtDays.Text, ",", True)
                        sql &= "ScheduleWeekofMonth=0,"
                        Dim days As Integer
                        For Each thischeck As CheckBox In pnlDayDayList.Controls
                            If thischeck.Checked Then days += CInt(2 ^ CInt(thischeck.Tag))
                        Next
                        sql &= "ScheduleDayofWeek=" & CheckString(days.ToString, ",", True)
                        sql &= "RepeatType=" & CheckString(cbxDayRepeatType.SelectedIndex.ToString, ",", True)
                        sql &= "RepeatAmount=" & CheckString(txtDayRepeat.Text, ",", True)
                        sql &= "RepeatStopAfter=" & CheckString(txtDayRepeatStop.Text, ",", True)
                        sql &= "NextSchedule=NULL,"
                    Case rbSWeekly.Checked
                        sql &= "EffectiveStartDate=" & CheckString(dtpWeekDate.Value.ToString("yyyy-MM-dd"), ",", True)
                        sql &= "NextRun=" & CheckString(dtpWeekTime.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        sql &= "ScheduleType='5',"
                        sql &= "ExcludeTimeStart=NULL,"
                        sql &= "ExcludeTimeEnd=NULL,"
                        sql &= "`Interval`=0,"
                        Dim weeks As Integer = 0
                        For Each thischeck As CheckBox In pnlWeekWeekList.Controls
                            If thischeck.Checked Then weeks += CInt(2 ^ CInt(thischeck.Tag))
                        Next
                        sql &= "ScheduleWeekofMonth=" & CheckString(weeks.ToString, ",", True)
                        Dim days As Integer = 0
                        For Each thischeck As CheckBox In pnlWeekDayList.Controls
                            If thischeck.Checked Then days += CInt(2 ^ CInt(thischeck.Tag))
                        Next
                        sql &= "ScheduleDayofWeek=" & CheckString(days.ToString, ",", True)
                        sql &= "RepeatType=0,"
                        sql &= "RepeatAmount=0,"
                        sql &= "RepeatStopAfter=0,"
                        sql &= "NextSchedule=NULL,"
                    Case rbSMonthly.Checked
                        sql &= "EffectiveStartDate=" & CheckString(dtpMonthDate.Value.ToString("yyyy-MM-dd"), ",", True)
                        sql &= "NextRun=" & CheckString(dtpMonthTime.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        sql &= "ScheduleType='6',"
                        sql &= "ExcludeTimeStart=NULL,"
                        sql &= "ExcludeTimeEnd=NULL,"
                        sql &= "`Interval`=" & CheckString(txtMonths.Text, ",", True)
                        sql &= "ScheduleWeekofMonth=" & CheckString(txtMonthDay.Text, ",", True)
                        sql &= "ScheduleDayofWeek=0,"
                        sql &= "RepeatType=0,"
                        sql &= "RepeatAmount=0,"
                        sql &= "RepeatStopAfter=0,"
                        sql &= "NextSchedule=NULL,"
                End Select


                sql &= "SkipOffline=" & CheckString(IIf(chkSkipOffline.Checked, "1", "0").ToString, ",", True)
                sql &= "OfflineOnly=" & CheckString(IIf(chkOfflineOnly.Checked, "1", "0").ToString, ",", True)
                sql &= "WakeOffline=" & CheckString(IIf(chkWakeOffline.Checked, "1", "0").ToString, ",", True)
                sql &= "WakeScript=" & CheckString(GetIDFromCombo(cbxWakeScript).ToString, ",", True)
                sql &= "DisableTimezone=" & CheckString(IIf(chkDisableTimezone.Checked, "1", "0").ToString, ",", True)
                sql &= "RunScriptonProbe=" & CheckString(IIf(chkProbeScript.Checked, "1", "0").ToString, ",", True)
                sql &= "Parameters=" & CheckString(txtParameters.Text, ",", True)
                sql &= "Last_User=User(),Last_Date=Now(),TimeZoneAdd=0,"
                sql &= "Priority=" & CheckString((cbxPriority.SelectedIndex + 1).ToString, " ", True)
                sql &= "Where ScheduledID=" & mItemID.ToString
            Else
                sql = "Insert Into scheduledscripts (ScriptID,ClientID,LocationID,ComputerID,GroupID,IncludeSubGroups,SearchID,Disabled,EffectiveEndDate,"
                sql &= "EffectiveOccurrences,DistributionWindowType,DistributionWindowAmount,EffectiveStartDate,NextRun,ScheduleType,"
                sql &= "ExcludeTimeStart,ExcludeTimeEnd,`Interval`,ScheduleWeekofMonth,ScheduleDayofWeek,RepeatType,RepeatAmount,RepeatStopAfter,NextSchedule,SkipOffline,OfflineOnly,"
                sql &= "WakeOffline,WakeScript,DisableTimezone,RunScriptonProbe,Parameters,Priority,TimeZoneAdd,Last_User,Last_Date) Values("
                sql &= CheckString(mScriptID.ToString, ",", True)
                Select Case mStyle
                    Case ScheduleTypes.Computer, ScheduleTypes.NetDevice
                        sql &= "0,"
                        sql &= "0,"
                        sql &= CheckString(GetIDFromCombo(cbxComputerID).ToString, ",", True)
                        sql &= "0,"
                        sql &= "0,"
                        sql &= CheckString(GetIDFromCombo(cbxSearchID).ToString, ",", True)
                    Case ScheduleTypes.Client
                        sql &= CheckString(GetIDFromCombo(cbxClientID).ToString, ",", True)
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= CheckString(GetIDFromCombo(cbxSearchID).ToString, ",", True)
                    Case ScheduleTypes.Location
                        sql &= "0,"
                        sql &= CheckString(GetIDFromCombo(cbxLocationID).ToString, ",", True)
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= CheckString(GetIDFromCombo(cbxSearchID).ToString, ",", True)
                    Case ScheduleTypes.Group
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= CheckString(GetIDFromCombo(cbxGroupID).ToString, ",", True)
                        sql &= CheckString(IIf(chkIncludeSubgroups.Checked, "1", "0").ToString, ",", True)
                        sql &= CheckString(GetIDFromCombo(cbxSearchID).ToString, ",", True)
                        Dim groupPrefix As String = "GroupID=" & GetIDFromCombo(cbxGroupID).ToString & "|"
                        If Not txtParameters.Text.StartsWith(groupPrefix) Then txtParameters.Text = groupPrefix & txtParameters.Text
                    Case ScheduleTypes.Contact
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= CheckString(GetIDFromCombo(cbxSearchID).ToString, ",", True)
                End Select
                sql &= CheckString(IIf(chkDisabled.Checked, "1", "0").ToString, ",", True)
                If chkEffectiveEndDate.Checked Then
                    sql &= CheckString(dtpEffectiveEndDate.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                Else
                    sql &= "NULL,"
                End If
                If chkEffectiveOccurences.Checked Then
                    sql &= CheckString(txtEffectiveOccurences.Text, ",", True)
                Else
                    sql &= "0,"
                End If
                sql &= CheckString((cbxDistributeType.SelectedIndex + 1).ToString, ",", True)
                sql &= CheckString(txtDistributeAmount.Text, ",", True)
                Select Case True
                    Case rbSNow.Checked
                        sql &= CheckString(dtpOnceDate.Value.ToString("yyyy-MM-dd"), ",", True)
                        sql &= CheckString(dtpOnceTime.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        sql &= "1,"
                        sql &= "NULL,"
                        sql &= "NULL,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= CheckString(New DateTime(CDate(dtpOnceDate.Value).Year, CDate(dtpOnceDate.Value).Month, CDate(dtpOnceDate.Value).Day, CDate(dtpOnceTime.Value).Hour, CDate(dtpOnceTime.Value).Minute, 0).ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                    Case rbSMinute.Checked
                        sql &= CheckString(dtpMinDate.Value.ToString("yyyy-MM-dd"), ",", True)
                        sql &= CheckString(dtpMinTime.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        sql &= "2,"
                        If chkMinuteExclusionEnable.Checked Then
                            sql &= CheckString(dtpMinExcludeStart.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                            sql &= CheckString(dtpMinExcludeEnd.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        Else
                            sql &= "NULL,"
                            sql &= "NULL,"
                        End If
                        sql &= CheckString(txtMinutes.Text, ",", True)
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "NULL,"
                    Case rbSHourly.Checked
                        sql &= CheckString(dtpHourDate.Value.ToString("yyyy-MM-dd"), ",", True)
                        sql &= CheckString(dtpHourTime.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        sql &= "3,"
                        If chkHourExclusion.Checked Then
                            sql &= CheckString(dtpHourExcludeStart.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                            sql &= CheckString(dtpHourExcludeEnd.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        Else
                            sql &= "NULL,"
                            sql &= "NULL,"
                        End If
                        sql &= CheckString(txtHours.Text, ",", True)
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "NULL,"
                    Case rbSDaily.Checked
                        sql &= CheckString(dtpDayDate.Value.ToString("yyyy-MM-dd"), ",", True)
                        sql &= CheckString(dtpDayTime.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        sql &= "4,"
                        sql &= "NULL,"
                        sql &= "NULL,"
                        sql &= CheckString(txtDays.Text, ",", True)
                        sql &= "0,"
                        Dim days As Integer
                        For Each thischeck As CheckBox In pnlDayDayList.Controls
                            If thischeck.Checked Then days += CInt(2 ^ CInt(thischeck.Tag))
                        Next
                        sql &= CheckString(days.ToString, ",", True)
                        sql &= CheckString(cbxDayRepeatType.SelectedIndex.ToString, ",", True)
                        sql &= CheckString(txtDayRepeat.Text, ",", True)
                        sql &= CheckString(txtDayRepeatStop.Text, ",", True)
                        sql &= "NULL,"
                    Case rbSWeekly.Checked
                        sql &= CheckString(dtpWeekDate.Value.ToString("yyyy-MM-dd"), ",", True)
                        sql &= CheckString(dtpWeekTime.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        sql &= "5,"
                        sql &= "NULL,"
                        sql &= "NULL,"
                        sql &= "0,"
                        Dim weeks As Integer
                        For Each thischeck As CheckBox In pnlWeekWeekList.Controls
                            If thischeck.Checked Then weeks += CInt(2 ^ CInt(thischeck.Tag))
                        Next
                        sql &= CheckString(weeks.ToString, ",", True)
                        Dim days As Integer
                        For Each thischeck As CheckBox In pnlWeekDayList.Controls
                            If thischeck.Checked Then days += CInt(2 ^ CInt(thischeck.Tag))
                        Next
                        sql &= CheckString(days.ToString, ",", True)
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "NULL,"
                    Case rbSMonthly.Checked
                        sql &= CheckString(dtpMonthDate.Value.ToString("yyyy-MM-dd"), ",", True)
                        sql &= CheckString(dtpMonthTime.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        sql &= "6,"
                        sql &= "NULL,"
                        sql &= "NULL,"
                        sql &= CheckString(txtMonths.Text, ",", True)
                        sql &= CheckString(txtMonthDay.Text, ",", True)
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "NULL,"
                End Select


                sql &= CheckString(IIf(chkSkipOffline.Checked, "1", "0").ToString, ",", True)
                sql &= CheckString(IIf(chkOfflineOnly.Checked, "1", "0").ToString, ",", True)
                sql &= CheckString(IIf(chkWakeOffline.Checked, "1", "0").ToString, ",", True)
                sql &= CheckString(GetIDFromCombo(cbxWakeScript).ToString, ",", True)
                sql &= CheckString(IIf(chkDisableTimezone.Checked, "1", "0").ToString, ",", True)
                sql &= CheckString(IIf(chkProbeScript.Checked, "1", "0").ToString, ",", True)
                sql &= CheckString(txtParameters.Text, ",", True)
                sql &= CheckString((cbxPriority.SelectedIndex + 1).ToString, ",", True)
                sql &= CheckString("0", ",User(),Now());", True)
            End If
        Else
            If mItemID > 0 Then
                sql = "Update groupscripts SET "
                sql &= "ScriptID=" & CheckString(mScriptID.ToString, ",", True)
                sql &= "GroupID=" & CheckString(m_ID.ToString, ",", True)
                sql &= "IncludeSubGroups=" & CheckString(IIf(chkIncludeSubgroups.Checked, "1", "0").ToString, ",", True)
                sql &= "SearchID=" & CheckString(GetIDFromCombo(cbxSearchID).ToString, ",", True)
                sql &= "DistributionWindowType=" & CheckString((cbxDistributeType.SelectedIndex + 1).ToString, ",", True)
                sql &= "DistributionWindowAmount=" & CheckString(txtDistributeAmount.Text, ",", True)
                Select Case True
                    Case rbSNow.Checked
                        sql &= "EffectiveStartDate=" & CheckString(dtpOnceDate.Value.ToString("yyyy-MM-dd"), ",", True)
                        sql &= "RunTime=" & CheckString(dtpOnceTime.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        sql &= "ScheduleType=1,"
                        sql &= "ExcludeTimeStart=NULL,"
                        sql &= "ExcludeTimeEnd=NULL,"
                        sql &= "`Interval`=0,"
                        sql &= "ScheduleWeekofMonth=0,"
                        sql &= "ScheduleDayofWeek=0,"
                        sql &= "RepeatType=0,"
                        sql &= "RepeatAmount=0,"
                        sql &= "RepeatStopAfter=0,"
                    Case rbSMinute.Checked
                        sql &= "EffectiveStartDate=" & CheckString(dtpMinDate.Value.ToString("yyyy-MM-dd"), ",", True)
                        sql &= "RunTime=" & CheckString(dtpMinTime.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        sql &= "ScheduleType=2,"
                        If chkMinuteExclusionEnable.Checked Then
                            sql &= "ExcludeTimeStart=" & CheckString(dtpMinExcludeStart.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                            sql &= "ExcludeTimeEnd=" & CheckString(dtpMinExcludeEnd.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        Else
                            sql &= "ExcludeTimeStart=NULL,"
                            sql &= "ExcludeTimeEnd=NULL,"
                        End If
                        sql &= "`Interval`=" & CheckString(txtMinutes.Text, ",", True)
                        sql &= "ScheduleWeekofMonth=0,"
                        sql &= "ScheduleDayofWeek=0,"
                        sql &= "RepeatType=0,"
                        sql &= "RepeatAmount=0,"
                        sql &= "RepeatStopAfter=0,"
                    Case rbSHourly.Checked
                        sql &= "EffectiveStartDate=" & CheckString(dtpHourDate.Value.ToString("yyyy-MM-dd"), ",", True)
                        sql &= "RunTime=" & CheckString(dtpHourTime.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        sql &= "ScheduleType=3,"
                        If chkHourExclusion.Checked Then
                            sql &= "ExcludeTimeStart=" & CheckString(dtpHourExcludeStart.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                            sql &= "ExcludeTimeEnd=" & CheckString(dtpHourExcludeEnd.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        Else
                            sql &= "ExcludeTimeStart=NULL,"
                            sql &= "ExcludeTimeEnd=NULL,"
                        End If
                        sql &= "`Interval`=" & CheckString(txtHours.Text, ",", True)
                        sql &= "ScheduleWeekofMonth=0,"
                        sql &= "ScheduleDayofWeek=0,"
                        sql &= "RepeatType=0,"
                        sql &= "RepeatAmount=0,"
                        sql &= "RepeatStopAfter=0,"
                    Case rbSDaily.Checked
                        sql &= "EffectiveStartDate=" & CheckString(dtpDayDate.Value.ToString("yyyy-MM-dd"), ",", True)
                        sql &= "RunTime=" & CheckString(dtpDayTime.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        sql &= "ScheduleType='4',"
                        sql &= "ExcludeTimeStart=NULL,"
                        sql &= "ExcludeTimeEnd=NULL,"
                        sql &= "`Interval`=" & CheckString(txtDays.Text, ",", True)
                        sql &= "ScheduleWeekofMonth=0,"
                        Dim days As Integer
                        For Each thischeck As CheckBox In pnlDayDayList.Controls
                            If thischeck.Checked Then days += CInt(2 ^ CInt(thischeck.Tag))
                        Next
                        sql &= "ScheduleDayofWeek=" & CheckString(days.ToString, ",", True)
                        sql &= "RepeatType=" & CheckString(cbxDayRepeatType.SelectedIndex.ToString, ",", True)
                        sql &= "RepeatAmount=" & CheckString(txtDayRepeat.Text, ",", True)
                        sql &= "RepeatStopAfter=" & CheckString(txtDayRepeatStop.Text, ",", True)
                    Case rbSWeekly.Checked
                        sql &= "EffectiveStartDate=" & CheckString(dtpWeekDate.Value.ToString("yyyy-MM-dd"), ",", True)
                        sql &= "RunTime=" & CheckString(dtpWeekTime.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        sql &= "ScheduleType='5',"
                        sql &= "ExcludeTimeStart=NULL,"
                        sql &= "ExcludeTimeEnd=NULL,"
                        sql &= "`Interval`=0,"
                        Dim weeks As Integer
                        For Each thischeck As CheckBox In pnlWeekWeekList.Controls
                            If thischeck.Checked Then weeks += CInt(2 ^ CInt(thischeck.Tag))
                        Next
                        sql &= "ScheduleWeekofMonth=" & CheckString(weeks.ToString, ",", True)
                        Dim days As Integer
                        For Each thischeck As CheckBox In pnlWeekDayList.Controls
                            If thischeck.Checked Then days += CInt(2 ^ CInt(thischeck.Tag))
                        Next
                        sql &= "ScheduleDayofWeek=" & CheckString(days.ToString, ",", True)
                        sql &= "RepeatType=0,"
                        sql &= "RepeatAmount=0,"
                        sql &= "RepeatStopAfter=0,"
                    Case rbSMonthly.Checked
                        sql &= "EffectiveStartDate=" & CheckString(dtpMonthDate.Value.ToString("yyyy-MM-dd"), ",", True)
                        sql &= "RunTime=" & CheckString(dtpMonthTime.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        sql &= "ScheduleType='6',"
                        sql &= "ExcludeTimeStart=NULL,"
                        sql &= "ExcludeTimeEnd=NULL,"
                        sql &= "`Interval`=" & CheckString(txtMonths.Text, ",", True)
                        sql &= "ScheduleWeekofMonth=" & CheckString(txtMonthDay.Text, ",", True)
                        sql &= "ScheduleDayofWeek=0,"
                        sql &= "RepeatType=0,"
                        sql &= "RepeatAmount=0,"
                        sql &= "RepeatStopAfter=0,"
                End Select
                sql &= "SkipOffline=" & CheckString(IIf(chkSkipOffline.Checked, "1", "0").ToString, ",", True)
                sql &= "OfflineOnly=" & CheckString(IIf(chkOfflineOnly.Checked, "1", "0").ToString, ",", True)
                sql &= "WakeOffline=" & CheckString(IIf(chkWakeOffline.Checked, "1", "0").ToString, ",", True)
                sql &= "WakeScript=" & CheckString(GetIDFromCombo(cbxWakeScript).ToString, ",", True)
                sql &= "DisableTimezone=" & CheckString(IIf(chkDisableTimezone.Checked, "1", "0").ToString, ",", True)
                sql &= "RunScriptonProbe=" & CheckString(IIf(chkProbeScript.Checked, "1", "0").ToString, ",", True)
                sql &= "Parameters=" & CheckString(txtParameters.Text, ",", True)
                sql &= "Priority=" & CheckString((cbxPriority.SelectedIndex + 1).ToString, ",", True)
                sql &= "Last_User=User(),Last_Date=Now(),"
                sql &= "Parameters=" & CheckString(txtParameters.Text, " ", True)
                sql &= "Where GScriptID=" & mItemID.ToString
            Else
                sql = "Insert Into groupscripts (ScriptID,GroupID,IncludeSubGroups,SearchID,"
                sql &= "DistributionWindowType,DistributionWindowAmount,EffectiveStartDate,RunTime,ScheduleType,"
                sql &= "ExcludeTimeStart,ExcludeTimeEnd,`Interval`,ScheduleWeekofMonth,ScheduleDayofWeek,RepeatType,RepeatAmount,RepeatStopAfter,SkipOffline,OfflineOnly,"
                sql &= "WakeOffline,WakeScript,DisableTimezone,RunScriptonProbe,Parameters,Priority,Last_User,Last_Date,GroupScriptGuid) Values("
                sql &= CheckString(mScriptID.ToString, ",", True)
                sql &= CheckString(m_ID.ToString, ",", True)
                sql &= CheckString(IIf(chkIncludeSubgroups.Checked, "1", "0").ToString, ",", True)


                sql &= CheckString(GetIDFromCombo(cbxSearchID).ToString, ",", True)
                sql &= CheckString((cbxDistributeType.SelectedIndex + 1).ToString, ",", True)
                sql &= CheckString(txtDistributeAmount.Text, ",", True)


                Select Case True
                    Case rbSNow.Checked
                        sql &= CheckString(dtpOnceDate.Value.ToString("yyyy-MM-dd"), ",", True)
                        sql &= CheckString(dtpOnceTime.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        sql &= "1,"
                        sql &= "NULL,"
                        sql &= "NULL,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                    Case rbSMinute.Checked
                        sql &= CheckString(dtpMinDate.Value.ToString("yyyy-MM-dd"), ",", True)
                        sql &= CheckString(dtpMinTime.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        sql &= "2,"
                        If chkMinuteExclusionEnable.Checked Then
                            sql &= CheckString(dtpMinExcludeStart.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                            sql &= CheckString(dtpMinExcludeEnd.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        Else
                            sql &= "NULL,"
                            sql &= "NULL,"
                        End If
                        sql &= CheckString(txtMinutes.Text, ",", True)
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                    Case rbSHourly.Checked
                        sql &= CheckString(dtpHourDate.Value.ToString("yyyy-MM-dd"), ",", True)
                        sql &= CheckString(dtpHourTime.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        sql &= "3,"
                        If chkHourExclusion.Checked Then
                            sql &= CheckString(dtpHourExcludeStart.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                            sql &= CheckString(dtpHourExcludeEnd.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        Else
                            sql &= "NULL,"
                            sql &= "NULL,"
                        End If
                        sql &= CheckString(txtHours.Text, ",", True)
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                    Case rbSDaily.Checked
                        sql &= CheckString(dtpDayDate.Value.ToString("yyyy-MM-dd"), ",", True)
                        sql &= CheckString(dtpDayTime.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        sql &= "4,"
                        sql &= "NULL,"
                        sql &= "NULL,"
                        sql &= CheckString(txtDays.Text, ",", True)
                        sql &= "0,"
                        Dim days As Integer
                        For Each thischeck As CheckBox In pnlDayDayList.Controls
                            If thischeck.Checked Then days += CInt(2 ^ CInt(thischeck.Tag))
                        Next
                        sql &= CheckString(days.ToString, ",", True)
                        sql &= CheckString(cbxDayRepeatType.SelectedIndex.ToString, ",", True)
                        sql &= CheckString(txtDayRepeat.Text, ",", True)
                        sql &= CheckString(txtDayRepeatStop.Text, ",", True)
                    Case rbSWeekly.Checked
                        sql &= CheckString(dtpWeekDate.Value.ToString("yyyy-MM-dd"), ",", True)
                        sql &= CheckString(dtpWeekTime.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        sql &= "5,"
                        sql &= "NULL,"
                        sql &= "NULL,"
                        sql &= "0,"
                        Dim weeks As Integer
                        For Each thischeck As CheckBox In pnlWeekWeekList.Controls
                            If thischeck.Checked Then weeks += CInt(2 ^ CInt(thischeck.Tag))
                        Next
                        sql &= CheckString(weeks.ToString, ",", True)
                        Dim days As Integer
                        For Each thischeck As CheckBox In pnlWeekDayList.Controls
                            If thischeck.Checked Then days += CInt(2 ^ CInt(thischeck.Tag))
                        Next
                        sql &= CheckString(days.ToString, ",", True)
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                    Case rbSMonthly.Checked
                        sql &= CheckString(dtpMonthDate.Value.ToString("yyyy-MM-dd"), ",", True)
                        sql &= CheckString(dtpMonthTime.Value.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                        sql &= "6,"
                        sql &= "NULL,"
                        sql &= "NULL,"
                        sql &= CheckString(txtMonths.Text, ",", True)
                        sql &= CheckString(txtMonthDay.Text, ",", True)
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                        sql &= "0,"
                End Select


                sql &= CheckString(IIf(chkSkipOffline.Checked, "1", "0").ToString, ",", True)
                sql &= CheckString(IIf(chkOfflineOnly.Checked, "1", "0").ToString, ",", True)
                sql &= CheckString(IIf(chkWakeOffline.Checked, "1", "0").ToString, ",", True)
                sql &= CheckString(GetIDFromCombo(cbxWakeScript).ToString, ",", True)
                sql &= CheckString(IIf(chkDisableTimezone.Checked, "1", "0").ToString, ",", True)
                sql &= CheckString(IIf(chkProbeScript.Checked, "1", "0").ToString, ",", True)
                sql &= CheckString(txtParameters.Text, ",", True)
                sql &= CheckString((cbxPriority.SelectedIndex + 1).ToString, ",", True)
                sql &= "User(),Now(),"
                sql &= $"'{Guid.NewGuid():D}');"
            End If
        End If
        Return sql
    End Function
End Class
