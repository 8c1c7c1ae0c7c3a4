' Contract for managing tunnels and redirectors to remote computers. It keeps active tunnels by
' integer key, the computers allowed to tunnel and the known redirectors. It builds context menu
' items for connected and disconnected targets and receives callbacks as tunnels and redirectors
' start, stop or finish. SetTunnelEnabledCommputers and GetRedirectors are Subs with no parameters
' or return value, so their effect lands in the manager's own state.
Imports System.Collections.Concurrent
Imports EvvaLinCommon
Imports MireVia.RemoteConnections.Tunnels.Classes
Imports MireVia.MessagingService.InternalCommands.Tunnel
Imports EvvaLinCommon.ManagedEnums
Imports EvvaLin.Data.Access.Models
Imports IxbeDor.Interfaces
Imports MireVia.RemoteConnections.Tunnels.Controls.ViewModels
Imports MireVia.RemoteConnections.Redirectors.Interfaces
Imports MireVia.RemoteConnections.Redirectors.Classes
Imports nsoftware.IPWorksSSL

Namespace RemoteConnections.Tunnels.Interfaces
Public Interface ITunnelManager

#Region " Events "
    Event MessageReceived As EventHandler(Of Classes.MessageReceivedEventArgs)
#End Region

#Region " Properties "
    ''' <summary>
    ''' ConcurrentDictionary lets several threads add and remove entries without outside locking.
    ''' </summary>
    ReadOnly Property ActiveTunnels As ConcurrentDictionary(Of Integer, TunnelContextMenuItemViewModel)

    ReadOnly Property TunnelEnabledComputers As IList(Of Integer)

    ''' <summary>
    ''' Holds the data-model Redirector type, not the Redirectors.Classes type used by the handlers
    ''' below.
    ''' </summary>
    ReadOnly Property Redirectors As IList(Of EvvaLin.Data.Access.Models.Redirector)

    ''' <summary>
    ''' Tunnels is an untyped Hashtable, so keys and values need casting when read.
    ''' </summary>
    ReadOnly Property Tunnels As Hashtable
    ReadOnly Property ConnectionFactory As IEvvaLinConnectionFactory
    ReadOnly Property ConnectionSettings As IEvvaLinConnectionSettings
#End Region

#Region " Methods "

    Function ComputerHasRedirectorPermission(computerId As Integer) As Boolean

    Function TunnelsEnabled() As Boolean

    Sub SetTunnelEnabledCommputers()

    Sub GetRedirectors()

    Function BuildRedirectorsContextMenuItems(targetType As ManagedTargetType, targetId As Integer) As IEnumerable(Of IContextMenuItem)

    Function BuildConnectedTunnelContextMenuItems(targetType As ManagedTargetType, targetId As Integer, targetName As String) As IEnumerable(Of IContextMenuItem)

    Function BuildDisconnectedTunnelContextMenuItems(targetType As ManagedTargetType, targetId As Integer, targetName As String) As IEnumerable(Of IContextMenuItem)

    Function MayTunnelDisableLogging(tunnelTag As String) As Boolean

    Function DoesTunnelExist(tunnelTag As String) As Boolean

    ''' <summary>
    ''' Negated twin of DoesTunnelExist, usable where a predicate for a missing tunnel is needed.
    ''' </summary>
    Function DoesTunnelNotExist(tunnelTag As String) As Boolean

    Sub TunnelsInternalMessageHandler(message As TunnelInternalCommandMessageBase)

    Sub TunnelStartedHandler(sender As clsTunnel)

    ''' <summary>
    ''' Reports the tunnel together with an error code and text when it finishes.
    ''' </summary>
    Sub TunnelFinishedHandler(sender As clsTunnel, errorCode As Integer, errorText As String)

    ''' <summary>
    ''' Fully qualified to the Classes Redirector, which differs from the data-model Redirector in
    ''' the Redirectors list.
    ''' </summary>
    Sub RedirectorStartedHandler(sender As clsTunnel, redirector As MireVia.RemoteConnections.Redirectors.Classes.Redirector)

    Sub RedirectorStoppedHandler(sender As clsTunnel, redirector As MireVia.RemoteConnections.Redirectors.Classes.Redirector)

#End Region

End Interface
End Namespace
