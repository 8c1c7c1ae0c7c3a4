' Stand-in for DevExpress WPF charts (DevExpress.Xpf.Charts): a ChartControl built on the WPF
' ContentControl that holds a diagram with its series and points, finds the point under the
' mouse and asks its QueryChartCursor handlers for the cursor. It draws nothing of its own: the
' diagram is its content, and an element whose DataContext is a SeriesPoint stands for that point.
Imports System.Collections.ObjectModel
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Markup
Imports System.Windows.Media

Namespace DevExpress.Xpf.Charts

    Public Class SeriesPoint
        Public Sub New()
        End Sub

        Public Sub New(argument As String)
            Me.Argument = argument
        End Sub

        Public Property Argument As String
    End Class

    Public Class Series
        Inherits FrameworkContentElement
    End Class

    Public Class PieSeries2D
        Inherits Series
    End Class

    Public MustInherit Class Diagram
        Inherits ItemsControl
    End Class

    <ContentProperty("Series")>
    Public Class SimpleDiagram2D
        Inherits Diagram

        Private ReadOnly _series As New ObservableCollection(Of Series)

        Public ReadOnly Property Series As ObservableCollection(Of Series)
            Get
                Return _series
            End Get
        End Property
    End Class

    Public Class ChartHitInfo
        Public Sub New(seriesPoint As SeriesPoint)
            Me.SeriesPoint = seriesPoint
        End Sub

        Public ReadOnly Property SeriesPoint As SeriesPoint
    End Class

    Public Class QueryChartCursorEventArgs
        Inherits RoutedEventArgs

        Public Sub New(position As Point, cursor As Cursor)
            Me.Position = position
            Me.Cursor = cursor
        End Sub

        Public ReadOnly Property Position As Point
        Public Property Cursor As Cursor
    End Class

    Public Delegate Sub QueryChartCursorEventHandler(sender As Object, e As QueryChartCursorEventArgs)

    <ContentProperty("Diagram")>
    Public Class ChartControl
        Inherits ContentControl

        Public Event QueryChartCursor As QueryChartCursorEventHandler

        Public Property Diagram As Diagram
            Get
                Return TryCast(Content, Diagram)
            End Get
            Set(value As Diagram)
                Content = value
            End Set
        End Property

        ''' <summary>The series point shown at a position of the chart (Nothing off every point).</summary>
        Public Function CalcHitInfo(position As Point) As ChartHitInfo
            Dim hit = TryCast(InputHitTest(position), DependencyObject)
            While hit IsNot Nothing AndAlso hit IsNot Me
                Dim element = TryCast(hit, FrameworkElement)
                If element IsNot Nothing AndAlso TypeOf element.DataContext Is SeriesPoint Then
                    Return New ChartHitInfo(DirectCast(element.DataContext, SeriesPoint))
                End If
                hit = If(TypeOf hit Is Visual, VisualTreeHelper.GetParent(hit), LogicalTreeHelper.GetParent(hit))
            End While
            Return New ChartHitInfo(Nothing)
        End Function

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim args As New QueryChartCursorEventArgs(e.GetPosition(Me), Cursors.Arrow)
            RaiseEvent QueryChartCursor(Me, args)
            Cursor = args.Cursor
        End Sub
    End Class

End Namespace
