Imports System.Collections.Concurrent
Imports System.Reflection
Imports MireVia.RemoteConnections.Tunnels.Classes
Imports MireVia.RemoteConnections.Tunnels.Controls.ViewModels
Imports MireVia.RemoteConnections.Tunnels.Interfaces
Imports Xunit

''' <summary>
''' The computer screen's tunnel status control (TunnelControlViewModel) against the tunnel
''' manager it follows.
''' </summary>
Public Class TunnelControlViewModelTests
    ''' <summary>
    ''' The manager's tunnel table and event; the real one registers WPF windows when it is made.
    ''' </summary>
    Private Class Manager
        Implements ITunnelManager
        Public Event MessageReceived As EventHandler(Of MessageReceivedEventArgs) Implements ITunnelManager.MessageReceived
        Public ReadOnly Property Listeners As Integer
            Get
                Return If(MessageReceivedEvent Is Nothing, 0, MessageReceivedEvent.GetInvocationList().Length)
            End Get
        End Property
        Public ReadOnly Property ActiveTunnels As New ConcurrentDictionary(Of Integer, TunnelContextMenuItemViewModel) Implements ITunnelManager.ActiveTunnels
        Public ReadOnly Property TunnelEnabledComputers As IList(Of Integer) Implements ITunnelManager.TunnelEnabledComputers
        Public ReadOnly Property Redirectors As IList(Of Global.EvvaLin.Data.Access.Models.Redirector) Implements ITunnelManager.Redirectors
        Public ReadOnly Property Tunnels As Hashtable Implements ITunnelManager.Tunnels
        Public ReadOnly Property ConnectionFactory As Global.EvvaLinCommon.IEvvaLinConnectionFactory Implements ITunnelManager.ConnectionFactory
        Public ReadOnly Property ConnectionSettings As Global.EvvaLinCommon.IEvvaLinConnectionSettings Implements ITunnelManager.ConnectionSettings
        Public Function ComputerHasRedirectorPermission(computerId As Integer) As Boolean Implements ITunnelManager.ComputerHasRedirectorPermission
        End Function
        Public Function TunnelsEnabled() As Boolean Implements ITunnelManager.TunnelsEnabled
        End Function
        Public Sub SetTunnelEnabledCommputers() Implements ITunnelManager.SetTunnelEnabledCommputers
        End Sub
        Public Sub GetRedirectors() Implements ITunnelManager.GetRedirectors
        End Sub
        Public Function BuildRedirectorsContextMenuItems(targetType As Global.EvvaLinCommon.ManagedEnums.ManagedTargetType, targetId As Integer) As IEnumerable(Of Global.IxbeDor.Interfaces.IContextMenuItem) Implements ITunnelManager.BuildRedirectorsContextMenuItems
        End Function
        Public Function BuildConnectedTunnelContextMenuItems(targetType As Global.EvvaLinCommon.ManagedEnums.ManagedTargetType, targetId As Integer, targetName As String) As IEnumerable(Of Global.IxbeDor.Interfaces.IContextMenuItem) Implements ITunnelManager.BuildConnectedTunnelContextMenuItems
        End Function
        Public Function BuildDisconnectedTunnelContextMenuItems(targetType As Global.EvvaLinCommon.ManagedEnums.ManagedTargetType, targetId As Integer, targetName As String) As IEnumerable(Of Global.IxbeDor.Interfaces.IContextMenuItem) Implements ITunnelManager.BuildDisconnectedTunnelContextMenuItems
        End Function
        Public Function MayTunnelDisableLogging(tunnelTag As String) As Boolean Implements ITunnelManager.MayTunnelDisableLogging
        End Function
        Public Function DoesTunnelExist(tunnelTag As String) As Boolean Implements ITunnelManager.DoesTunnelExist
        End Function
        Public Function DoesTunnelNotExist(tunnelTag As String) As Boolean Implements ITunnelManager.DoesTunnelNotExist
        End Function
        Public Sub TunnelsInternalMessageHandler(message As MessagingService.InternalCommands.Tunnel.TunnelInternalCommandMessageBase) Implements ITunnelManager.TunnelsInternalMessageHandler
        End Sub
        Public Sub TunnelStartedHandler(sender As clsTunnel) Implements ITunnelManager.TunnelStartedHandler
        End Sub
        Public Sub TunnelFinishedHandler(sender As clsTunnel, errorCode As Integer, errorText As String) Implements ITunnelManager.TunnelFinishedHandler
        End Sub
        Public Sub RedirectorStartedHandler(sender As clsTunnel, redirector As RemoteConnections.Redirectors.Classes.Redirector) Implements ITunnelManager.RedirectorStartedHandler
        End Sub
        Public Sub RedirectorStoppedHandler(sender As clsTunnel, redirector As RemoteConnections.Redirectors.Classes.Redirector) Implements ITunnelManager.RedirectorStoppedHandler
        End Sub
    End Class

    Private ReadOnly _manager As New Manager()

    Public Sub New()
        SignIn()
        modTunnels.Tunnels = Hashtable.Synchronized(New Hashtable)
        modMain.objConfig.TunnelManager = _manager
    End Sub

    <Fact>
    Public Sub DisposedControl_NoLongerListensToTheManager()
        Dim control As New TunnelControlViewModel(5, "pc five")
        Assert.Equal(1, _manager.Listeners)
        control.Dispose()
        Assert.Equal(0, _manager.Listeners)
    End Sub

    <Fact>
    Public Sub ControlForAnAlreadyOpenTunnel_ShowsItsConnectionTypeAndPing()
        ' The manager's entry for computer 6 is open (its menu items need WPF, so it is made bare).
        Dim entry = DirectCast(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(TunnelContextMenuItemViewModel)), TunnelContextMenuItemViewModel)
        GetType(TunnelContextMenuItemViewModel).GetField("_tunnelState", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(entry, Global.EvvaLinCommon.ManagedEnums.TunnelState.Open)
        _manager.ActiveTunnels(6) = entry
        modTunnels.Tunnels(RemoteConnections.Tunnels.TunnelTools.GetTunnelTag(modTunnels.TunnelID, "admin", "pc six", 6)) = New clsTunnel() With {.ConnectionType = "Relay", .PingTimeAvg = 42}

        Dim control As New TunnelControlViewModel(6, "pc six")
        Try
            ' The control refreshes every five seconds.
            Threading.Thread.Sleep(5600)
            Assert.Equal("Relay: ", control.ConnectionType)
            Assert.Equal("42ms", control.AverageConnectionSpeed)
        Finally
            control.Dispose()
        End Try
    End Sub
End Class
