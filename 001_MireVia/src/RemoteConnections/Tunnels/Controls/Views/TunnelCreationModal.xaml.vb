' Declares the TunnelCreationModal view class with no members of its own.
Namespace RemoteConnections.Tunnels.Controls.Views
    Public Class TunnelCreationModal

    End Class
End Namespace
