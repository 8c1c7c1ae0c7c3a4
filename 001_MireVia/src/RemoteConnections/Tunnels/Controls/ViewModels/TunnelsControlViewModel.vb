' Decides whether the tunnels area is shown. On every tunnel manager message, IsVisible is
' recomputed from whether the manager has any active tunnels, and its change is raised.
' ActiveTunnels exposes the manager's tunnel item view models as a fresh list on each read.
Imports EvvaLinCommon.ManagedEnums
Imports MireVia.MessagingService.Interfaces
Imports MireVia.RemoteConnections.Tunnels.Classes
Imports MireVia.RemoteConnections.Tunnels.Interfaces

Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Common.Extensions
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.WindowService.Interfaces

Namespace RemoteConnections.Tunnels.Controls.ViewModels
    Public Class TunnelsControlViewModel
        Inherits ViewModelBase
        Implements IDisposable

        Private ReadOnly _mSI As IMessagingService = MireVia.MessagingService.MessagingService.Instance
        Private ReadOnly _tunnelManager As ITunnelManager

#Region " Window Service Properties "
        ''' <summary>
        ''' Shared, so every instance uses the one window service created when the type is first
        ''' used.
        ''' </summary>
        Private Shared _windowService As IWindowService = New IxbeDor.Services.WindowService.WindowService()
        Public Shared ReadOnly Property WindowService As IWindowService
            Get
                Return _windowService
            End Get
        End Property
#End Region
#Region " Tunnel Properties "
        Private _isVisible As Boolean
        Public ReadOnly Property IsVisible As Boolean
            Get
                Return _isVisible
            End Get
        End Property
        ''' <summary>
        ''' Stays Open, since nothing in this class assigns it.
        ''' </summary>
        Private _controlState As TunnelState = TunnelState.Open
        Public ReadOnly Property ControlState As TunnelState
            Get
                Return _controlState
            End Get
        End Property
#End Region
#Region " Tunnel Items Properties "
        ''' <summary>
        ''' Each read projects the dictionary values into a new list, so callers get a snapshot
        ''' rather than a live view.
        ''' </summary>
        Public ReadOnly Property ActiveTunnels As IEnumerable(Of TunnelContextMenuItemViewModel)
            Get
                Return _tunnelManager.ActiveTunnels.Select(Function(f) f.Value).ToList()
            End Get
        End Property
#End Region

        ''' <summary>
        ''' IsVisible stays False until the first message arrives, even if tunnels are already
        ''' active.
        ''' </summary>
        Public Sub New()
            _tunnelManager = objConfig.TunnelManager
            AddHandler _tunnelManager.MessageReceived, AddressOf TunnelManagerReceivedMessageEventHandler
        End Sub

        ''' <summary>
        ''' Reacts to any message, whatever its computer or action type. For example, the last
        ''' tunnel closing leaves Count 0 and hides the area.
        ''' </summary>
        Private Sub TunnelManagerReceivedMessageEventHandler(sender As Object, e As MessageReceivedEventArgs)
            If ActiveTunnels.Count > 0 Then
                _isVisible = True
            Else
                _isVisible = False
            End If
            NotifyPropertyChanged("IsVisible")
        End Sub

#Region " Dispose "
        Private disposedValue As Boolean

        ''' <summary>
        ''' Unsubscribing is the only cleanup. disposedValue is set even when disposing is False.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    RemoveHandler _tunnelManager.MessageReceived, AddressOf TunnelManagerReceivedMessageEventHandler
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
