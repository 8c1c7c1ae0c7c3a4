' Checks the schedule options picked in the control and returns a message for the user, or an
' empty string when the choice passes or the check throws.
Partial Public Class ucScriptSchedule
    Inherits System.Windows.Forms.UserControl

    Public Function ValidateSchedule() As String
        Try
            ' Only the first case whose radio button is checked runs; Monthly has no checks.
            Select Case True
                Case rbSNow.Checked, rbSMinute.Checked, rbSHourly.Checked 'valid, no additional options
                Case rbSDaily.Checked
                    ' OrElse keeps CInt away from non-numeric text; a blank, non-numeric or "0"
                    ' interval requires a weekday instead.
                    If Not IsNumeric(txtDays.Text) OrElse CInt(txtDays.Text) = 0 Then
                        Dim daysFlag As Integer = 0
                        For Each ctl As Windows.Forms.CheckBox In pnlDayDayList.Controls
                            If ctl.Checked Then
                                ' Each checked box adds bit 2^Tag, so Tags 0 and 3 give 9; the sum
                                ' stays zero only when nothing is checked.
                                daysFlag += 2 ^ CInt(ctl.Tag)
                            End If
                        Next
                        If daysFlag = 0 Then
                            Return "Please select an interval or a day of the week"
                        End If
                    End If
                Case rbSWeekly.Checked
                    Dim DaysFlag = 0, WeeksFlag = 0
                    For Each ctl As Windows.Forms.CheckBox In pnlWeekDayList.Controls
                        If ctl.Checked Then DaysFlag += 2 ^ CInt(ctl.Tag)
                    Next
                    ' Weekly needs at least one day and, below, one week.
                    If DaysFlag = 0 Then Return "Please select a day of the week"
                    For Each ctl As Windows.Forms.CheckBox In pnlWeekWeekList.Controls
                        If ctl.Checked Then WeeksFlag += 2 ^ CInt(ctl.Tag)
                    Next
                    If WeeksFlag = 0 Then Return "Please select a week of the month"
                Case rbSMonthly.Checked
            End Select
        Catch ex As Exception
        End Try
        ' Empty means valid.
        Return ""
    End Function
End Class
