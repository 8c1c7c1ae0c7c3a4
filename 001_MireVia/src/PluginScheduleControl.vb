' A designer-built control edits one plugin's schedule through day, repeat-interval and time
' pickers and re-raises every picker change as its own ValueChanged event. GetPluginSchedule reads
' the current selections into a PluginSchedule, which round-trips through a date-time string by
' storing the day index in the month and the repeat index in the day of month.
Imports EvvaLin.Interfaces

Public Class PluginScheduleControl
    Public Event ValueChanged(sender As Object, E As EventArgs)

    Public Property plugin As IRemoteSchedule

    Public Sub New(schedulePlugin As IRemoteSchedule, schedule As PluginSchedule)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.plugin = schedulePlugin
        Me.ScheduleNameLabel.Text = Me.plugin.ScheduleName

        ' With no saved schedule the pickers keep their designer defaults.
        If schedule IsNot Nothing Then
            Me.DayComboBox.SelectedIndex = schedule.Day
            Me.TimePicker.Value = schedule.Time
            Me.HourRepeatComboBox.SelectedIndex = schedule.RepeatInterval
        End If
    End Sub

    Public Function GetPluginSchedule() As PluginSchedule
        Return New PluginSchedule With {
            .Day = Me.DayComboBox.SelectedIndex,
            .Time = Me.TimePicker.Value,
            .RepeatInterval = Me.HourRepeatComboBox.SelectedIndex
        }
    End Function

    ''' <summary>
    ''' One handler serves all three pickers and passes the originating control on as sender.
    ''' </summary>
    Private Sub ValChanged(sender As Object, e As System.EventArgs) Handles DayComboBox.SelectedIndexChanged, TimePicker.ValueChanged, HourRepeatComboBox.SelectedIndexChanged
        RaiseEvent ValueChanged(sender, e)
    End Sub
End Class

Public Class PluginSchedule

    Public Property Day As Integer
    Public Property Time As DateTime
    Public Property RepeatInterval As Integer

    Public Overrides Function ToString() As String
        ' Unselected combo indexes of -1 clamp to 0, so Day 2, RepeatInterval 5 and 14:30:00 give
        ' "2007-03-06 14:30:00".
        Return New DateTime(2007, Math.Max(0, Me.Day) + 1, Math.Max(0, Me.RepeatInterval) + 1, Me.Time.Hour, Me.Time.Minute, Me.Time.Second).ToString("yyyy-MM-dd HH:mm:ss")
    End Function

    Public Sub New()
    End Sub

    Public Sub New(schedule As String)
        ' Reverses ToString: the year is ignored and the time is pinned to 2007-01-01 so only the
        ' clock part matters.
        Dim scheduleDate As DateTime = Date.Parse(schedule)
        Me.Day = scheduleDate.Month - 1
        Me.RepeatInterval = scheduleDate.Day - 1
        Me.Time = New DateTime(2007, 1, 1, scheduleDate.Hour, scheduleDate.Minute, scheduleDate.Second)
    End Sub
End Class
