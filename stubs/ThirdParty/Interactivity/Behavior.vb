' Stand-in for System.Windows.Interactivity (Blend SDK): a behavior attached to one WPF element.
Namespace System.Windows.Interactivity

    Public MustInherit Class Behavior
        Inherits DependencyObject

        Private _associatedObject As DependencyObject

        Protected ReadOnly Property AssociatedObjectBase As DependencyObject
            Get
                Return _associatedObject
            End Get
        End Property

        ''' <summary>Attaches the behavior to an element; a behavior serves one element at a time.</summary>
        Public Sub Attach(dependencyObject As DependencyObject)
            If dependencyObject Is _associatedObject Then Return
            If _associatedObject IsNot Nothing Then Throw New InvalidOperationException("The behavior is already attached to an element.")
            _associatedObject = dependencyObject
            OnAttached()
        End Sub

        Public Sub Detach()
            If _associatedObject Is Nothing Then Return
            OnDetaching()
            _associatedObject = Nothing
        End Sub

        Protected Overridable Sub OnAttached()
        End Sub

        Protected Overridable Sub OnDetaching()
        End Sub
    End Class

    Public MustInherit Class Behavior(Of T As DependencyObject)
        Inherits Behavior

        Protected ReadOnly Property AssociatedObject As T
            Get
                Return DirectCast(AssociatedObjectBase, T)
            End Get
        End Property
    End Class

End Namespace
