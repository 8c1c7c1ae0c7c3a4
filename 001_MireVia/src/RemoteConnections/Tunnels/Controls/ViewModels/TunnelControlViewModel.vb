' Shows the tunnel status of one computer. ControlState starts Disabled, is seeded from the
' manager's ActiveTunnels, and then follows manager messages for the same computer id. While the
' state is Open, a 5-second timer copies connection type and average ping from modTunnels.Tunnels
' into two display strings, and raises their change notices on the UI thread. ControlContextMenu
' is rebuilt from the current state on every read. _timerLock serializes timer ticks, message
' handling and disposal, and the timer is set to Nothing on dispose so late handlers return early.
Imports System.Timers

Imports EvvaLin.Data.Access.Models
Imports EvvaLinCommon.ManagedEnums
Imports MireVia.MessagingService.Interfaces
Imports MireVia.RemoteConnections.Tunnels.Classes
Imports MireVia.RemoteConnections.Tunnels.Interfaces

Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Common.Extensions
Imports IxbeDor.Interfaces

Namespace RemoteConnections.Tunnels.Controls.ViewModels
    Public Class TunnelControlViewModel
        Inherits ViewModelBase
        Implements IDisposable

        ''' <summary>
        ''' Guards _refreshTimer across the timer thread, the message handler and Dispose. Dispose
        ''' sets the timer to Nothing inside this lock, which the message handler checks.
        ''' </summary>
        Private ReadOnly _timerLock As New Object

        Private ReadOnly _mSI As IMessagingService = MireVia.MessagingService.MessagingService.Instance

        Private ReadOnly _tunnelManager As ITunnelManager

        Private ReadOnly _tunnelTag As String
        Private ReadOnly _computerId As Integer
        Private ReadOnly _computerName As String

        ''' <summary>
        ''' The same instance is cleared and refilled on each get. Disabled yields redirector plus
        ''' disconnected items, Open yields redirector plus connected items, and any other state,
        ''' such as Closed while opening, yields an empty menu.
        ''' </summary>
        Private ReadOnly _controlContextMenu As IBindableCollection(Of IContextMenuItem) = New BindableCollection(Of IContextMenuItem)
        Public ReadOnly Property ControlContextMenu As IBindableCollection(Of IContextMenuItem)
            Get
                _controlContextMenu.Clear()
                If ControlState = TunnelState.Disabled Then
                    _controlContextMenu.AddRange(_tunnelManager.BuildRedirectorsContextMenuItems(ManagedTargetType.Computer, _computerId), False)
                    _controlContextMenu.AddRange(_tunnelManager.BuildDisconnectedTunnelContextMenuItems(ManagedTargetType.Computer, _computerId, _computerName), False)
                ElseIf ControlState = TunnelState.Open Then
                    _controlContextMenu.AddRange(_tunnelManager.BuildRedirectorsContextMenuItems(ManagedTargetType.Computer, _computerId), False)
                    _controlContextMenu.AddRange(_tunnelManager.BuildConnectedTunnelContextMenuItems(ManagedTargetType.Computer, _computerId, _computerName), False)
                End If
                Return _controlContextMenu
            End Get
        End Property

        ''' <summary>
        ''' Disabled by default, so a computer with no active tunnel offers the disconnected menu.
        ''' </summary>
        Private _controlState As TunnelState = TunnelState.Disabled
        Public Property ControlState As TunnelState
            Get
                Return _controlState
            End Get
            Private Set(value As TunnelState)
                ' Private, so only the constructor and the message handler, through the
                ' dispatcher, change the state.
                SetProperty(_controlState, value)
            End Set
        End Property

#Region " Tunnel Information "
        Private _refreshTimer As Timers.Timer
        Private _connectionType As String
        Public ReadOnly Property ConnectionType As String
            Get
                Return _connectionType
            End Get
        End Property
        Private _averageConnectionSpeed As String
        Public ReadOnly Property AverageConnectionSpeed As String
            Get
                Return _averageConnectionSpeed
            End Get
        End Property
#End Region

        Public Sub New(computerId As Integer, computerName As String)
            _computerId = computerId
            _computerName = computerName
            _tunnelManager = objConfig.TunnelManager
            ' Must equal the key under which the tunnel is stored in modTunnels.Tunnels, or the
            ' refresh finds nothing.
            _tunnelTag = TunnelTools.GetTunnelTag(TunnelID, objConfig.Username, computerName, computerId)
            _refreshTimer = New Timers.Timer(5000)
            ' ActiveTunnels is keyed by computer id. A tunnel that is already open starts the
            ' refresh here, as a TunnelOpened or RedirectorStarted message does.
            If _tunnelManager.ActiveTunnels.ContainsKey(_computerId) Then
                ControlState = _tunnelManager.ActiveTunnels(_computerId).TunnelState
            End If
            ' Subscriptions come after seeding the state, and the timer starts only once its
            ' handler is attached.
            AddHandler _tunnelManager.MessageReceived, AddressOf TunnelManagerReceivedMessageEventHandler
            AddHandler _refreshTimer.Elapsed, AddressOf HandleRefreshTimerAction
            If ControlState = TunnelState.Open Then _refreshTimer.Start()
        End Sub

