' Holds one row per running script thread, keyed by ThreadID, with an optional navigation to its
' LT_Script resolved through ScriptID. The Executed and LastCheck setters store every value with
' Local kind, so reads of those two never return Utc or Unspecified times. Start and the remaining
' fields are kept exactly as assigned.
Imports System.ComponentModel.DataAnnotations
Namespace Models
Public Class RunningScript

    <Key>
    Public Property ThreadID As Integer
    Public Property ScriptID As Integer
    Public Property ClientID As Integer
    Public Property ComputerID As Integer
    Public Property Start As DateTime
    Public Property Running As Integer
    Public Property Executed As DateTime
        Get
            Return _executed
        End Get
        Set(value As DateTime)
            ' An Unspecified value keeps its clock reading and is only tagged Local. A Utc value
            ' is shifted, so 12:00 Utc in a UTC+2 zone is stored as 14:00 Local. A Local value
            ' passes through unchanged.
            If value.Kind = DateTimeKind.Unspecified Then
                value = DateTime.SpecifyKind(value, DateTimeKind.Local)
            Else
                value = value.ToLocalTime()
            End If
            _executed = value
        End Set
    End Property

    Public Property LastCheck As DateTime
        Get
            Return _lastCheck
        End Get
        Set(value As DateTime)
            If value.Kind = DateTimeKind.Unspecified Then
                value = DateTime.SpecifyKind(value, DateTimeKind.Local)
            Else
                value = value.ToLocalTime()
            End If
            _lastCheck = value
        End Set
    End Property

    Public Property ComputerScript As Integer
    Public Property UserScript As Integer
    Public Property ClientScript As Integer
    Public Property Priority As Integer
    Public Property Control As Integer
    Public Property [Step] As Integer
    Public Property Params As String
    Public Property TimeOnly As Integer

    <ForeignKey("ScriptID")>
    Public Overridable Property Script As LT_Script

    Private _lastCheck As DateTime
    Private _executed As DateTime
End Class
End Namespace
