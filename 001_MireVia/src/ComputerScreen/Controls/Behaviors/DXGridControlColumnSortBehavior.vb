' Forwards the grid's CustomColumnSort event to a bindable EventCommand, so sort logic can live
' outside the view. OnAttached subscribes and OnDetaching unsubscribes the same handler method.
' While no command is set, the handler does nothing and the grid sorts on its own.
Imports System.Windows
Imports System.Windows.Interactivity
Imports DevExpress.Xpf.Grid

Namespace ComputerScreen.Controls.Behaviors
    Public Class DXGridControlColumnSortBehavior
        Inherits Behavior(Of GridControl)

        Public Shared ReadOnly ColumnSortCommandProperty As DependencyProperty =
            DependencyProperty.Register(NameOf(ColumnSortCommand), GetType(EventCommand), GetType(Behavior(Of GridControl)))

        Public Property ColumnSortCommand As EventCommand
            Get
                Return CType(GetValue(ColumnSortCommandProperty), EventCommand)
            End Get
            Set(ByVal value As EventCommand)
                Me.SetValue(ColumnSortCommandProperty, value)
            End Set
        End Property

        Protected Overrides Sub OnAttached()
            MyBase.OnAttached()
            AddHandler Me.AssociatedObject.CustomColumnSort, New CustomColumnSortEventHandler(AddressOf Me.MyColumnSort)
        End Sub

        Protected Overrides Sub OnDetaching()
            MyBase.OnDetaching()
            ' A new delegate still removes the earlier subscription, because VB delegate equality
            ' compares target and method.
            RemoveHandler Me.AssociatedObject.CustomColumnSort, New CustomColumnSortEventHandler(AddressOf Me.MyColumnSort)
        End Sub

        Private Sub MyColumnSort(ByVal sender As Object, ByVal e As CustomColumnSortEventArgs)
            If ColumnSortCommand IsNot Nothing Then
                ' Sender and event args are passed on unchanged, so the command sees the same args
                ' object the grid raised.
                ColumnSortCommand.Execute(sender, e)
            End If
        End Sub
    End Class
End Namespace
