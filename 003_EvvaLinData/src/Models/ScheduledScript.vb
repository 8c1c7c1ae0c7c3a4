' Describes a scheduled run of a script, keyed by ScheduledID. Its Client, Location, Computer and
' LT_Script navigations are resolved from the matching ID columns. NextRun and Last_Date use the
' same setter logic as the running-script model, so both are always read back with Local kind.
' LastSchedule, NextSchedule and the effective and exclusion dates are stored exactly as assigned.
Imports System.ComponentModel.DataAnnotations
Namespace Models
Public Class ScheduledScript

    <Key>
    Public Property ScheduledID As Integer
    Public Property ClientID As Integer
    Public Property LocationID As Integer
    Public Property ComputerID As Integer
    Public Property GroupID As String
    Public Property ScriptID As Integer
    Public Property NextRun As DateTime
        Get
            Return _nextRun
        End Get
        Set(value As DateTime)
            ' An Unspecified value keeps its clock time and is only tagged Local. A Utc value is
            ' converted, so 08:00 Utc becomes 09:00 Local in a UTC+1 zone.
            If value.Kind = DateTimeKind.Unspecified Then
                value = DateTime.SpecifyKind(value, DateTimeKind.Local)
            Else
                value = value.ToLocalTime()
            End If
            _nextRun = value
        End Set
    End Property

    Public Property Interval As Integer
    Public Property Repeat As Integer
    Public Property Last_User As String

    Public Property Last_Date As DateTime
        Get
            Return _last_Date
        End Get
        Set(value As DateTime)
            ' Last_Date goes through the same normalization as NextRun, which keeps the two
            ' comparable as Local times.
            If value.Kind = DateTimeKind.Unspecified Then
                value = DateTime.SpecifyKind(value, DateTimeKind.Local)
            Else
                value = value.ToLocalTime()
            End If
            _last_Date = value
        End Set
    End Property

    Public Property Exclusions As String
    Public Property Parameters As String
    Public Property Priority As Integer
    Public Property IncludeSubGroups As Boolean
    Public Property SearchId As Integer
    Public Property GroupScriptId As Integer
    Public Property Disabled As Boolean
    ''' <summary>
    ''' EffectiveStartDate is a plain Date and always has a value, while EffectiveEndDate may be
    ''' Nothing. Code that reads the end must check HasValue before using it.
    ''' </summary>
    Public Property EffectiveStartDate As Date
    Public Property EffectiveEndDate As Nullable(Of DateTime)
    Public Property EffectiveOccurrences As Integer
    ''' <summary>
    ''' The two exclusion bounds are nullable independently, so either one can be set without the
    ''' other.
    ''' </summary>
    Public Property ExcludeTimeStart As Nullable(Of DateTime)
    Public Property ExcludeTimeend As Nullable(Of DateTime)
    Public Property DistributionWindowType As Integer
    Public Property DistributionWindowAmount As Integer
    Public Property ScheduleType As Integer
    Public Property ScheduleWeekOfMonth As Integer
    Public Property ScheduleDayOfWeek As Integer
    Public Property RepeatType As Integer
    Public Property RepeatAmount As Integer
    Public Property RepeatStopAfter As Integer
    Public Property SkipOffline As Boolean
    Public Property OfflineOnly As Boolean
    Public Property WakeOffline As Boolean
    Public Property WakeScript As Integer
    Public Property DisableTimeZone As Boolean
    Public Property RunScriptOnProbe As Boolean
    Public Property TimeZoneAdd As Boolean
    Public Property Occurrences As Integer
    Public Property LastSchedule As DateTime
    Public Property NextSchedule As DateTime

    <ForeignKey("ClientID")>
    Public Overridable Property Client As Client

    <ForeignKey("LocationID")>
    Public Overridable Property Location As Location

    <ForeignKey("ComputerID")>
    Public Overridable Property Computer As Computer

    <ForeignKey("ScriptID")>
    Public Overridable Property Script As LT_Script

    Private _nextRun As DateTime
    Private _last_Date As DateTime

End Class
End Namespace
