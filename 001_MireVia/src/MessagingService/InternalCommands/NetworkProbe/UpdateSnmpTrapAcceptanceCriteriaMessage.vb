' Carries a changed SNMP trap acceptance rule. It inherits every rule field from
' AddSnmpTrapAcceptanceCriteriaMessage and adds TrapId to name the existing rule. Apart from that,
' only InternalCommandId differs, and it reports an update rather than an add.
Imports EvvaLinCommon
Imports MireVia.EvvaLinComparer
Imports MireVia.MessagingService.InternalCommands.Abstract

Namespace MessagingService.InternalCommands.NetworkProbe
    
    Public Class UpdateSnmpTrapAcceptanceCriteriaMessage
        Inherits AddSnmpTrapAcceptanceCriteriaMessage

        Public Property TrapId As Integer

        Public Overrides ReadOnly Property InternalCommandId As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.UpdateSnmpTrapAcceptanceCriteria
            End Get
        End Property

        Public Sub New(ProbeId As Integer, TrapId As Integer, Name As String, EvaluationOrder As Integer, IpAddress As String, Oid As String, OidComparison As Comparers, OidComparisonResult As String, GenericComparison As Comparers, GenericResult As String, SpecificComparison As Comparers, SpecificResult As String, AlertActionId As Integer, AlertMessage As String)
            ' TrapId comes second in this argument list, but it is assigned only after the base
            ' constructor has filled the inherited fields.
            MyBase.New(ProbeId, Name, EvaluationOrder, IpAddress, Oid, OidComparison, OidComparisonResult, GenericComparison, GenericResult, SpecificComparison, SpecificResult, AlertActionId, AlertMessage)

            Me.TrapId = TrapId
        End Sub
    End Class

End Namespace
