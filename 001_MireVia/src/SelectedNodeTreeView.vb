' Exposes the tree's selection as a bindable SelectedNode dependency property, updated from
' SelectedItemChanged whenever the new selection is an LTTreeViewItem or cleared.
Imports System.Windows
Imports System.Windows.Controls

Public Class SelectedNodeTreeView
    Inherits TreeView
    Public Shared ReadOnly SelectedNodeProperty As DependencyProperty = DependencyProperty.Register("SelectedNode", GetType(LTTreeViewItem), GetType(SelectedNodeTreeView))
    Public Property SelectedNode As LTTreeViewItem
        Get
            Return DirectCast(GetValue(SelectedNodeProperty), LTTreeViewItem)
        End Get
        Set(ByVal value As LTTreeViewItem)
            SetValue(SelectedNodeProperty, value)
        End Set
    End Property

    Private Sub SIC(ByVal sender As Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of Object)) Handles MyBase.SelectedItemChanged

        ' Selections of any other type leave SelectedNode unchanged, so it keeps the previous
        ' node.
        If e.NewValue Is Nothing OrElse TypeOf e.NewValue Is LTTreeViewItem Then
            SelectedNode = e.NewValue
        End If
    End Sub
End Class
