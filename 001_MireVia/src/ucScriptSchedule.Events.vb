' Event handlers that keep the schedule-editing control's inputs consistent as the user changes
' them. The frequency radio buttons pick the visible tab and decide whether the timezone checkbox
' and Panel7 can be used, and the advanced-settings link and close link move between the advanced
' tab and the current frequency's tab. Checkbox handlers enable their dependent inputs, and the
' offline-behaviour checkboxes clear each other to prevent conflicting combinations. Key-press and
' text-change handlers restrict numeric entry, and the date/time handlers show a warning when the
' chosen start lies in the past.
Imports MireVia.SyviVex
Imports EvvaLin.Scripting
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient


Partial Public Class ucScriptSchedule
    Inherits System.Windows.Forms.UserControl

#Region "One Time"
    ''' <summary>
    ''' Both controls are re-enabled first, so each branch only states what differs from that
    ''' default. Select Case True takes the first checked button in listed order. For example, Now
    ''' forces timezone checked and disabled and disables Panel7. Minute or Hourly force timezone
    ''' but keep Panel7 enabled, while Daily and Monthly leave both enabled.
    ''' </summary>
    Private Sub rbSNow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSNow.CheckedChanged, rbSMinute.CheckedChanged, rbSHourly.CheckedChanged, rbSDaily.CheckedChanged, rbSMonthly.CheckedChanged
        chkDisableTimezone.Enabled = True
        Panel7.Enabled = True

        Select Case True
            Case rbSNow.Checked
                TabControl1.SelectedTab = tabOnce
                chkDisableTimezone.Checked = True
                chkDisableTimezone.Enabled = False
                Panel7.Enabled = False
            Case rbSMinute.Checked
                TabControl1.SelectedTab = tabMinute
                chkDisableTimezone.Checked = True
                chkDisableTimezone.Enabled = False
            Case rbSHourly.Checked
                TabControl1.SelectedTab = tabHourly
                chkDisableTimezone.Checked = True
                chkDisableTimezone.Enabled = False
            Case rbSDaily.Checked
                TabControl1.SelectedTab = tabDaily
            Case rbSWeekly.Checked
                TabControl1.SelectedTab = tabWeekly
            Case rbSMonthly.Checked
                TabControl1.SelectedTab = tabMonthly
        End Select
    End Sub
#End Region

#Region "Advanced Settings"
    Private Sub lblAdvancedSettings_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblAdvancedSettings.LinkClicked
        TabControl1.SelectedTab = tabAdvanced
    End Sub
    Private Sub lblCloseAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCloseAdvanced.Click
        ' Passing Nothing works because the handler reads only the radio buttons' state. It
        ' returns to the selected frequency's tab and reapplies that frequency's enable rules.
        rbSNow_CheckedChanged(Nothing, Nothing)
    End Sub
    Private Sub chkEffectiveOccurences_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEffectiveOccurences.CheckedChanged
        txtEffectiveOccurences.Enabled = chkEffectiveOccurences.Checked
    End Sub
    Private Sub chkEffectiveEndDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEffectiveEndDate.CheckedChanged
        dtpEffectiveEndDate.Enabled = chkEffectiveEndDate.Checked
    End Sub
    Private Sub chkWakeOffline_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWakeOffline.CheckedChanged
        pnlCustomWake.Enabled = chkWakeOffline.Checked
    End Sub
#End Region

#Region "Daily"
    ''' <summary>
    ''' Switching mode resets txtDays: fixed interval starts at 1 and named days at 0. The Integer
    ''' is converted implicitly to Text.
    ''' </summary>
    Private Sub rbDayFixed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbDayFixed.CheckedChanged, rbDayNames.CheckedChanged
        Select Case True
            Case rbDayFixed.Checked
                pnlDayFixedInterval.Enabled = True : txtDays.Text = 1
                pnlDayDays.Enabled = False
            Case rbDayNames.Checked
                pnlDayDays.Enabled = True : txtDays.Text = 0
                pnlDayFixedInterval.Enabled = False
        End Select
    End Sub
#End Region

