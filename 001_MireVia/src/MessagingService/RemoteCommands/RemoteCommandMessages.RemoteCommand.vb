' Holds the state of one remote command as a MessageBase exposed through IRemoteCommandMessage:
' identifiers for the command and its target, a free-form parameter string, enum values for the
' command kind, target kind and status, and an integer named FastTalk. Every property is a
' read-write field stored as given, with no checks on ranges or on the parameter format.
Namespace MessagingService.RemoteCommands
    ''' <summary>
    ''' No constructor is declared, so a new instance holds zero in every numeric and enum property
    ''' and Nothing in Parameters until the setters run.
    ''' </summary>
    Public Class RemoteCommandMessage
        Inherits Bases.MessageBase
        Implements IRemoteCommandMessage

        ''' <summary>
        ''' CommandId is a Long, so assigning it to an Integer elsewhere needs a narrowing
        ''' conversion that can overflow.
        ''' </summary>
        Public Property CommandId() As Long Implements IRemoteCommandMessage.CommandId
            Get
                Return _CommandId
            End Get
            Set(ByVal value As Long)
                _CommandId = value
            End Set
        End Property
        Private _CommandId As Long

        Public Property Parameters() As String Implements IRemoteCommandMessage.Parameters
            Get
                Return _Parameters
            End Get
            Set(ByVal value As String)
                _Parameters = value
            End Set
        End Property
        Private _Parameters As String

        Public Property RemoteCommandID() As EvvaLinCommon.ManagedEnums.RemoteCommandIDs Implements IRemoteCommandMessage.RemoteCommandID
            Get
                Return _RemoteCommandID
            End Get
            Set(ByVal value As EvvaLinCommon.ManagedEnums.RemoteCommandIDs)
                _RemoteCommandID = value
            End Set
        End Property
        Private _RemoteCommandID As EvvaLinCommon.ManagedEnums.RemoteCommandIDs

        Public Property TargetId() As Integer Implements IRemoteCommandMessage.TargetId
            Get
                Return _TargetId
            End Get
            Set(ByVal value As Integer)
                _TargetId = value
            End Set
        End Property
        Private _TargetId As Integer

        Public Property TargetType() As Constants.TargetTypes Implements IRemoteCommandMessage.TargetType
            Get
                Return _TargetType
            End Get
            Set(ByVal value As Constants.TargetTypes)
                _TargetType = value
            End Set
        End Property
        Private _TargetType As Constants.TargetTypes

        Public Property FastTalk() As Integer Implements IRemoteCommandMessage.FastTalk
            Get
                Return _FastTalk
            End Get
            Set(ByVal value As Integer)
                _FastTalk = value
            End Set
        End Property
        Private _FastTalk As Integer

        Public Property RemoteCommandStatus() As EvvaLinCommon.ManagedEnums.RemoteCommandStatus Implements IRemoteCommandMessage.RemoteCommandStatus
            Get
                Return _RemoteCommandStatus
            End Get
            Set(ByVal value As EvvaLinCommon.ManagedEnums.RemoteCommandStatus)
                _RemoteCommandStatus = value
            End Set
        End Property
        Private _RemoteCommandStatus As EvvaLinCommon.ManagedEnums.RemoteCommandStatus
    End Class
    Public Class RemoteCommandMessageDecoder

    End Class
End Namespace
