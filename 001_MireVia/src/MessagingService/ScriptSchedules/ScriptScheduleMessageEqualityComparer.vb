' Decides when two schedule messages count as the same, field by field, for hashed collections and
' set operations. Equals and GetHashCode cover the same fields, so equal messages always get equal
' hashes. User is left out of both, and RecurrenceInfo is judged only by its hash code.
Imports MellaTia.Inform.Common.Interfaces

Namespace MessagingService.ScriptSchedules
  Public Class ScriptScheduleMessageEqualityComparer
    Implements IEqualityComparer(Of IScriptScheduleMessage)

    ''' <summary>
    ''' The arguments and their RecurrenceInfo are dereferenced without checks, so none may be
    ''' Nothing. Two messages that differ only in User are equal. The string fields use VB's
    ''' &lt;&gt; operator, under which Nothing and "" count as equal.
    ''' </summary>
    Public Overloads Function Equals(x As IScriptScheduleMessage, y As IScriptScheduleMessage) As Boolean Implements IEqualityComparer(Of IScriptScheduleMessage).Equals
      If x.ScriptId <> y.ScriptId OrElse
        x.TargetId <> y.TargetId OrElse
        x.TargetType <> y.TargetType OrElse
        x.RecurrenceInfo.GetHashCode() <> y.RecurrenceInfo.GetHashCode() OrElse
        x.Priority <> y.Priority OrElse
        x.Parameters <> y.Parameters OrElse
        x.Exclusions <> y.Exclusions OrElse
        x.LimitingSearchId <> y.LimitingSearchId OrElse
        x.IncludeSubGroups <> y.IncludeSubGroups OrElse
        x.SkipOffline <> y.SkipOffline OrElse
        x.OfflineOnly <> y.OfflineOnly OrElse
        x.WakeOffline <> y.WakeOffline OrElse
        x.WakeScriptId <> y.WakeScriptId OrElse
        x.DisableTimeZone <> y.DisableTimeZone OrElse
        x.TimeZoneAdd <> y.TimeZoneAdd OrElse
        x.RunScriptOnProbe <> y.RunScriptOnProbe OrElse
        x.Disabled <> y.Disabled Then
        Return False
      End If
      Return True
    End Function

    Public Overloads Function GetHashCode(obj As IScriptScheduleMessage) As Integer Implements IEqualityComparer(Of IScriptScheduleMessage).GetHashCode
      ' Nothing strings hash as "", matching Equals. Booleans hash to 1 or 0, so under XOR,
      ' SkipOffline and OfflineOnly both True give the same result as both False (1 Xor 1 = 0).
      ' Such collisions are settled by Equals.
      Return obj.ScriptId Xor
              obj.TargetId.GetHashCode Xor
              obj.TargetType.GetHashCode Xor
              obj.RecurrenceInfo.GetHashCode Xor
              obj.Priority.GetHashCode Xor
              If(obj.Parameters, "").GetHashCode Xor
              If(obj.Exclusions, "").GetHashCode Xor
              obj.LimitingSearchId.GetHashCode Xor
              obj.IncludeSubGroups.GetHashCode Xor
              obj.SkipOffline.GetHashCode Xor
              obj.OfflineOnly.GetHashCode Xor
              obj.WakeOffline.GetHashCode Xor
              obj.WakeScriptId.GetHashCode Xor
              obj.DisableTimeZone.GetHashCode Xor
              obj.TimeZoneAdd.GetHashCode Xor
              obj.RunScriptOnProbe.GetHashCode Xor
              obj.Disabled.GetHashCode()
    End Function
  End Class
End Namespace
