' Message carrying one network probe command: ids, name, parameters, status, output and update
' time, all through read-write properties.
Imports EvvaLinCommon.ManagedEnums
Imports MireVia.MessagingService.Interfaces

Namespace MessagingService.NetworkProbeCommands
Public Interface INetworkProbeCommandMessage
    Inherits IMessage

#Region " Properties "
    Property CommandId As Integer

    Property CommandName As String

    Property ProbeId As Integer

    ''' <summary>
    ''' Holds the command kind as an enum, next to the numeric CommandId.
    ''' </summary>
    Property NetworkProbeCommand As NetworkProbeCommandID

    Property Parameters As String

    Property NetworkProbeCommandStatus As NetworkProbeCommandStatus

    Property Output As String

    Property FastTalk As Boolean

    Property DateUpdated As Date

    Property IsMonitoredCommand As Boolean
#End Region

#Region " Methods "

#End Region

End Interface
End Namespace
