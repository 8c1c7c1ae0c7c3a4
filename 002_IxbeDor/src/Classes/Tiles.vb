Imports System.Windows
Imports System.Windows.Controls

Namespace Classes
    Public Class CustomTile
        Inherits ContentControl

        ''' <summary>
        ''' Registered without metadata, so both templates default to Nothing and no change callback
        ''' runs.
        ''' </summary>
        Public Shared ReadOnly MinimizedContentTemplateProperty As DependencyProperty =
            DependencyProperty.Register(
                "MinimizedContentTemplate",
                GetType(DataTemplate),
                GetType(CustomTile))

        Public Shared ReadOnly MaximizedContentTemplateProperty As DependencyProperty =
            DependencyProperty.Register(
                "MaximizedContentTemplate",
                GetType(DataTemplate),
                GetType(CustomTile))

        ''' <summary>
        ''' Bindings and styles set the dependency property directly and never call this setter, so
        ''' put no logic here.
        ''' </summary>
        Public Property MinimizedContentTemplate As DataTemplate
            Get
                Return DirectCast(GetValue(MinimizedContentTemplateProperty), DataTemplate)
            End Get
            Set(value As DataTemplate)
                SetValue(MinimizedContentTemplateProperty, value)
            End Set
        End Property

        Public Property MaximizedContentTemplate As DataTemplate
            Get
                Return DirectCast(GetValue(MaximizedContentTemplateProperty), DataTemplate)
            End Get
            Set(value As DataTemplate)
                SetValue(MaximizedContentTemplateProperty, value)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Adds no behaviour to TileLayoutControl; the empty constructor only runs the base one.
    ''' </summary>
    Public Class CustomTileLayoutControl
        Inherits DevExpress.Xpf.LayoutControl.TileLayoutControl

        Public Sub New()
        End Sub
    End Class
End Namespace
