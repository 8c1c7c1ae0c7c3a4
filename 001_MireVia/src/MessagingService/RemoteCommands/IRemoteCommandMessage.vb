Imports MireVia.MessagingService.Interfaces

Namespace MessagingService.RemoteCommands
    ''' <summary>
    ''' A command for an agent (a row of the commands table once sent).
    ''' </summary>
    Public Interface IRemoteCommandMessage
        Inherits IMessage
        Property CommandId As Long
        Property Parameters As String
        Property RemoteCommandID As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
        Property TargetId As Integer
        Property TargetType As Constants.TargetTypes
        Property FastTalk As Integer
        Property RemoteCommandStatus As EvvaLinCommon.ManagedEnums.RemoteCommandStatus
    End Interface
End Namespace
