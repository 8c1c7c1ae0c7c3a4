' Carries one scheduled script run: which script, which target (id plus type), the requesting user
' and the recurrence, plus run options such as priority, parameters, exclusions, a limiting
' search, subgroup inclusion, offline and wake-up handling, time-zone handling, probe execution
' and a disabled flag. It inherits MessageBase and implements IScriptScheduleMessage, so the
' encoder and the equality comparer work with it only through that interface. There are three
' constructors: an empty one, a minimal one and a full one. Exclusions is not a constructor
' argument in any of them, so it must be assigned after construction.
Imports EvvaLinCommon
Imports MireVia.MessagingService.Bases
Imports MellaTia.Inform.Common.Interfaces
Imports MellaTia.Inform.Common.NetworkTypes

Namespace MessagingService.ScriptSchedules
  Public Class ScriptScheduleMessage
    Inherits MessageBase
    Implements IScriptScheduleMessage

    Public Property ScriptId As Integer Implements IScriptScheduleMessage.ScriptId
    Public Property TargetId As Integer Implements IScriptScheduleMessage.TargetId
    Public Property TargetType As Constants.TargetTypes Implements IScriptScheduleMessage.TargetType
    Public Property User As String Implements IScriptScheduleMessage.User
    Public Property Priority As Integer Implements IScriptScheduleMessage.Priority
    Public Property Parameters As String Implements IScriptScheduleMessage.Parameters
    Public Property Exclusions As String Implements IScriptScheduleMessage.Exclusions
    Public Property LimitingSearchId As Integer Implements IScriptScheduleMessage.LimitingSearchId
    Public Property IncludeSubGroups As Boolean Implements IScriptScheduleMessage.IncludeSubGroups
    Public Property SkipOffline As Boolean Implements IScriptScheduleMessage.SkipOffline
    Public Property OfflineOnly As Boolean Implements IScriptScheduleMessage.OfflineOnly
    Public Property WakeOffline As Boolean Implements IScriptScheduleMessage.WakeOffline
    Public Property WakeScriptId As Integer Implements IScriptScheduleMessage.WakeScriptId
    Public Property DisableTimeZone As Boolean Implements IScriptScheduleMessage.DisableTimeZone
    Public Property TimeZoneAdd As Boolean Implements IScriptScheduleMessage.TimeZoneAdd
    Public Property RunScriptOnProbe As Boolean Implements IScriptScheduleMessage.RunScriptOnProbe
    Public Property Disabled As Boolean Implements IScriptScheduleMessage.Disabled

    Public Property RecurrenceInfo As IRecurrenceInfo Implements IScriptScheduleMessage.RecurrenceInfo

    ''' <summary>
    ''' Leaves every property at its type default (0, False, Nothing). The encoder relies on this
    ''' one and then sets the properties one by one through the interface.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Sets only the identity, the user and the recurrence. All options keep their type defaults,
    ''' for example Priority 0 and SkipOffline False. The encoder's long overload defaults instead
    ''' to Priority 6 and SkipOffline True, so the two paths yield different settings.
    ''' </summary>
    Public Sub New(
      ScriptId As Integer,
      TargetId As Integer,
      TargetType As Constants.TargetTypes,
      User As String,
      RecurrenceInfo As IRecurrenceInfo
    )
      Me.ScriptId = ScriptId
      Me.TargetId = TargetId
      Me.TargetType = TargetType
      Me.User = User
      Me.RecurrenceInfo = RecurrenceInfo
    End Sub

    ''' <summary>
    ''' Takes every property except Exclusions. Its argument order (User, RecurrenceInfo, Priority,
    ''' Parameters, …) differs from the encoder's, so positional calls must follow this list.
    ''' </summary>
    Public Sub New(
      ScriptId As Integer,
      TargetId As Integer,
      TargetType As Constants.TargetTypes,
      User As String,
      RecurrenceInfo As IRecurrenceInfo,
      Priority As Integer,
      Parameters As String,
      LimitingSearchId As Integer,
      IncludeSubGroups As Boolean,
      SkipOffline As Boolean,
      OfflineOnly As Boolean,
      WakeOffline As Boolean,
      WakeScriptId As Integer,
      DisabledTimeZone As Boolean,
      TimeZoneAdd As Boolean,
      RunScriptOnProbe As Boolean,
      Disabled As Boolean
    )
      Me.ScriptId = ScriptId
      Me.TargetId = TargetId
      Me.TargetType = TargetType
      Me.User = User
      Me.Priority = Priority
      Me.Parameters = Parameters
      Me.LimitingSearchId = LimitingSearchId
      Me.IncludeSubGroups = IncludeSubGroups
      Me.SkipOffline = SkipOffline
      Me.OfflineOnly = OfflineOnly
      Me.WakeOffline = WakeOffline
      Me.WakeScriptId = WakeScriptId
      ' The argument is named DisabledTimeZone but fills the DisableTimeZone property.
      Me.DisableTimeZone = DisabledTimeZone
      Me.TimeZoneAdd = TimeZoneAdd
      Me.RunScriptOnProbe = RunScriptOnProbe
      Me.Disabled = Disabled
      Me.RecurrenceInfo = RecurrenceInfo
    End Sub


  End Class
End Namespace
