' A user control that shows notification messages in a dropdown and offers clear and mark-as-read
' actions through a right-click context menu. Its dependency properties receive the message
' collection, the unread count and the two commands from bindings. ClickCommand toggles the
' dropdown named NotificationItems and opens it only when the collection has items. The context
' menu is built fresh on each right-button release from the two bound commands.
Imports System.Collections.ObjectModel
Imports MireVia.Localization
Imports MireVia.MessagingService.Notifications
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Interfaces

Namespace ComputerScreen.Controls
    Partial Public Class NotificationDropdown
        Inherits System.Windows.Controls.UserControl

        ''' <summary>
        ''' This property is registered without metadata, so ItemsSource is Nothing until it is
        ''' bound or set. ClickAction reads its Count when opening the dropdown.
        ''' </summary>
        Public Shared ItemsSourceProperty As System.Windows.DependencyProperty = _
            System.Windows.DependencyProperty.Register( _
                "ItemsSource", _
                GetType(ObservableCollection(Of INotificationMessage)), _
                GetType(NotificationDropdown))

        Public Shared ClearNotificationsCommandProperty As System.Windows.DependencyProperty = _
            System.Windows.DependencyProperty.Register( _
                "ClearNotificationsCommand", _
                GetType(RelayCommand), _
                GetType(NotificationDropdown))

        Public Shared MarkAsReadCommandProperty As System.Windows.DependencyProperty = _
               System.Windows.DependencyProperty.Register( _
                   "MarkAsReadCommand", _
                   GetType(RelayCommand), _
                   GetType(NotificationDropdown))

        Public Shared UnreadCountProperty As System.Windows.DependencyProperty = _
            System.Windows.DependencyProperty.Register( _
                "UnreadCount", _
                GetType(Integer), _
                GetType(NotificationDropdown))

        ''' <summary>
        ''' The command is created once per control in the field initializer, so ClickCommand hands
        ''' out the same instance on every read.
        ''' </summary>
        Private _clickCommand As System.Windows.Input.ICommand = _
            New RelayCommand(AddressOf ClickAction)

        Public Sub New()

            ' This call is required by the designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.

        End Sub

        Public Property ItemsSource() As ObservableCollection(Of INotificationMessage)
            Get
                ' These CLR wrappers only forward to GetValue and SetValue. Bindings set the
                ' dependency property directly and bypass any code added to a wrapper.
                Return GetValue(ItemsSourceProperty)
            End Get
            Set(ByVal value As ObservableCollection(Of INotificationMessage))
                SetValue(ItemsSourceProperty, value)
            End Set
        End Property

        Public Property UnreadCount As Integer
            Get
                Return GetValue(UnreadCountProperty)
            End Get
            Set(ByVal value As Integer)
                SetValue(UnreadCountProperty, value)
            End Set
        End Property

        Public Property ClearNotificationsCommand() As RelayCommand
            Get
                Return GetValue(ClearNotificationsCommandProperty)
            End Get
            Set(ByVal value As RelayCommand)
                SetValue(ClearNotificationsCommandProperty, value)
            End Set
        End Property

        Public Property MarkAsReadCommand() As RelayCommand
            Get
                Return GetValue(MarkAsReadCommandProperty)
            End Get
            Set(ByVal value As RelayCommand)
                SetValue(MarkAsReadCommandProperty, value)
            End Set
        End Property

        Public ReadOnly Property ClickCommand() As System.Windows.Input.ICommand
            Get
                Return _clickCommand
            End Get
        End Property

        Private Sub ClickAction(ByVal param As Object)
            ' A closed dropdown opens only when there is at least one message, so an empty list
            ' shows no empty popup. An open dropdown always closes.
            If Not NotificationItems.IsDropDownOpen Then
                If ItemsSource.Count > 0 Then
                    NotificationItems.IsDropDownOpen = True
                End If
            Else
                NotificationItems.IsDropDownOpen = False
            End If
        End Sub

        Private Sub ToggleButton_MouseRightButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
            ' The position is taken relative to this control. It becomes the menu offset because
            ' Placement is Relative to the PlacementTarget, so the menu appears at the click
            ' point.
            Dim mousePos = e.GetPosition(Me)

            Dim CM As System.Windows.Controls.ContextMenu = New System.Windows.Controls.ContextMenu

            CM.PlacementTarget = Me
            CM.Placement = System.Windows.Controls.Primitives.PlacementMode.Relative
            CM.HorizontalOffset = mousePos.X
            CM.VerticalOffset = mousePos.Y

            ' Each item pairs a localized label from the ComputerScreen section with the bound
            ' command viewed as IPermissionCommand.
            Dim ClearNotificationsItem As ContextMenuItem = New ContextMenuItem(LocalizationService.Instance.GetString("ComputerScreen", "ClearNotifications", True),
                                                                                        CType(ClearNotificationsCommand, IPermissionCommand), Nothing)

            Dim MarkAsViewedItem As ContextMenuItem = New ContextMenuItem(LocalizationService.Instance.GetString("ComputerScreen", "MarkAsViewed", True),
                                                                                        CType(MarkAsReadCommand, IPermissionCommand), Nothing)

            ' A new menu instance is built on every right-click. Setting IsOpen shows it at the
            ' offset computed above.
            CM.ItemsSource = New ContextMenuItem() {ClearNotificationsItem, MarkAsViewedItem}

            CM.IsOpen = True
        End Sub
    End Class
End Namespace
