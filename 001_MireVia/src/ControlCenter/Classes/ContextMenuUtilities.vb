Imports System.Windows
Imports System.Windows.Controls
Imports IxbeDor.Classes
Imports IxbeDor.Interfaces

Namespace ControlCenter.Classes
Public NotInheritable Class ContextMenuUtilities

    Private Sub New()
    End Sub
    ''' <summary>
    ''' Ensures that a left click on a custom item still triggers
    ''' a click, even when the element raising the event is a child
    ''' of a MenuItem
    ''' </summary>
    Public Shared Sub RegisterPreviewForLeftClick()
        ' Registered as a class handler for every MenuItem. Each call adds another handler, so
        ' this should run once.
        EventManager.RegisterClassHandler(GetType(MenuItem), UIElement.PreviewMouseLeftButtonUpEvent, New RoutedEventHandler(AddressOf MenuItem_PreviewMouseLeftButtonUp))
    End Sub

    ''' <summary>
    ''' Ensures controls inheriting from ContextMenu or MenuItem will inherit
    ''' the style provided by the control object they're implicitly targeting
    ''' </summary>
    Public Shared Sub RegisterStyleEnforcement()
        ' Override style coercion for ContextMenu
        FrameworkElement.StyleProperty.OverrideMetadata(GetType(ContextMenu), New FrameworkPropertyMetadata(AddressOf DummyHandler, AddressOf CoerceStyle))

        ' Override style coercion for MenuItem
        FrameworkElement.StyleProperty.OverrideMetadata(GetType(MenuItem), New FrameworkPropertyMetadata(AddressOf DummyHandler, AddressOf CoerceStyle))
    End Sub

    ''' <summary>
    ''' Marks the click handled only when the nearest MenuItem above the source is the sender itself
    ''' and its DataContext is a header or a separator. Clicks on any other item pass through.
    ''' </summary>
    Private Shared Sub MenuItem_PreviewMouseLeftButtonUp(sender As Object, e As RoutedEventArgs)
        Dim doNotTriggerItem As MenuItem = TryCast(sender, MenuItem)
        Dim originalSourceMenuItem As MenuItem = HelperFunctions.TryFindParent(Of MenuItem)(TryCast(e.OriginalSource, DependencyObject), True)

        ' Prevent the MenuItem click when the original source of the event is a child of the raising MenuItem
        If doNotTriggerItem Is originalSourceMenuItem AndAlso Not doNotTriggerItem Is Nothing AndAlso ((TypeOf doNotTriggerItem.DataContext Is IContextMenuHeader) OrElse (TypeOf doNotTriggerItem.DataContext Is IContextMenuSeparator)) Then
            ' Handling the preview stops the MenuItem's own mouse-up processing, so header and
            ' separator entries do not raise Click.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The FrameworkPropertyMetadata constructor used takes a changed callback as well as a coerce
    ''' callback; this one does nothing.
    ''' </summary>
    Private Shared Sub DummyHandler(dp As DependencyObject, e As DependencyPropertyChangedEventArgs)
    End Sub

    ''' <summary>
    ''' Keeps the current style when Style is being set to Nothing. OverrideMetadata throws if
    ''' called twice for the same type, so RegisterStyleEnforcement runs once.
    ''' </summary>
    Private Shared Function CoerceStyle(dp As DependencyObject, value As Object) As Object
        If dp Is Nothing OrElse Not (TypeOf dp Is ContextMenu OrElse TypeOf dp Is MenuItem) Then
            Return value
        End If

        Dim ele = DirectCast(dp, FrameworkElement)
        If ele.Style IsNot Nothing AndAlso value Is Nothing Then
            Return ele.Style
        End If

        Return value
    End Function
End Class
End Namespace
