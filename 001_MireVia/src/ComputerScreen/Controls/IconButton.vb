' Extends the WPF Button with dependency properties for an icon, a brush, a three-state flag and
' tooltip content, for styles and templates to read. ToolTipItems is a lazily created per-instance
' list of Run elements held in a private field rather than through its registered property.
Imports System.Windows
Imports System.Windows.Markup
Imports System.Windows.Documents
Imports IxbeDor.Classes

Namespace ComputerScreen.Controls
    Public Class IconButton
        Inherits Windows.Controls.Button
        ''' <summary>
        ''' Backing list for ToolTipItems; it stays Nothing until the getter first runs.
        ''' </summary>
        Private _toolTipItems As System.Collections.IList

        Public Shared ReadOnly IconProperty As DependencyProperty =
            DependencyProperty.Register(NameOf(Icon), GetType(IxbeDor.Classes.Constants.Icons), GetType(IconButton))

        Public Shared ReadOnly ColorProperty As DependencyProperty =
            DependencyProperty.Register(NameOf(Color), GetType(Windows.Media.Brush), GetType(IconButton))

        ''' <summary>
        ''' State is a Boolean?, so Nothing serves as a third value beside True and False; with no
        ''' metadata given, it defaults to Nothing.
        ''' </summary>
        Public Shared ReadOnly StateProperty As DependencyProperty =
            DependencyProperty.Register(NameOf(State), GetType(Boolean?), GetType(IconButton))

        Public Shared ReadOnly ToolTipItemsProperty As DependencyProperty =
            DependencyProperty.Register(NameOf(ToolTipItems), GetType(System.Collections.IList), GetType(IconButton))

        Public Property Icon() As IxbeDor.Classes.Constants.Icons
            Get
                Return CType(GetValue(IconProperty), IxbeDor.Classes.Constants.Icons)
            End Get
            Set(ByVal value As IxbeDor.Classes.Constants.Icons)
                SetValue(IconProperty, value)
            End Set
        End Property

        Public Property Color() As Windows.Media.Brush
            Get
                Return CType(GetValue(ColorProperty), Windows.Media.Brush)
            End Get
            Set(ByVal value As Windows.Media.Brush)
                SetValue(ColorProperty, value)
            End Set
        End Property

        Public Property State() As Nullable(Of Boolean)
            Get
                Return CType(GetValue(StateProperty), Nullable(Of Boolean))
            End Get
            Set(ByVal value As Nullable(Of Boolean))
                SetValue(StateProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' Read-only, so XAML child Run elements are added into the returned list instead of
        ''' replacing it.
        ''' </summary>
        Public ReadOnly Property ToolTipItems() As System.Collections.IList
            Get
                If _toolTipItems Is Nothing Then
                    ' Created on first access, so each button gets its own list and no two buttons
                    ' share tooltip items.
                    _toolTipItems = New RunCollection
                End If
                Return _toolTipItems
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Typed list of Run elements that backs ToolTipItems.
    ''' </summary>
    Public Class RunCollection
        Inherits System.Collections.Generic.List(Of Run)
    End Class
End Namespace
