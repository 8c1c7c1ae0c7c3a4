' Requests deletion of one received SNMP trap record for a probe. The record is identified by its
' OID, trap OID, trap value and receive time taken together.
Imports EvvaLinCommon
Imports MireVia.MessagingService.InternalCommands.Abstract

Namespace MessagingService.InternalCommands.NetworkProbe
    Public Class DeleteReceivedSnmpTrapMessage
        Inherits NetworkProbeInternalCommandMessageBase

        Public Property Oid As String
        Public Property TrapOid As String
        Public Property TrapValue As String
        Public Property ReceivedTime As Date

        Public Overrides ReadOnly Property InternalCommandId As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.DeleteReceivedSnmpTrap
            End Get
        End Property

        ''' <summary>
        ''' The RecordTime argument is stored in ReceivedTime, so callers that use named arguments
        ''' must write RecordTime.
        ''' </summary>
        Public Sub New(ProbeId As Integer, Oid As String, TrapOid As String, TrapValue As String, RecordTime As Date)
            MyBase.New(ProbeId)
            Me.Oid = Oid
            Me.TrapOid = TrapOid
            Me.TrapValue = TrapValue
            Me.ReceivedTime = RecordTime
        End Sub
    End Class
End Namespace
