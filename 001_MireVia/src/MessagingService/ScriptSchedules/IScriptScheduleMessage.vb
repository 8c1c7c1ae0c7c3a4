Namespace Global.MellaTia.Inform.Common.Interfaces
    ''' <summary>
    ''' One request to run a script on a target (ScriptScheduleMessage): the script, the target and
    ''' how it runs (priority, offline handling, time zone, recurrence).
    ''' </summary>
    Public Interface IScriptScheduleMessage
        Property ScriptId As Integer
        Property TargetId As Integer
        Property TargetType As Global.MireVia.MessagingService.Constants.TargetTypes
        Property User As String
        Property Priority As Integer
        Property Parameters As String
        Property Exclusions As String
        Property LimitingSearchId As Integer
        Property IncludeSubGroups As Boolean
        Property SkipOffline As Boolean
        Property OfflineOnly As Boolean
        Property WakeOffline As Boolean
        Property WakeScriptId As Integer
        Property DisableTimeZone As Boolean
        Property TimeZoneAdd As Boolean
        Property RunScriptOnProbe As Boolean
        Property Disabled As Boolean
        Property RecurrenceInfo As IRecurrenceInfo
    End Interface
End Namespace
