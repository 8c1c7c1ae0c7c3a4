' Carries the settings for one new syslog monitor on a network probe: source IP address, facility
' and severity, one Comparers value with its expected string, and the alert action and message.
' The constructor copies each argument into its property and passes ProbeId to the network probe
' base. UpdateSyslogMonitorMessage extends this class with a TrapId.
Imports EvvaLinCommon
Imports MireVia.MessagingService.InternalCommands.Abstract

Namespace MessagingService.InternalCommands.NetworkProbe
    
    Public Class AddSyslogMonitorMessage
        Inherits NetworkProbeInternalCommandMessageBase

        Public Property Id As Integer

        Public Property Name As String

        Public Property EvaluationOrder As Integer

        Public Property IpAddress As String
        Public Property Facility As EvvaLinCommon.ManagedEnums.SyslogMonitorFacility
        Public Property Severity As EvvaLinCommon.ManagedEnums.SyslogMonitorSeverity

        Public Property Comparison As EvvaLinComparer.Comparers
        Public Property ComparisonResult As String

        Public Property AlertActionId As Integer
        Public Property AlertMessage As String

        ''' <summary>
        ''' UpdateSyslogMonitorMessage overrides this to report UpdateSyslogMonitor while keeping
        ''' every field set here.
        ''' </summary>
        Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.AddSyslogMonitor
            End Get
        End Property

        Public Sub New(ProbeId As Integer, Name As String, EvaluationOrder As Integer, IpAddress As String, Facility As EvvaLinCommon.ManagedEnums.SyslogMonitorFacility, Severity As EvvaLinCommon.ManagedEnums.SyslogMonitorSeverity, Comparison As EvvaLinComparer.Comparers, ComparisonResult As String, AlertActionId As Integer, AlertMessage As String)
            ' ProbeId is handed to the base constructor and not stored by this class.
            MyBase.New(ProbeId)
            
            Me.Name = Name
            Me.EvaluationOrder = EvaluationOrder
            Me.IpAddress = IpAddress

            Me.Facility = Facility
            Me.Severity = Severity

            Me.Comparison = Comparison
            Me.ComparisonResult = ComparisonResult

            Me.AlertActionId = AlertActionId
            Me.AlertMessage = AlertMessage
        End Sub

    End Class

End Namespace