#Region "Offline Behavior"
    ''' <summary>
    ''' Clearing the other box raises its handler, but that handler acts only when its own box is
    ''' checked, so the pair never loops.
    ''' </summary>
    Private Sub chkOfflineOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOfflineOnly.CheckedChanged
        If chkOfflineOnly.Checked = True Then 'Enforcing Bit combinations, Run on offline, There is no skip check
            chkSkipOffline.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Skipping offline runs conflicts with both offline-only and waking offline machines, so both
    ''' are cleared. Clearing wake also disables pnlCustomWake through its own handler.
    ''' </summary>
    Private Sub chkSkipOffline_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSkipOffline.CheckedChanged
        If chkSkipOffline.Checked Then
            chkOfflineOnly.Checked = False
            chkWakeOffline.Checked = False
        End If
    End Sub
#End Region

#Region "Exclusions"
    ''' <summary>
    ''' Both exclusion pickers follow the checkbox, so a range can only be edited while exclusion is
    ''' on.
    ''' </summary>
    Private Sub chkHourExclusion_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHourExclusion.CheckedChanged
        If chkHourExclusion.Checked Then
            dtpHourExcludeStart.Enabled = True
            dtpHourExcludeEnd.Enabled = True
        Else
            dtpHourExcludeStart.Enabled = False
            dtpHourExcludeEnd.Enabled = False
        End If
    End Sub
    Private Sub chkMinuteExclusionEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMinuteExclusionEnable.CheckedChanged
        If chkMinuteExclusionEnable.Checked Then
            dtpMinExcludeEnd.Enabled = True
            dtpMinExcludeStart.Enabled = True
        Else
            dtpMinExcludeEnd.Enabled = False
            dtpMinExcludeStart.Enabled = False
        End If
    End Sub
#End Region

#Region "Monthly"
    Private Sub txtMonthDay_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMonthDay.TextChanged
        If IsNumeric(txtMonthDay.Text) Then
            ' Only values above 31 are clamped, and 0 is left unchanged. Assigning Text raises
            ' TextChanged again, which then sees 31 and stops.
            If CInt(txtMonthDay.Text) > 31 Then txtMonthDay.Text = 31
        End If
    End Sub
#End Region

#Region "KeepNumeric"
    ''' <summary>
    ''' Setting Handled drops the key. Control characters such as Backspace still pass, so editing
    ''' works. Pasted text does not raise KeyPress, so it is not filtered here.
    ''' </summary>
    Private Sub KeepNumeric(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEffectiveOccurences.KeyPress, txtDayRepeatStop.KeyPress, txtDayRepeat.KeyPress, tabMinute.KeyPress, tabHourly.KeyPress, txtDistributeAmount.KeyPress, txtMonthDay.KeyPress, txtMonths.KeyPress, txtDays.KeyPress
        Try
            If Char.IsDigit(e.KeyChar) = False And Char.IsControl(e.KeyChar) = False Then
                e.Handled = True
            End If
        Catch
        End Try
    End Sub
#End Region

#Region "Warning Labels"
    Private Sub dtpMinDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpMinDate.ValueChanged, dtpMinTime.ValueChanged
        ' The day comes from the date picker and the hour and minute from the time picker, with
        ' seconds zeroed. For example, the 5th at 09:30 gives 09:30:00; if the local time is 09:31
        ' that day, the warning shows.
        Dim dtMono = New DateTime(dtpMinDate.Value.Year, dtpMinDate.Value.Month, dtpMinDate.Value.Day, dtpMinTime.Value.Hour, dtpMinTime.Value.Minute, 0)
        If dtMono < Now Then
            lblminWarn.Visible = True
        Else
            lblminWarn.Visible = False
        End If
    End Sub
    Private Sub dtpHourDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpHourDate.ValueChanged, dtpHourTime.ValueChanged
        ' Same check for the hourly tab, using its own pickers and label.
        Dim dtMono = New DateTime(dtpHourDate.Value.Year, dtpHourDate.Value.Month, dtpHourDate.Value.Day, dtpHourTime.Value.Hour, dtpHourTime.Value.Minute, 0)
        If dtMono < Now Then
            lblhourWarn.Visible = True
        Else
            lblhourWarn.Visible = False
        End If
    End Sub
#End Region

End Class
