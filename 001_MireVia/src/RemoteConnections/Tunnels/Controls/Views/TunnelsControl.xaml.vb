' WPF user control code-behind that exposes a bindable tunnel state and, when either mouse button
' is released over it, opens a context menu listing the view model's active tunnels. The view
' model is read from DataContext at click time, so DataContext must hold a TunnelsControlViewModel
' before any click.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor
Imports MireVia.RemoteConnections.Tunnels.Controls.ViewModels
Imports MireVia.RemoteConnections.Tunnels.Controls.Views

Namespace RemoteConnections.Tunnels.Controls.Views
    Partial Public Class TunnelsControl
#Region "Dependency Properties"

        ''' <summary>
        ''' Registered without metadata, so no default value or change callback is supplied here.
        ''' </summary>
        Public Shared TunnelsControlStateProperty As DependencyProperty = DependencyProperty.Register(
            "TunnelsControlState", GetType(TunnelState), GetType(TunnelsControl))

#End Region

        Private ReadOnly _previewMouseLeftButtonDownCommand As ICommand = New RelayCommand(AddressOf PreviewMouseLeftButtonDownAction, Nothing, Nothing, False, Nothing)

        Public Sub New()
            ' This call is required by the designer.
            InitializeComponent()
            ' Add any initialization after the InitializeComponent() call.
        End Sub

        Private ReadOnly Property ViewModel() As TunnelsControlViewModel
            Get
                ' CType throws if DataContext holds another type; if it is Nothing, the result is
                ' Nothing and callers then fail on member access.
                Return CType(DataContext, TunnelsControlViewModel)
            End Get
        End Property

#Region "Properties"

        Public Property TunnelsControlState() As TunnelState
            Get
                Return CType(GetValue(TunnelsControlStateProperty), TunnelState)
            End Get
            Set(ByVal value As TunnelState)
                SetValue(TunnelsControlStateProperty, value)
            End Set
        End Property

        Public ReadOnly Property PreviewMouseLeftButtonDownCommand() As ICommand
            Get
                Return Me._previewMouseLeftButtonDownCommand
            End Get
        End Property

#End Region

#Region "Methods"

        Private Sub PreviewMouseLeftButtonDownAction(ByVal param As Object)
        End Sub

        Private Sub TunnelsControl_MouseLeftButtonUp(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
            ' A fresh menu is built on each click, so its items come from ActiveTunnels as it
            ' stands at that moment.
            Dim menu As New ContextMenu
            menu.ItemsSource = ViewModel.ActiveTunnels
            ' Anchors the menu to the clicked element; the cast throws if the sender is not a
            ' FrameworkElement.
            menu.PlacementTarget = CType(sender, FrameworkElement)
            menu.IsOpen = True
        End Sub

        ''' <summary>
        ''' Same steps as the left-button handler, so both buttons open an identical menu.
        ''' </summary>
        Private Sub TunnelsControl_MouseRightButtonUp(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
            Dim menu As New ContextMenu
            menu.ItemsSource = ViewModel.ActiveTunnels
            menu.PlacementTarget = CType(sender, FrameworkElement)
            menu.IsOpen = True
        End Sub

#End Region

    End Class
End Namespace
