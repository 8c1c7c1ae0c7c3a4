' Entity model for a queued script run, linking a script to a computer, a target computer and a
' client. NextRun is normalised to local time on every assignment.
Imports System.ComponentModel.DataAnnotations

Namespace Models
  Public Class PendingScript
    Private _nextRun As DateTime

    <Key()>
    Public Property PendingScriptID As Integer
    Public Property ScheduledID As Integer
    Public Property ScriptID As Integer
    Public Property ComputerID As Integer
    Public Property TargetComputerID As Integer
    Public Property ClientID As Integer
    Public Property NextRun As DateTime
      Get
        Return _nextRun
      End Get
      Set(value As DateTime)
        ' Unspecified values are tagged Local without shifting the clock time. UTC values are
        ' converted, so 14:00 UTC becomes 16:00 on a machine at UTC+2.
        If value.Kind = DateTimeKind.Unspecified Then
          value = DateTime.SpecifyKind(value, DateTimeKind.Local)
        Else
          value = value.ToLocalTime()
        End If
        _nextRun = value
      End Set
    End Property
    Public Property Priority As Integer
    Public Property Parameters As String
    Public Property RepeatCount As Integer
    Public Property Offset As Integer
    <ForeignKey("ScriptID")>
    Public Overridable Property Script As LT_Script
  End Class
End Namespace
