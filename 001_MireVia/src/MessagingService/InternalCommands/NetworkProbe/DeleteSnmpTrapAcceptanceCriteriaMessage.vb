' Requests deletion of one SNMP trap acceptance rule, identified only by TrapId.
' UpdateSnmpTrapAcceptanceCriteriaMessage carries the same key.
Imports EvvaLinCommon
Imports MireVia.MessagingService.InternalCommands.Abstract

Namespace MessagingService.InternalCommands.NetworkProbe
    Public Class DeleteSnmpTrapAcceptanceCriteriaMessage
        Inherits NetworkProbeInternalCommandMessageBase

        Public Property TrapId As Integer

        Public Overrides ReadOnly Property InternalCommandId As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.DeleteSnmpTrapAcceptanceCriteria
            End Get
        End Property

        Public Sub New(TrapId As Integer)
            ' No probe id is taken as an argument, so the base always receives 0.
            MyBase.New(0)
            Me.TrapId = TrapId
        End Sub
    End Class
End Namespace
