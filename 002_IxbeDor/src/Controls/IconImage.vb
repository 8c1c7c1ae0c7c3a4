Imports System.Windows.Controls
Imports System.Windows.Media

Namespace Controls
    ''' <summary>
    ''' Draws a vector icon (path geometry) stretched to the control's size in its Foreground
    ''' brush.
    ''' </summary>
    Public Class IconImage
        Inherits Control

        Public Shared ReadOnly IconProperty As DependencyProperty =
            DependencyProperty.Register("Icon", GetType(Geometry), GetType(IconImage),
                                        New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.AffectsRender))

        Public Property Icon As Geometry
            Get
                Return DirectCast(GetValue(IconProperty), Geometry)
            End Get
            Set(value As Geometry)
                SetValue(IconProperty, value)
            End Set
        End Property

        Shared Sub New()
            ForegroundProperty.OverrideMetadata(GetType(IconImage), New FrameworkPropertyMetadata(Brushes.Black, FrameworkPropertyMetadataOptions.AffectsRender Or FrameworkPropertyMetadataOptions.Inherits))
        End Sub

        Protected Overrides Sub OnRender(drawingContext As DrawingContext)
            MyBase.OnRender(drawingContext)
            Dim geometry = Icon
            If geometry Is Nothing OrElse geometry.Bounds.IsEmpty OrElse ActualWidth <= 0 OrElse ActualHeight <= 0 Then Return
            Dim bounds = geometry.Bounds
            Dim scale = Math.Min(ActualWidth / Math.Max(bounds.Width, 1), ActualHeight / Math.Max(bounds.Height, 1))
            drawingContext.PushTransform(New MatrixTransform(scale, 0, 0, scale, -bounds.X * scale, -bounds.Y * scale))
            drawingContext.DrawGeometry(Foreground, Nothing, geometry)
            drawingContext.Pop()
        End Sub
    End Class
End Namespace
