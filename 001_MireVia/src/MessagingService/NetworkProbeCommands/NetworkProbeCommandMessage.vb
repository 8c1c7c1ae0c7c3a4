' Holds the state of one command sent to a network probe: ids, command kind and status,
' parameters, output text, an update time and flags, all exposed through
' INetworkProbeCommandMessage. A new instance starts as a monitored command whose Output holds a
' fixed issued notice. Every other property keeps its type default until a caller sets it.
Imports EvvaLinCommon

Namespace MessagingService.NetworkProbeCommands
    Public Class NetworkProbeCommandMessage
        Inherits Bases.MessageBase
        Implements INetworkProbeCommandMessage

        ''' <summary>
        ''' Initial Output text assigned by the constructor until real output replaces it.
        ''' </summary>
        Private Const CommandIssuedText = "Command Issued..."
        Public Property CommandId As Integer Implements INetworkProbeCommandMessage.CommandId
        Public Property CommandName As String Implements INetworkProbeCommandMessage.CommandName
        Public Property ProbeId As Integer Implements INetworkProbeCommandMessage.ProbeId
        Public Property NetworkProbeCommand As ManagedEnums.NetworkProbeCommandID Implements INetworkProbeCommandMessage.NetworkProbeCommand
        Public Property NetworkProbeCommandStatus As ManagedEnums.NetworkProbeCommandStatus Implements INetworkProbeCommandMessage.NetworkProbeCommandStatus
        Public Property Parameters As String Implements INetworkProbeCommandMessage.Parameters
        Public Property Output As String Implements INetworkProbeCommandMessage.Output
        Public Property FastTalk As Boolean Implements INetworkProbeCommandMessage.FastTalk
        Public Property DateUpdated As Date Implements INetworkProbeCommandMessage.DateUpdated
        Public Property IsMonitoredCommand As Boolean Implements INetworkProbeCommandMessage.IsMonitoredCommand
        ''' <summary>
        ''' CommandId, ProbeId, status and DateUpdated are left at their type defaults here, so
        ''' callers must set them before the message is used.
        ''' </summary>
        Public Sub New()
            Me.IsMonitoredCommand = True
            Me.Output = NetworkProbeCommandMessage.CommandIssuedText
        End Sub
    End Class
End Namespace
