Imports EvvaLinCommon.ManagedEnums

Namespace ComputerScreen.ViewModels
    ''' <summary>
    ''' One SNMP trap filter row of a network probe: the trap it matches (address, OID, generic and
    ''' specific comparisons), its evaluation order and the alert it raises.
    ''' </summary>
    Public Class SnmpTrapAcceptanceCriteriaViewModel
        Inherits IxbeDor.ViewModelBase

        Public Property Id As Integer
        Public Property Name As String
        Public Property EvaluationOrder As Integer
        Public Property IpAddress As String
        Public Property Oid As String
        Public Property OidComparison As EvvaLinComparer.Comparers
        Public Property OidComparisonResult As String
        Public Property GenericComparison As EvvaLinComparer.Comparers
        Public Property GenericResult As String
        Public Property SpecificComparison As EvvaLinComparer.Comparers
        Public Property SpecificResult As String
        Public Property AlertActionId As Integer
        Public Property AlertName As String
        Public Property AlertMessage As String
        ' Acceptance criteria rows as stored per probe
        Public Property StatusId As Integer
        Public Property StatusColumn As Object
        Public Property MatchValue As String
        Public Property IgnoreCase As Boolean
    End Class

    ''' <summary>
    ''' One syslog filter row of a network probe: the facility, severity and text comparison it
    ''' matches, its evaluation order and the alert it raises.
    ''' </summary>
    Public Class SyslogMonitorViewModel
        Inherits IxbeDor.ViewModelBase

        Public Property Id As Integer
        Public Property Name As String
        Public Property EvaluationOrder As Integer
        Public Property IpAddress As String
        Public Property Facility As Object
        Public Property Severity As SyslogMonitorSeverity
        Public Property Comparison As EvvaLinComparer.Comparers
        Public Property Result As String
        Public Property AlertActionId As Integer
        Public Property AlertName As String
        Public Property AlertMessage As String
        Public Property Level As Object
        Public Property Keyword As String
        Public Property ExcludeConfiguredActionsOnMatch As Boolean
    End Class
End Namespace
