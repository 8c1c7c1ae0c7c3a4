' Carries a changed syslog monitor. It reuses every field of AddSyslogMonitorMessage, adds TrapId
' to name the monitor being changed, and overrides InternalCommandId to report
' UpdateSyslogMonitor.
Imports EvvaLinCommon
Namespace MessagingService.InternalCommands.NetworkProbe
    
    Public Class UpdateSyslogMonitorMessage
        Inherits AddSyslogMonitorMessage

        Public Property TrapId As Integer

        Public Overrides ReadOnly Property InternalCommandId As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.UpdateSyslogMonitor
            End Get
        End Property

        Public Sub New(ProbeId As Integer, TrapId As Integer, Name As String, EvaluationOrder As Integer, IpAddress As String, Facility As ManagedEnums.SyslogMonitorFacility, Severity As ManagedEnums.SyslogMonitorSeverity, Comparison As EvvaLinComparer.Comparers, ComparisonResult As String, AlertActionId As Integer, AlertMessage As String)
            ' Every argument except TrapId is forwarded in the order the Add constructor expects.
            MyBase.New(ProbeId, Name, EvaluationOrder, IpAddress, Facility, Severity, Comparison, ComparisonResult, AlertActionId, AlertMessage)

            Me.TrapId = TrapId
        End Sub
    End Class

End Namespace
