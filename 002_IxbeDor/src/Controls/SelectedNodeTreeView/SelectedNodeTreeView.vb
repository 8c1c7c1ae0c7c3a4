' The built-in TreeView's SelectedItem cannot be set or bound two-way, so this subclass mirrors
' each selection into a SelectedNode dependency property by handling SelectedItemChanged, which
' lets the selected node be bound.
Imports IxbeDor.Controls.SelectedNodeTreeView.Classes
Imports System.Windows
Imports System.Windows.Controls

Namespace Controls.SelectedNodeTreeView
Public Class SelectedNodeTreeView
    Inherits System.Windows.Controls.TreeView

    Public Shared ReadOnly SelectedNodeProperty As DependencyProperty =
            DependencyProperty.Register("SelectedNode",
                                        GetType(LTTreeViewItem),
                                        GetType(SelectedNodeTreeView))
    Public Property SelectedNode As LTTreeViewItem
        Get
            Return GetValue(SelectedNodeProperty)
        End Get
        Set(ByVal value As LTTreeViewItem)
            SetValue(SelectedNodeProperty, value)
        End Set
    End Property
    Public Sub New()
        AddHandler SelectedItemChanged, AddressOf SIC
    End Sub

    Private Sub SIC(ByVal sender As Object, ByVal e As RoutedPropertyChangedEventArgs(Of Object))
        ' A selection of another type leaves SelectedNode unchanged, while a Nothing selection
        ' clears it.
        If e.NewValue IsNot Nothing AndAlso Not TypeOf e.NewValue Is LTTreeViewItem Then Return
        SelectedNode = e.NewValue
    End Sub
End Class
End Namespace
