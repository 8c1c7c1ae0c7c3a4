' Models one computer's tunnel as a context-menu entry. It is built from a user name, target id
' and target name, and fills its children once, from the tunnel manager's menu builders. While
' TunnelState is Open, a 5-second timer rebuilds DataPoints from the tunnel stored under this
' item's tag in modTunnels.Tunnels. Most context-menu interface members are fixed stubs: they
' return False or Nothing and ignore assigned values. Dispose detaches the timer handler, stops
' and disposes the timer, and drops the manager reference.
Imports System.Timers
Imports System.Windows.Input

Imports EvvaLin.Data.Access.Models
Imports EvvaLinCommon.ManagedEnums
Imports MireVia.RemoteConnections.Tunnels.Interfaces

Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Common.Extensions
Imports IxbeDor.Interfaces

Namespace RemoteConnections.Tunnels.Controls.ViewModels
    Public Class TunnelContextMenuItemViewModel
        Inherits ViewModelBase
        Implements ITunnelContextMenuItemViewModel, Global.MireVia.Classes.ContextMenuHelper.Interfaces.IContextMenuBaseItem

        Private _tunnelManager As ITunnelManager

        ''' <summary>
        ''' Field initializers run before the constructor body, so _tunnelId already holds TunnelID
        ''' when New passes it to GetTunnelTag.
        ''' </summary>
        Private _tunnelId As Integer = TunnelID
        ''' <summary>
        ''' Key into modTunnels.Tunnels. It is computed once in New, from the id, user name, target
        ''' name and target id.
        ''' </summary>
        Private _tunnelTag As String

        Private _userName As String

#Region " Tunnel Properties "
        Private _targetId As Integer
        Public ReadOnly Property TargetId As Integer
            Get
                Return _targetId
            End Get
        End Property
        Private _targetName As String
        Public ReadOnly Property TargetName As String
            Get
                Return _targetName
            End Get
        End Property
        Private _tunnelState As TunnelState
        Public Property TunnelState As TunnelState
            Get
                Return _tunnelState
            End Get
            Set(value As TunnelState)
                ' The timer is created in New, so this setter relies on construction having
                ' finished. Open starts the periodic refresh and any other state stops it.
                SetProperty(_tunnelState, value)
                If value = TunnelState.Open Then
                    _refreshTimer.Start()
                Else
                    _refreshTimer.Stop()
                End If
            End Set
        End Property
#End Region
#Region " Redirector Properties "
        Private ReadOnly _activeRedirectors As IList(Of Redirector) = New List(Of Redirector)
        Public ReadOnly Property ActiveRedirectors As IList(Of Redirector)
            Get
                Return _activeRedirectors
            End Get
        End Property
