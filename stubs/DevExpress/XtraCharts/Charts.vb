' Stand-in for DevExpress.XtraCharts (DevExpress WinForms charts): a ChartControl that draws its
' series plainly on an XY diagram. Each series reads its points from its DataSource
' (ArgumentDataMember for X, the first of ValueDataMembers for Y); area series are drawn as filled
' areas in their Color with their Transparency, with optional markers and value labels; axes show
' dates (formatted by DateTimeMeasureUnit) or numbers; the Y range is automatic or 0..MaxValue;
' the legend lists the series. Zooming and scrolling are kept as settings only.
' Written from the callers in MireVia (ucGraph, ucTrends); only what they use.

Imports System.Collections.ObjectModel
Imports System.Drawing.Drawing2D
Imports System.Globalization
Imports DevExpress.Data.Filtering.Helpers

Namespace DevExpress.XtraCharts

    Public Enum ViewType
        Area
        Line
        Bar
        Point
    End Enum

    Public Enum ScaleType
        Qualitative
        Numerical
        DateTime
        Auto
    End Enum

    Public Enum DateTimeMeasurementUnit
        Millisecond
        Second
        Minute
        Hour
        Day
        Week
        Month
        Quarter
        Year
    End Enum

    Public Enum ResolveOverlappingMode
        None
        [Default]
        HideOverlapped
    End Enum

    Public Enum AxisLabelResolveOverlappingMode
        None
        HideOverlapped
    End Enum

    Public Class AxisLabel
        Public Property ResolveOverlappingMode As AxisLabelResolveOverlappingMode
        ''' <summary>Labels alternate between two rows so that more fit.</summary>
        Public Property Staggered As Boolean
    End Class

    Public Class AxisRange
        Public Property Auto As Boolean = True
        Public Property MaxValue As Object
    End Class

    Public Class Axis2D
        Public Property Visible As Boolean = True
        Public ReadOnly Property Label As New AxisLabel()
        Public ReadOnly Property Range As New AxisRange()
        Public Property DateTimeMeasureUnit As DateTimeMeasurementUnit = DateTimeMeasurementUnit.Day
    End Class

    Public Class Axis
        Inherits Axis2D
    End Class

    Public MustInherit Class Diagram
    End Class

    Public Class XYDiagram2D
        Inherits Diagram

        Public Property EnableAxisXZooming As Boolean
        Public Property EnableAxisYZooming As Boolean
        Public Property EnableAxisXScrolling As Boolean
        Public Property EnableAxisYScrolling As Boolean
    End Class

    Public Class XYDiagram
        Inherits XYDiagram2D

        Public ReadOnly Property AxisX As New Axis()
        Public ReadOnly Property AxisY As New Axis()
    End Class

    Public Class SeriesLabelBase
        Implements ISupportInitialize

        Public Property Visible As Boolean
        Public Property ResolveOverlappingMode As ResolveOverlappingMode
        Public Property LineVisible As Boolean

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class PointSeriesLabel
        Inherits SeriesLabelBase
    End Class

    Public Class MarkerOptions
        Public Property Visible As Boolean = True
    End Class

    Public MustInherit Class SeriesViewBase
        Implements ISupportInitialize

        Friend Property Series As Series

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>An area series' look; its axes are the chart diagram's axes.</summary>
    Public Class AreaSeriesView
        Inherits SeriesViewBase

        Private ReadOnly _ownAxisX As New Axis()
        Private ReadOnly _ownAxisY As New Axis()

        Public Property Color As Color = Color.Empty
        ''' <summary>0 is opaque, 255 fully transparent.</summary>
        Public Property Transparency As Byte
        Public ReadOnly Property MarkerOptions As New MarkerOptions()

        Public ReadOnly Property AxisX As Axis2D
            Get
                If Series IsNot Nothing AndAlso Series.Chart IsNot Nothing Then Return Series.Chart.XYDiagram.AxisX
                Return _ownAxisX
            End Get
        End Property

        Public ReadOnly Property AxisY As Axis2D
            Get
                If Series IsNot Nothing AndAlso Series.Chart IsNot Nothing Then Return Series.Chart.XYDiagram.AxisY
                Return _ownAxisY
            End Get
        End Property
    End Class

    Public Class ValueDataMemberCollection
        Inherits Collection(Of String)

        Public Sub AddRange(members() As String)
            For Each m In members
                Add(m)
            Next
        End Sub
    End Class

    Public Class SeriesBase
        Private _view As SeriesViewBase
        Private _label As SeriesLabelBase = New PointSeriesLabel()

        Public Property View As SeriesViewBase
            Get
                Return _view
            End Get
            Set(value As SeriesViewBase)
                _view = value
                If value IsNot Nothing Then value.Series = TryCast(Me, Series)
            End Set
        End Property

        Public Property Label As SeriesLabelBase
            Get
                Return _label
            End Get
            Set(value As SeriesLabelBase)
                _label = value
            End Set
        End Property
    End Class

    Public Class Series
        Inherits SeriesBase

        Public Sub New()
            View = New AreaSeriesView()
        End Sub

        Public Sub New(name As String, viewType As ViewType)
            Me.Name = name
            ' Every view type is drawn as an area here.
            View = New AreaSeriesView()
        End Sub

        Public Property Name As String = ""
        Public Property DataSource As Object
        Public Property ArgumentDataMember As String = ""
        Public ReadOnly Property ValueDataMembers As New ValueDataMemberCollection()
        Public Property ArgumentScaleType As ScaleType = ScaleType.Auto
        Public Property ValueScaleType As ScaleType = ScaleType.Numerical

        Friend Property Chart As ChartControl

        ''' <summary>The (argument, value) points of the data source, in argument order.</summary>
        Friend Function GetPoints() As List(Of KeyValuePair(Of Double, Double))
            Dim result As New List(Of KeyValuePair(Of Double, Double))
            If DataSource Is Nothing OrElse ValueDataMembers.Count = 0 Then Return result
            Dim rows = TryCast(ListBindingHelper.GetList(DataSource), IEnumerable)
            If rows Is Nothing Then Return result
            For Each row In rows
                Dim a = ExpressionEvaluator.GetPropertyValue(row, ArgumentDataMember)
                Dim v = ExpressionEvaluator.GetPropertyValue(row, ValueDataMembers(0))
                Dim x, y As Double
                If ToNumber(a, x) AndAlso ToNumber(v, y) Then result.Add(New KeyValuePair(Of Double, Double)(x, y))
            Next
            result.Sort(Function(p, q) p.Key.CompareTo(q.Key))
            Return result
        End Function

        ''' <summary>Dates become OLE automation dates, so that they plot on a number line.</summary>
        Friend Shared Function ToNumber(o As Object, ByRef d As Double) As Boolean
            If ExpressionEvaluator.IsNullValue(o) Then Return False
            If TypeOf o Is DateTime Then
                d = DirectCast(o, DateTime).ToOADate()
                Return True
            End If
            Dim t As DateTime
            If TypeOf o Is String AndAlso Not Double.TryParse(DirectCast(o, String), NumberStyles.Any, CultureInfo.InvariantCulture, d) AndAlso DateTime.TryParse(DirectCast(o, String), t) Then
                d = t.ToOADate()
                Return True
            End If
            Return Double.TryParse(Convert.ToString(o, CultureInfo.InvariantCulture), NumberStyles.Any, CultureInfo.InvariantCulture, d)
        End Function
    End Class

    Public Class SeriesCollection
        Inherits Collection(Of Series)
        Implements IDisposable

        Private ReadOnly _owner As ChartControl

        Friend Sub New(owner As ChartControl)
            _owner = owner
        End Sub

        Public Sub AddRange(series() As Series)
            For Each s In series
                Add(s)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Series)
            item.Chart = _owner
            MyBase.InsertItem(index, item)
            _owner.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Items(index).Chart = Nothing
            MyBase.RemoveItem(index)
            _owner.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each s In Items
                s.Chart = Nothing
            Next
            MyBase.ClearItems()
            _owner.Invalidate()
        End Sub

        ''' <summary>Lets go of the series' data; the collection stays usable.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            For Each s In Items
                s.DataSource = Nothing
            Next
        End Sub
    End Class

    Public Class Legend
        Public Property Visible As Boolean = True
    End Class

    <DefaultProperty("Series")>
    Public Class ChartControl
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _diagram As New XYDiagram()

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            Series = New SeriesCollection(Me)
            BackColor = Color.White
            Size = New Size(300, 200)
        End Sub

        Public ReadOnly Property Series As SeriesCollection
        Public ReadOnly Property Legend As New Legend()
        Public ReadOnly Property SeriesTemplate As New SeriesBase()

        Public ReadOnly Property Diagram As Diagram
            Get
                Return _diagram
            End Get
        End Property

        Friend ReadOnly Property XYDiagram As XYDiagram
            Get
                Return _diagram
            End Get
        End Property

        ''' <summary>The series the designer stores (added to Series).</summary>
        <Browsable(False)>
        Public Property SeriesSerializable As Series()
            Get
                Return Series.ToArray()
            End Get
            Set(value As Series())
                Series.Clear()
                If value IsNot Nothing Then Series.AddRange(value)
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim data = Series.Select(Function(s) Tuple.Create(s, s.GetPoints())).ToList()
            Dim all = data.SelectMany(Function(d) d.Item2).ToList()
            Dim legendWidth = If(Legend.Visible AndAlso data.Count > 0, Math.Min(ClientSize.Width \ 3, data.Max(Function(d) TextRenderer.MeasureText(d.Item1.Name, Font).Width) + 30), 0)
            Dim plot As New Rectangle(55, 10, ClientSize.Width - 70 - legendWidth, ClientSize.Height - 50)
            If plot.Width < 20 OrElse plot.Height < 20 Then Return
            If all.Count = 0 Then
                TextRenderer.DrawText(g, "No data", Font, plot, SystemColors.GrayText, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
                Return
            End If
            Dim xMin = all.Min(Function(p) p.Key), xMax = all.Max(Function(p) p.Key)
            If xMax = xMin Then xMax = xMin + 1
            Dim yMin = Math.Min(0, all.Min(Function(p) p.Value)), yMax = all.Max(Function(p) p.Value)
            Dim ay = _diagram.AxisY
            Dim fixedMax As Double
            If Not ay.Range.Auto AndAlso DevExpress.XtraCharts.Series.ToNumber(ay.Range.MaxValue, fixedMax) Then yMax = fixedMax
            If yMax <= yMin Then yMax = yMin + 1
            Dim px = Function(x As Double) CSng(plot.Left + (x - xMin) / (xMax - xMin) * plot.Width)
            Dim py = Function(y As Double) CSng(plot.Bottom - (Math.Min(y, yMax) - yMin) / (yMax - yMin) * plot.Height)
            g.DrawRectangle(Pens.Gray, plot)
            ' Y axis: five steps.
            If ay.Visible Then
                For k = 0 To 5
                    Dim v = yMin + (yMax - yMin) * k / 5
                    Dim y = py(v)
                    g.DrawLine(Pens.Gainsboro, plot.Left, y, plot.Right, y)
                    TextRenderer.DrawText(g, v.ToString("0.##"), Font, New Rectangle(0, CInt(y) - 8, plot.Left - 4, 16), ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
                Next
            End If
            ' X axis: dates as the measure unit shows them, else numbers.
            Dim ax = _diagram.AxisX
            Dim dates = data.Any(Function(d) d.Item1.ArgumentScaleType = ScaleType.DateTime)
            If ax.Visible Then
                Dim steps = Math.Max(2, plot.Width \ 90)
                Dim lastRight = Integer.MinValue
                For k = 0 To steps
                    Dim v = xMin + (xMax - xMin) * k / steps
                    Dim text = If(dates, DateTime.FromOADate(v).ToString(DateFormat(ax.DateTimeMeasureUnit)), v.ToString("0.##"))
                    Dim w = TextRenderer.MeasureText(text, Font).Width
                    Dim x = CInt(px(v)) - w \ 2
                    Dim row = If(ax.Label.Staggered AndAlso k Mod 2 = 1, 1, 0)
                    If ax.Label.ResolveOverlappingMode = AxisLabelResolveOverlappingMode.HideOverlapped AndAlso row = 0 AndAlso x < lastRight + 4 Then Continue For
                    TextRenderer.DrawText(g, text, Font, New Point(x, plot.Bottom + 4 + row * (Font.Height + 2)), ForeColor)
                    If row = 0 Then lastRight = x + w
                    g.DrawLine(Pens.Gray, px(v), plot.Bottom, px(v), plot.Bottom + 3)
                Next
            End If
            g.SetClip(plot)
            For Each d In data
                Dim view = TryCast(d.Item1.View, AreaSeriesView)
                Dim baseColor = If(view Is Nothing OrElse view.Color.IsEmpty, Palette(data.IndexOf(d)), view.Color)
                Dim alpha = 255 - If(view Is Nothing, 0, CInt(view.Transparency))
                Dim pts = d.Item2.Select(Function(p) New PointF(px(p.Key), py(p.Value))).ToList()
                If pts.Count = 0 Then Continue For
                Dim area As New List(Of PointF)(pts)
                area.Add(New PointF(pts(pts.Count - 1).X, py(yMin)))
                area.Add(New PointF(pts(0).X, py(yMin)))
                Using b As New SolidBrush(Color.FromArgb(Math.Max(0, Math.Min(255, alpha)), baseColor))
                    If area.Count >= 3 Then g.FillPolygon(b, area.ToArray())
                End Using
                Using p As New Pen(baseColor, 1.5F)
                    If pts.Count > 1 Then g.DrawLines(p, pts.ToArray())
                End Using
                If view IsNot Nothing AndAlso view.MarkerOptions.Visible Then
                    Using b As New SolidBrush(baseColor)
                        For Each p In pts
                            g.FillEllipse(b, p.X - 2.5F, p.Y - 2.5F, 5, 5)
                        Next
                    End Using
                End If
                If d.Item1.Label IsNot Nothing AndAlso d.Item1.Label.Visible Then
                    Dim taken As New List(Of RectangleF)
                    For i = 0 To pts.Count - 1
                        Dim text = d.Item2(i).Value.ToString("0.##")
                        Dim sz = g.MeasureString(text, Font)
                        Dim r As New RectangleF(pts(i).X - sz.Width / 2, pts(i).Y - sz.Height - 3, sz.Width, sz.Height)
                        If d.Item1.Label.ResolveOverlappingMode = ResolveOverlappingMode.HideOverlapped AndAlso taken.Any(Function(t) t.IntersectsWith(r)) Then Continue For
                        taken.Add(r)
                        g.DrawString(text, Font, Brushes.Black, r.Location)
                    Next
                End If
            Next
            g.ResetClip()
            If legendWidth > 0 Then
                Dim y = plot.Top
                For Each d In data
                    Dim view = TryCast(d.Item1.View, AreaSeriesView)
                    Dim c = If(view Is Nothing OrElse view.Color.IsEmpty, Palette(data.IndexOf(d)), view.Color)
                    Using b As New SolidBrush(c)
                        g.FillRectangle(b, plot.Right + 10, y + 3, 12, 10)
                    End Using
                    TextRenderer.DrawText(g, d.Item1.Name, Font, New Point(plot.Right + 26, y), ForeColor)
                    y += Font.Height + 4
                Next
            End If
        End Sub

        Private Shared Function DateFormat(unit As DateTimeMeasurementUnit) As String
            Select Case unit
                Case DateTimeMeasurementUnit.Millisecond, DateTimeMeasurementUnit.Second : Return "HH:mm:ss"
                Case DateTimeMeasurementUnit.Minute : Return "HH:mm"
                Case DateTimeMeasurementUnit.Hour : Return "MM/dd HH:00"
                Case DateTimeMeasurementUnit.Day, DateTimeMeasurementUnit.Week : Return "MM/dd"
                Case DateTimeMeasurementUnit.Month, DateTimeMeasurementUnit.Quarter : Return "MMM yyyy"
                Case Else : Return "yyyy"
            End Select
        End Function

        Private Shared Function Palette(i As Integer) As Color
            Dim colors() As Color = {Color.SteelBlue, Color.IndianRed, Color.SeaGreen, Color.DarkOrange, Color.MediumPurple, Color.Goldenrod}
            Return colors(Math.Abs(i) Mod colors.Length)
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub
    End Class

End Namespace
