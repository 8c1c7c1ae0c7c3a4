' Event data giving the computer id of a tunnel and the lifecycle step that occurred for that
' tunnel or one of its redirectors. Both values are set by the constructor and can be changed
' afterwards.
Namespace RemoteConnections.Tunnels.Classes
Public Class MessageReceivedEventArgs
    Inherits EventArgs

    Private _TunnelComputerId As Integer
    Public Property TunnelComputerId() As Integer
        Get
            Return _TunnelComputerId
        End Get
        Set(ByVal value As Integer)
            _TunnelComputerId = value
        End Set
    End Property

    Private _ActionType As MessageActionType
    Public Property ActionType() As MessageActionType
        Get
            Return _ActionType
        End Get
        Set(ByVal value As MessageActionType)
            _ActionType = value
        End Set
    End Property

    Public Sub New(ByVal tunnelComputerId As Integer, ByVal messageActionType As MessageActionType)
        Me.TunnelComputerId = tunnelComputerId
        Me.ActionType = messageActionType
    End Sub

    ''' <summary>
    ''' Each member has an explicit value from 0 to 4, so stored or compared numbers stay the same
    ''' if the members are reordered.
    ''' </summary>
    Public Enum MessageActionType As Integer
        TunnelOpening = 0
        TunnelOpened = 1
        TunnelClosed = 2
        RedirectorStarted = 3
        RedirectorClosed = 4
    End Enum

End Class
End Namespace