#End Region
#Region " Ping Time Properties "
        Private _refreshTimer As Timers.Timer
        ''' <summary>
        ''' Cleared and refilled by UpdateDataPoints, so it holds at most one entry: the tunnel's
        ''' connection type mapped to its average ping time as text, for example PingTimeAvg 42
        ''' gives the value "42".
        ''' </summary>
        Private ReadOnly _dataPoints As IDictionary(Of String, String) = New Dictionary(Of String, String)()
        Public ReadOnly Property DataPoints As IDictionary(Of String, String) Implements ITunnelContextMenuItemViewModel.DataPoints
            Get
                Return _dataPoints
            End Get
        End Property
#End Region
#Region " Children Properties "
        Private ReadOnly _children As New BindableCollection(Of IContextMenuItem)

        ''' <summary>
        ''' Always reads False and discards assigned values, so selection is never kept.
        ''' </summary>
        Public Property IsSelected As Boolean
            Get
                Return False
            End Get
            Set(value As Boolean)
            End Set
        End Property

        Public ReadOnly Property Header As String Implements INamedItem.Header
            Get
                Return TargetName
            End Get
        End Property

        Public ReadOnly Property Children As IBindableCollection(Of IContextMenuItem) Implements IParent(Of IContextMenuItem).Children
            Get
                Return _children
            End Get
        End Property

        ''' <summary>
        ''' This public Command always returns Nothing. It is not the interface's Command, which
        ''' ContextMenuCommand below implements.
        ''' </summary>
        Public ReadOnly Property Command As IPermissionCommand
            Get
                Return Nothing
            End Get
        End Property

        Public Property CommandParameter As Object Implements IContextMenuItem.CommandParameter
            Get
                Return Nothing
            End Get
            Set(value As Object)
            End Set
        End Property

        Public Property Parent As IContextMenuItem Implements IContextMenuItem.Parent
            Get
                Return Nothing
            End Get
            Set(value As IContextMenuItem)
            End Set
        End Property

        Public ReadOnly Property Type As System.Type Implements IContextMenuItem.Type
            Get
                Return GetType(TunnelContextMenuItemViewModel)
            End Get
        End Property

        Public Property DisplayText As String Implements Global.MireVia.Classes.ContextMenuHelper.Interfaces.IContextMenuBaseItem.DisplayText
        Public Property Tag As Object Implements Global.MireVia.Classes.ContextMenuHelper.Interfaces.IContextMenuBaseItem.Tag
        Public Property Icon As IxbeDor.Classes.Constants.Icons? Implements Global.MireVia.Classes.ContextMenuHelper.Interfaces.IContextMenuBaseItem.Icon
        ''' <summary>
        ''' Private, so the menu framework reaches it only through IContextMenuItem.Command.
        ''' </summary>
        Private Property ContextMenuCommand As ICommand Implements IContextMenuItem.Command
#End Region

        ''' <summary>
        ''' Order matters: the tag needs the user name and target fields, and BuildChildren needs
        ''' _tunnelManager. The timer is created but not started; only setting TunnelState to Open
        ''' starts it.
        ''' </summary>
        Public Sub New(userName As String, targetId As Integer, targetName As String)
            _userName = userName
            _targetId = targetId
            _targetName = targetName
            _tunnelTag = TunnelTools.GetTunnelTag(_tunnelId, _userName, _targetName, _targetId)
            _tunnelManager = objConfig.TunnelManager
            ' Interval in milliseconds, so a refresh every 5 seconds while running.
            _refreshTimer = New Timers.Timer(5000)

            BuildChildren()

            AddHandler _refreshTimer.Elapsed, AddressOf HandleRefreshTimerAction
        End Sub

#Region " Children Methods "
        ''' <summary>
        ''' Children are appended once, in this order: redirector items, then connected-tunnel
        ''' items, then disconnected-tunnel items. Nothing here rebuilds them when tunnels change
        ''' later.
        ''' </summary>
        Private Sub BuildChildren()
            Children.AddRange(_tunnelManager.BuildRedirectorsContextMenuItems(ManagedTargetType.Computer, TargetId), False)
            Children.AddRange(_tunnelManager.BuildConnectedTunnelContextMenuItems(ManagedTargetType.Computer, TargetId, TargetName), False)
            Children.AddRange(_tunnelManager.BuildDisconnectedTunnelContextMenuItems(ManagedTargetType.Computer, TargetId, TargetName), False)
        End Sub

        ''' <summary>
        ''' Raised by System.Timers.Timer on a pool thread. Any exception from the refresh is logged
        ''' here with its message and not rethrown.
        ''' </summary>
        Private Sub HandleRefreshTimerAction(sender As Object, e As ElapsedEventArgs)
            Try
                UpdateDataPoints()
            Catch ex As Exception
                g_Logger.LogEvent("An error occured while the tunnel item was being refreshed. Error: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try
        End Sub

        ''' <summary>
        ''' Clearing first means a closed or missing tunnel leaves DataPoints empty. The change
        ''' notification is raised only when an entry was added, so a switch to empty raises none.
        ''' </summary>
        Public Sub UpdateDataPoints()
            DataPoints.Clear()
            If TunnelState = TunnelState.Open AndAlso modTunnels.Tunnels.ContainsKey(_tunnelTag) Then
                ' DirectCast throws if the stored entry is not a clsTunnel. The timer handler
                ' catches that, but a direct caller of UpdateDataPoints gets the exception.
                Dim tunnel = DirectCast(modTunnels.Tunnels(_tunnelTag), clsTunnel)
                DataPoints.Add(tunnel.ConnectionType, tunnel.PingTimeAvg.ToString())
                NotifyPropertyChanged("DataPoints")
            End If
        End Sub
#End Region

#Region " Dispose "
        Private disposedValue As Boolean

        ''' <summary>
        ''' disposedValue is set even when disposing is False, so later calls skip the cleanup
        ''' block.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    RemoveHandler _refreshTimer.Elapsed, AddressOf HandleRefreshTimerAction
                    _refreshTimer.Stop()
                    _refreshTimer.Dispose()
                    _tunnelManager = Nothing
                End If
            End If
            Me.disposedValue = True
        End Sub
        Public Sub Dispose()
            Dispose(True)
        End Sub
#End Region
    End Class
End Namespace
