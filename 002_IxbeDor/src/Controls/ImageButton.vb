Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports IxbeDor.Classes.Constants

Namespace Controls
    ''' <summary>
    ''' A flag of the computer details: an icon with a label, lit while State is True. With
    ''' ToggleState a click turns State over (the binding carries it back to the view model).
    ''' </summary>
    Public Class ImageButton
        Inherits ButtonBase

        Public Shared ReadOnly StateProperty As DependencyProperty =
            DependencyProperty.Register("State", GetType(Boolean?), GetType(ImageButton),
                                        New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault))
        Public Shared ReadOnly TextLabelProperty As DependencyProperty =
            DependencyProperty.Register("TextLabel", GetType(String), GetType(ImageButton))
        Public Shared ReadOnly IconProperty As DependencyProperty =
            DependencyProperty.Register("Icon", GetType(Icons), GetType(ImageButton), New PropertyMetadata(Icons.Empty))
        Public Shared ReadOnly ToggleStateProperty As DependencyProperty =
            DependencyProperty.Register("ToggleState", GetType(Boolean), GetType(ImageButton), New PropertyMetadata(False))

        Public Property State As Boolean?
            Get
                Return DirectCast(GetValue(StateProperty), Boolean?)
            End Get
            Set(value As Boolean?)
                SetValue(StateProperty, value)
            End Set
        End Property

        Public Property TextLabel As String
            Get
                Return DirectCast(GetValue(TextLabelProperty), String)
            End Get
            Set(value As String)
                SetValue(TextLabelProperty, value)
            End Set
        End Property

        Public Property Icon As Icons
            Get
                Return DirectCast(GetValue(IconProperty), Icons)
            End Get
            Set(value As Icons)
                SetValue(IconProperty, value)
            End Set
        End Property

        Public Property ToggleState As Boolean
            Get
                Return DirectCast(GetValue(ToggleStateProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(ToggleStateProperty, value)
            End Set
        End Property

        Protected Overrides Sub OnClick()
            If ToggleState Then State = Not State.GetValueOrDefault()
            MyBase.OnClick()
        End Sub
    End Class
End Namespace
