' Builds IScriptScheduleMessage values by creating a ScriptScheduleMessage with its empty
' constructor and then assigning properties through the interface. The short overload fills only
' the target, the script and the recurrence. The long overload also sets the user and every run
' option, with defaults for the optional ones. For group targets it rewrites the parameter string
' so that it carries the group id.
Imports EvvaLinCommon
Imports MellaTia.Inform.Common.Interfaces

Namespace MessagingService.ScriptSchedules
  Public Class ScriptScheduleMessageEncoder
    ''' <summary>
    ''' User, Parameters and every option stay at type defaults here, so Priority is 0 and
    ''' SkipOffline is False, unlike the long overload's defaults.
    ''' </summary>
    Private Function CreateScriptScheduleMessage(
                    TargetId As Integer,
                    TargetType As Constants.TargetTypes,
                    ScriptId As Integer,
                    RecurrenceInfo As IRecurrenceInfo) As IScriptScheduleMessage

      Dim NewScheduleMessage As IScriptScheduleMessage = New ScriptScheduleMessage

      NewScheduleMessage.TargetId = TargetId
      NewScheduleMessage.TargetType = TargetType
      NewScheduleMessage.ScriptId = ScriptId
      NewScheduleMessage.RecurrenceInfo = RecurrenceInfo


      Return NewScheduleMessage

    End Function


    ''' <summary>
    ''' Here TargetId comes before ScriptId, the reverse of the message constructors. Unless
    ''' supplied, SkipOffline defaults to True, Priority to 6, and the rest to False, 0 or Nothing.
    ''' </summary>
    Private Function CreateScriptScheduleMessage(ByVal TargetId As Integer,
                                      ByVal TargetType As Constants.TargetTypes,
                                      ByVal ScriptId As Integer,
                                      ByVal User As String,
                                      ByVal RecurrenceInfo As IRecurrenceInfo,
                                      Optional Parameters As String = Nothing,
                                      Optional Exclusions As String = Nothing,
                                      Optional LimitingSearchId As Integer = 0,
                                      Optional IncludeSubGroups As Boolean = False,
                                      Optional OfflineOnly As Boolean = False,
                                      Optional SkipOffline As Boolean = True,
                                      Optional WakeOffline As Boolean = False,
                                      Optional WakeupScriptId As Integer = 0,
                                      Optional DisableTimeZone As Boolean = False,
                                      Optional TimeZoneAdd As Boolean = False,
                                      Optional RunScriptOnProbe As Boolean = False,
                                      Optional ByVal Priority As Integer = 6,
                                      Optional Disabled As Boolean = False) As IScriptScheduleMessage

      Dim NewScheduleMessage As IScriptScheduleMessage = New ScriptScheduleMessage

      NewScheduleMessage.TargetId = TargetId
      NewScheduleMessage.TargetType = TargetType
      NewScheduleMessage.ScriptId = ScriptId
      NewScheduleMessage.User = User
      NewScheduleMessage.RecurrenceInfo = RecurrenceInfo


      ' For a group target the id is prefixed. TargetId 42 with Parameters "x=1" gives "GroupID =
      ' 42|x=1", and Nothing gives "GroupID = 42|" because & treats Nothing as an empty string.
      ' Other target types pass Parameters through unchanged, including Nothing.
      If TargetType = Constants.TargetTypes.Group Then
        NewScheduleMessage.Parameters = "GroupID = " & CStr(TargetId) & "|" & Parameters
      Else
        NewScheduleMessage.Parameters = Parameters
      End If
      NewScheduleMessage.Exclusions = Exclusions
      NewScheduleMessage.LimitingSearchId = LimitingSearchId
      NewScheduleMessage.IncludeSubGroups = IncludeSubGroups
      NewScheduleMessage.OfflineOnly = OfflineOnly
      NewScheduleMessage.SkipOffline = SkipOffline
      NewScheduleMessage.WakeOffline = WakeOffline
      ' The argument WakeupScriptId feeds the WakeScriptId property.
      NewScheduleMessage.WakeScriptId = WakeupScriptId
      NewScheduleMessage.DisableTimeZone = DisableTimeZone
      NewScheduleMessage.TimeZoneAdd = TimeZoneAdd
      NewScheduleMessage.RunScriptOnProbe = RunScriptOnProbe
      NewScheduleMessage.Priority = Priority
      NewScheduleMessage.Disabled = Disabled

      Return NewScheduleMessage

    End Function
  End Class
End Namespace
