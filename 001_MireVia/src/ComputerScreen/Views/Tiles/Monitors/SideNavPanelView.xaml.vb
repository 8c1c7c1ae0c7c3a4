' Exposes the navigation tree's current selection as a bindable dependency property, so outside
' bindings can follow which tree item is selected.
Imports System.Windows
Imports System.Windows.Controls
Imports IxbeDor.Controls

Namespace ComputerScreen.Views.Tiles.Monitors
Public Class SideNavPanelView
    Inherits UserControl

    ''' <summary>
    ''' Registered with default metadata, so the value starts as Nothing and no change callback
    ''' runs.
    ''' </summary>
    Private Shared ReadOnly TreeNavSelectedItemProperty As DependencyProperty = DependencyProperty.Register(
       "TreeNavSelectedItem",
       GetType(LTTreeNavItem),
       GetType(SideNavPanelView),
       New PropertyMetadata
    )
    Public Property TreeNavSelectedItem As LTTreeNavItem
        Get
            Return GetValue(TreeNavSelectedItemProperty)
        End Get
        Set(value As LTTreeNavItem)
            SetValue(TreeNavSelectedItemProperty, value)
        End Set
    End Property

    Private Sub NavigationTree_SelectedItemChanged(sender As Object, e As RoutedPropertyChangedEventArgs(Of Object))
        ' A selection that is not an LTTreeNavItem, including a cleared selection where NewValue
        ' is Nothing, resets the property to Nothing instead of keeping the previous item.
        If TypeOf e.NewValue Is LTTreeNavItem Then
            TreeNavSelectedItem = DirectCast(e.NewValue, LTTreeNavItem)
        Else
            TreeNavSelectedItem = Nothing
        End If
    End Sub
End Class
End Namespace