#Region " Information "
        ''' <summary>
        ''' Runs on a timer pool thread. The fields are written under the lock and the notifications
        ''' are queued to the UI thread. For example, PingTimeAvg 42 gives AverageConnectionSpeed
        ''' "42ms", and ConnectionType gets ": " appended.
        ''' </summary>
        Private Sub HandleRefreshTimerAction(sender As Object, e As ElapsedEventArgs)
            SyncLock _timerLock
                Try
                    If ControlState = TunnelState.Open AndAlso modTunnels.Tunnels.ContainsKey(_tunnelTag) Then
                        Dim tunnel = DirectCast(modTunnels.Tunnels(_tunnelTag), clsTunnel)

                        _connectionType = tunnel.ConnectionType & ": "
                        _averageConnectionSpeed = CStr(tunnel.PingTimeAvg) & "ms"

                        ' The returned Task is not awaited, so the lock is released before the UI
                        ' raises the notifications.
                        ExecuteOnUiThreadAsync(Sub()
                                                   NotifyPropertyChanged("ConnectionType")
                                                   NotifyPropertyChanged("AverageConnectionSpeed")
                                               End Sub)
                    End If
                Catch ex As Exception
                    g_Logger.LogEvent("An error occured while the tunnel control was getting refreshed. Error: " & ex.Message, EventLogEntryType.Error, 1, False)
                End Try
            End SyncLock
        End Sub
#End Region

#Region " Control Methods "
        ''' <summary>
        ''' A message for another computer, or an action type not listed below, returns without
        ''' touching ControlState or the timer.
        ''' </summary>
        Private Async Sub TunnelManagerReceivedMessageEventHandler(sender As Object, e As MessageReceivedEventArgs)
            ' Every path that reaches the Await assigns a state in the Select. Unlisted messages
            ' return early.
            Dim commandState As TunnelState = TunnelState.Disabled
            SyncLock _timerLock
                ' A Nothing timer means Dispose already ran, so the message is ignored.
                If _refreshTimer Is Nothing OrElse e Is Nothing Then
                    Return
                End If
                If _computerId = e.TunnelComputerId Then
                    ' TunnelOpening maps to Closed and stops the refresh. TunnelOpened and
                    ' RedirectorStarted map to Open and start it. TunnelClosed and
                    ' RedirectorClosed map to Disabled and stop it.
                    Select Case e.ActionType
                        Case MessageReceivedEventArgs.MessageActionType.TunnelOpening
                            commandState = TunnelState.Closed
                            _refreshTimer.Stop()
                        Case MessageReceivedEventArgs.MessageActionType.TunnelOpened
                            commandState = TunnelState.Open
                            _refreshTimer.Start()
                        Case MessageReceivedEventArgs.MessageActionType.TunnelClosed
                            commandState = TunnelState.Disabled
                            _refreshTimer.Stop()
                        Case MessageReceivedEventArgs.MessageActionType.RedirectorClosed
                            commandState = TunnelState.Disabled
                            _refreshTimer.Stop()
                        Case MessageReceivedEventArgs.MessageActionType.RedirectorStarted
                            commandState = TunnelState.Open
                            _refreshTimer.Start()
                        Case Else
                            Return
                    End Select
                Else
                    Return
                End If
            End SyncLock
            ' Visual Basic does not allow Await inside SyncLock, so the UI update happens after
            ' the lock. The ControlState setter raises its change notice on the dispatcher thread.
            Await ExecuteOnUiThreadAsync(Sub()
                                             NotifyPropertyChanged("Tunnels")
                                             ControlState = commandState
                                         End Sub)
        End Sub

        ''' <summary>
        ''' Dispatcher.BeginInvoke returns an awaitable DispatcherOperation, so the Task finishes
        ''' after the action has run on the UI thread. It needs Application.Current to exist.
        ''' </summary>
        Private Async Function ExecuteOnUiThreadAsync(action As System.Action) As Task
            Await System.Windows.Application.Current.Dispatcher.BeginInvoke(action)
        End Function
#End Region

#Region " Dispose "
        Private disposedValue As Boolean

        ''' <summary>
        ''' The class unsubscribes from the manager first. Then, under the lock, it stops, detaches,
        ''' disposes and clears the timer, so a handler already waiting on the lock sees Nothing.
        ''' disposedValue is set even when disposing is False.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    RemoveHandler _tunnelManager.MessageReceived, AddressOf TunnelManagerReceivedMessageEventHandler
                    SyncLock _timerLock
                        _refreshTimer.Stop()
                        RemoveHandler _refreshTimer.Elapsed, AddressOf HandleRefreshTimerAction
                        _refreshTimer.Dispose()
                        _refreshTimer = Nothing
                    End SyncLock
                End If
            End If
            Me.disposedValue = True
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
        End Sub
#End Region

    End Class
End Namespace
