' Stand-in for DevExpress.XtraGauges.Win (DevExpress WinForms gauges): a GaugeControl that draws its
' gauges plainly. A circular gauge draws its scale arc with ticks and numbers, its coloured ranges,
' a needle at the scale's Value, its state indicator (the colour of the state that holds the value)
' and its labels; a linear gauge draws a bar filled to the value beside its ticks and ranges; a
' digital gauge draws its Text in a dark box. Parts are laid out in a 250 x 250 square of gauge
' units scaled into the gauge's bounds. Written from the callers in MireVia (ucStatusItem).

Imports System.Collections.ObjectModel
Imports System.Drawing.Drawing2D
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraGauges.Base
Imports DevExpress.XtraGauges.Core.Base
Imports DevExpress.XtraGauges.Core.Drawing
Imports DevExpress.XtraGauges.Core.Model

Namespace DevExpress.XtraGauges.Win

    Public Class GaugeCollection
        Inherits Collection(Of IGauge)

        Private ReadOnly _owner As GaugeControl

        Friend Sub New(owner As GaugeControl)
            _owner = owner
        End Sub

        Public Sub AddRange(gauges() As IGauge)
            For Each g In gauges
                Add(g)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As IGauge)
            MyBase.InsertItem(index, item)
            Dim g = TryCast(item, Gauges.GaugeBase)
            If g IsNot Nothing Then g.Owner = _owner
            _owner.Invalidate()
        End Sub
    End Class

    ''' <summary>The control that shows gauges.</summary>
    Public Class GaugeControl
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _lookAndFeel As New UserLookAndFeel()

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
            Gauges = New GaugeCollection(Me)
            Size = New Size(250, 250)
        End Sub

        Public ReadOnly Property Gauges As GaugeCollection

        Public ReadOnly Property LookAndFeel As UserLookAndFeel
            Get
                Return _lookAndFeel
            End Get
        End Property

        Public Property BorderStyle As DevExpress.XtraEditors.Controls.BorderStyles

        Public Function AddDigitalGauge() As Gauges.Digital.DigitalGauge
            Dim g As New Gauges.Digital.DigitalGauge()
            Gauges.Add(g)
            Return g
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            For Each g In Gauges
                Dim gb = TryCast(g, Gauges.GaugeBase)
                If gb Is Nothing Then Continue For
                ' A gauge fills the control unless its bounds are set and fit inside.
                Dim r = gb.Bounds
                If r.Width <= 0 OrElse r.Height <= 0 OrElse r.Right > ClientSize.Width + 6 OrElse r.Bottom > ClientSize.Height + 6 Then r = ClientRectangle
                If r.Width <= 0 OrElse r.Height <= 0 Then Continue For
                Dim state = e.Graphics.Save()
                Try
                    ' Gauge units (250 x 250) are scaled to fit the bounds, centred.
                    Dim s = Math.Min(r.Width, r.Height) / 250.0F
                    e.Graphics.TranslateTransform(r.X + (r.Width - 250 * s) / 2, r.Y + (r.Height - 250 * s) / 2)
                    e.Graphics.ScaleTransform(s, s)
                    gb.Draw(e.Graphics)
                Finally
                    e.Graphics.Restore(state)
                End Try
            Next
            If BorderStyle <> DevExpress.XtraEditors.Controls.BorderStyles.NoBorder Then ControlPaint.DrawBorder(e.Graphics, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGauges.Win.Gauges

    Public Class ElementCollection(Of T)
        Inherits Collection(Of T)

        Friend Owner As GaugeBase

        Public Sub AddRange(items() As T)
            For Each i In items
                Add(i)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            If Owner IsNot Nothing Then Owner.Changed()
        End Sub
    End Class

    ''' <summary>What every gauge has: bounds, labels, update brackets and its own drawing.</summary>
    Public MustInherit Class GaugeBase
        Inherits GaugeElement
        Implements IGauge

        Protected Sub New()
            Labels = New ElementCollection(Of DevExpress.XtraGauges.Win.Base.LabelComponent)() With {.Owner = Me}
        End Sub

        Friend Property Owner As GaugeControl

        Public Property Bounds As Rectangle Implements IGauge.Bounds

        Public Shadows Property Name As String Implements IGauge.Name
            Get
                Return MyBase.Name
            End Get
            Set(value As String)
                MyBase.Name = value
            End Set
        End Property

        Public ReadOnly Property Labels As ElementCollection(Of DevExpress.XtraGauges.Win.Base.LabelComponent)

        Friend Sub Changed()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub

        Public Shadows Sub EndUpdate()
            MyBase.EndUpdate()
            Changed()
        End Sub

        ''' <summary>Draws the gauge in gauge units (250 x 250).</summary>
        Friend MustOverride Sub Draw(g As Graphics)

        Protected Sub DrawLabels(g As Graphics)
            For Each l In Labels.OrderByDescending(Function(x) x.ZOrder)
                Dim size = If(l.Size.IsEmpty, New SizeF(200, 24), l.Size)
                Using b As New SolidBrush(If(l.AppearanceText.TextBrush Is Nothing, Color.Black, l.AppearanceText.TextBrush.Color))
                    Dim state = g.Save()
                    g.TranslateTransform(l.Position.X, l.Position.Y)
                    If l.TextOrientation = LabelOrientation.BottomToTop Then g.RotateTransform(-90)
                    Using fmt As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                        g.DrawString(l.Text, l.AppearanceText.Font, b, New RectangleF(-size.Width / 2, -size.Height / 2, size.Width, size.Height), fmt)
                    End Using
                    g.Restore(state)
                End Using
            Next
        End Sub

        Protected Shared Function BrushColor(b As BrushObject, fallback As Color) As Color
            Return If(b Is Nothing, fallback, b.Color)
        End Function

        Protected Shared Function FormatTick(format As String, value As Single) As String
            Try
                Return String.Format(If(String.IsNullOrEmpty(format), "{0}", format), value)
            Catch ex As FormatException
                Return value.ToString()
            End Try
        End Function

        ''' <summary>The colour a state indicator shows for its shape style.</summary>
        Protected Shared Function StateColor(t As StateIndicatorShapeType) As Color
            Select Case t
                Case StateIndicatorShapeType.Style2 : Return Color.FromArgb(220, 60, 50)
                Case StateIndicatorShapeType.Style3 : Return Color.FromArgb(240, 180, 40)
                Case StateIndicatorShapeType.Style4 : Return Color.FromArgb(80, 180, 70)
                Case Else : Return Color.Gray
            End Select
        End Function
    End Class

    ''' <summary>What scales share: the value range, the value, ticks and ranges.</summary>
    Public MustInherit Class ScaleComponentBase
        Inherits GaugeElement

        Public Property MinValue As Single
        Public Property MaxValue As Single = 100
        Public Property Value As Single
        Public Property MajorTickCount As Integer = 11
        Public Property MinorTickCount As Integer = 4
        Public ReadOnly Property MajorTickmark As New TickmarkSettings()
        Public ReadOnly Property MinorTickmark As New TickmarkSettings()
        Public ReadOnly Property AppearanceMajorTickmark As New BaseShapeAppearance()
        Public ReadOnly Property AppearanceMinorTickmark As New BaseShapeAppearance()
        Public ReadOnly Property AppearanceTickmarkText As New TextAppearance()
        Public ReadOnly Property AppearanceScale As New ScaleAppearance()
        Public ReadOnly Property Ranges As New RangeCollection()

        ''' <summary>Where a value lies between MinValue (0) and MaxValue (1), clamped.</summary>
        Friend Function Fraction(v As Single) As Single
            If MaxValue = MinValue Then Return 0
            Return Math.Max(0, Math.Min(1, (v - MinValue) / (MaxValue - MinValue)))
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraGauges.Win.Gauges.Circular

    Public Class ArcScaleComponent
        Inherits Gauges.ScaleComponentBase

        Public Property Center As PointF2D = New PointF2D(125, 125)
        Public Property RadiusX As Single = 107
        Public Property RadiusY As Single = 107
        Public Property StartAngle As Single = -240
        Public Property EndAngle As Single = 60

        Friend Function AngleOf(v As Single) As Single
            Return StartAngle + (EndAngle - StartAngle) * Fraction(v)
        End Function

        Friend Function PointAt(angle As Single, radiusOffset As Single) As PointF
            Dim rad = angle * Math.PI / 180
            Return New PointF(CSng(Center.X + (RadiusX + radiusOffset) * Math.Cos(rad)), CSng(Center.Y + (RadiusY + radiusOffset) * Math.Sin(rad)))
        End Function
    End Class

    Public MustInherit Class ArcScalePart
        Inherits GaugeElement

        Public Property ArcScale As ArcScaleComponent
    End Class

    Public Class ArcScaleBackgroundLayerComponent
        Inherits ArcScalePart

        Public Property ShapeType As BackgroundLayerShapeType
        Public Property ScaleCenterPos As PointF2D = New PointF2D(0.5, 0.5)
    End Class

    Public Class ArcScaleNeedleComponent
        Inherits ArcScalePart

        Public Property ShapeType As NeedleShapeType
        Public Property StartOffset As Single
        Public Property EndOffset As Single
    End Class

    Public Class ArcScaleSpindleCapComponent
        Inherits ArcScalePart

        Public Property ShapeType As SpindleCapShapeType
        Public Property Size As SizeF = New SizeF(20, 20)
    End Class

    Public Class ArcScaleEffectLayerComponent
        Inherits ArcScalePart

        Public Property ShapeType As EffectLayerShapeType
        Public Property Shader As OpacityShader
        Public Property Size As SizeF = New SizeF(200, 100)
    End Class

    Public Class ArcScaleStateIndicatorComponent
        Inherits GaugeElement

        Public Property IndicatorScale As ArcScaleComponent
        Public Property Center As PointF2D = New PointF2D(125, 170)
        Public Property Size As SizeF = New SizeF(25, 25)
        Public Property Shader As OpacityShader
        Public ReadOnly Property States As New IndicatorStateCollection()

        ''' <summary>The state whose interval holds the scale's value (else the first state).</summary>
        Public ReadOnly Property State As IIndicatorState
            Get
                If IndicatorScale IsNot Nothing Then
                    For Each s In States
                        Dim b = TryCast(s, BaseIndicatorState)
                        If b IsNot Nothing AndAlso b.Contains(IndicatorScale.Value) Then Return s
                    Next
                End If
                Return States.FirstOrDefault()
            End Get
        End Property
    End Class

    Public Class CircularGauge
        Inherits Gauges.GaugeBase

        Public Sub New()
            Scales = New Gauges.ElementCollection(Of ArcScaleComponent)() With {.Owner = Me}
            BackgroundLayers = New Gauges.ElementCollection(Of ArcScaleBackgroundLayerComponent)() With {.Owner = Me}
            Needles = New Gauges.ElementCollection(Of ArcScaleNeedleComponent)() With {.Owner = Me}
            SpindleCaps = New Gauges.ElementCollection(Of ArcScaleSpindleCapComponent)() With {.Owner = Me}
            EffectLayers = New Gauges.ElementCollection(Of ArcScaleEffectLayerComponent)() With {.Owner = Me}
            Indicators = New Gauges.ElementCollection(Of ArcScaleStateIndicatorComponent)() With {.Owner = Me}
        End Sub

        Public ReadOnly Property Scales As Gauges.ElementCollection(Of ArcScaleComponent)
        Public ReadOnly Property BackgroundLayers As Gauges.ElementCollection(Of ArcScaleBackgroundLayerComponent)
        Public ReadOnly Property Needles As Gauges.ElementCollection(Of ArcScaleNeedleComponent)
        Public ReadOnly Property SpindleCaps As Gauges.ElementCollection(Of ArcScaleSpindleCapComponent)
        Public ReadOnly Property EffectLayers As Gauges.ElementCollection(Of ArcScaleEffectLayerComponent)
        Public ReadOnly Property Indicators As Gauges.ElementCollection(Of ArcScaleStateIndicatorComponent)

        Friend Overrides Sub Draw(g As Graphics)
            ' Dial face.
            If BackgroundLayers.Count > 0 Then
                Using b As New LinearGradientBrush(New Rectangle(5, 5, 240, 240), Color.FromArgb(70, 70, 80), Color.FromArgb(30, 30, 36), LinearGradientMode.Vertical)
                    g.FillEllipse(b, 5, 5, 240, 240)
                End Using
                Using p As New Pen(Color.FromArgb(150, 150, 160), 3)
                    g.DrawEllipse(p, 5, 5, 240, 240)
                End Using
            End If
            For Each s In Scales
                DrawScale(g, s)
            Next
            For Each ind In Indicators
                Dim st = TryCast(ind.State, ScaleIndicatorState)
                Dim color = If(st Is Nothing, Drawing.Color.Gray, StateColor(st.ShapeType))
                Using b As New SolidBrush(color)
                    g.FillEllipse(b, ind.Center.X - ind.Size.Width / 2, ind.Center.Y - ind.Size.Height / 2, ind.Size.Width, ind.Size.Height)
                End Using
                g.DrawEllipse(Pens.Black, ind.Center.X - ind.Size.Width / 2, ind.Center.Y - ind.Size.Height / 2, ind.Size.Width, ind.Size.Height)
            Next
            ' The needle of the first scale (drawn even without a needle part, so the value shows).
            If Scales.Count > 0 Then
                Dim s = Scales(0)
                Dim needle = Needles.FirstOrDefault()
                Dim tip = s.PointAt(s.AngleOf(s.Value), If(needle Is Nothing, -10, -needle.EndOffset - 4))
                Using p As New Pen(Color.FromArgb(230, 70, 50), 4) With {.EndCap = LineCap.Triangle, .StartCap = LineCap.Round}
                    g.DrawLine(p, s.Center.X, s.Center.Y, tip.X, tip.Y)
                End Using
                For Each cap In SpindleCaps
                    g.FillEllipse(Brushes.DimGray, s.Center.X - cap.Size.Width / 2, s.Center.Y - cap.Size.Height / 2, cap.Size.Width, cap.Size.Height)
                Next
                If SpindleCaps.Count = 0 Then g.FillEllipse(Brushes.DimGray, s.Center.X - 6, s.Center.Y - 6, 12, 12)
            End If
            DrawLabels(g)
        End Sub

        Private Sub DrawScale(g As Graphics, s As ArcScaleComponent)
            Dim arcRect As New RectangleF(s.Center.X - s.RadiusX, s.Center.Y - s.RadiusY, 2 * s.RadiusX, 2 * s.RadiusY)
            ' Ranges as coloured bands just inside the arc.
            For Each r In s.Ranges
                Dim a1 = s.AngleOf(r.StartValue), a2 = s.AngleOf(r.EndValue)
                If a2 = a1 Then Continue For
                Dim inset = Math.Max(2, r.StartThickness) / 2 + 6
                Using p As New Pen(BrushColor(r.AppearanceRange.ContentBrush, Color.Gray), Math.Max(4, r.StartThickness * 2))
                    g.DrawArc(p, RectangleF.Inflate(arcRect, -inset, -inset), a1, a2 - a1)
                End Using
            Next
            Using p As New Pen(BrushColor(s.AppearanceScale.Brush, Color.White), Math.Max(1, s.AppearanceScale.Width))
                g.DrawArc(p, arcRect, s.StartAngle, s.EndAngle - s.StartAngle)
            End Using
            ' Major ticks with their numbers.
            Dim majors = Math.Max(2, s.MajorTickCount)
            Using tickPen As New Pen(BrushColor(s.AppearanceMajorTickmark.ContentBrush, Color.White), 2)
                Using textBrush As New SolidBrush(BrushColor(s.AppearanceTickmarkText.TextBrush, Color.White))
                    For k = 0 To majors - 1
                        Dim v = s.MinValue + (s.MaxValue - s.MinValue) * k / (majors - 1)
                        Dim a = s.AngleOf(v)
                        g.DrawLine(tickPen, s.PointAt(a, 0), s.PointAt(a, -10))
                        Dim tp = s.PointAt(a, -22)
                        Using fmt As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                            g.DrawString(FormatTick(s.MajorTickmark.FormatString, v), s.AppearanceTickmarkText.Font, textBrush, tp, fmt)
                        End Using
                    Next
                End Using
            End Using
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGauges.Win.Gauges.Linear

    Public Class LinearScaleComponent
        Inherits Gauges.ScaleComponentBase

        Public Property StartPoint As PointF2D = New PointF2D(62.5, 212)
        Public Property EndPoint As PointF2D = New PointF2D(62.5, 38)

        Friend Function PointAt(v As Single) As PointF
            Dim f = Fraction(v)
            Return New PointF(StartPoint.X + (EndPoint.X - StartPoint.X) * f, StartPoint.Y + (EndPoint.Y - StartPoint.Y) * f)
        End Function
    End Class

    Public Class LinearScaleBackgroundLayerComponent
        Inherits GaugeElement

        Public Property LinearScale As LinearScaleComponent
        Public Property ShapeType As BackgroundLayerShapeType
        Public Property ScaleStartPos As PointF2D = New PointF2D(0.5, 0.85)
        Public Property ScaleEndPos As PointF2D = New PointF2D(0.5, 0.15)
    End Class

    Public Class LinearScaleLevelComponent
        Inherits GaugeElement

        Public Property LinearScale As LinearScaleComponent
        Public Property ShapeType As LevelShapeSetType
    End Class

    Public Class LinearGauge
        Inherits Gauges.GaugeBase

        Public Sub New()
            Scales = New Gauges.ElementCollection(Of LinearScaleComponent)() With {.Owner = Me}
            BackgroundLayers = New Gauges.ElementCollection(Of LinearScaleBackgroundLayerComponent)() With {.Owner = Me}
            Levels = New Gauges.ElementCollection(Of LinearScaleLevelComponent)() With {.Owner = Me}
        End Sub

        Public ReadOnly Property Scales As Gauges.ElementCollection(Of LinearScaleComponent)
        Public ReadOnly Property BackgroundLayers As Gauges.ElementCollection(Of LinearScaleBackgroundLayerComponent)
        Public ReadOnly Property Levels As Gauges.ElementCollection(Of LinearScaleLevelComponent)

        Friend Overrides Sub Draw(g As Graphics)
            If Scales.Count = 0 Then
                DrawLabels(g)
                Return
            End If
            Dim s = Scales(0)
            Dim p0 = s.PointAt(s.MinValue), p1 = s.PointAt(s.MaxValue)
            Dim vertical = Math.Abs(p1.Y - p0.Y) >= Math.Abs(p1.X - p0.X)
            Const tube As Single = 14
            ' The tube, its ranges beside it, the level filled to the value.
            Dim tubeRect = If(vertical, New RectangleF(p0.X - tube / 2, Math.Min(p0.Y, p1.Y), tube, Math.Abs(p1.Y - p0.Y)), New RectangleF(Math.Min(p0.X, p1.X), p0.Y - tube / 2, Math.Abs(p1.X - p0.X), tube))
            If BackgroundLayers.Count > 0 Then
                g.FillRectangle(Brushes.WhiteSmoke, RectangleF.Inflate(tubeRect, 10, 10))
                g.DrawRectangle(Pens.Gray, tubeRect.X - 10, tubeRect.Y - 10, tubeRect.Width + 20, tubeRect.Height + 20)
            End If
            g.FillRectangle(Brushes.White, tubeRect)
            For Each r In s.Ranges
                Dim a = s.PointAt(r.StartValue), b = s.PointAt(r.EndValue)
                Using br As New SolidBrush(BrushColor(r.AppearanceRange.ContentBrush, Color.Gray))
                    If vertical Then
                        g.FillRectangle(br, tubeRect.Right + 3, Math.Min(a.Y, b.Y), Math.Max(3, r.StartThickness * 2), Math.Abs(b.Y - a.Y))
                    Else
                        g.FillRectangle(br, Math.Min(a.X, b.X), tubeRect.Bottom + 3, Math.Abs(b.X - a.X), Math.Max(3, r.StartThickness * 2))
                    End If
                End Using
            Next
            If Levels.Count > 0 Then
                Dim pv = s.PointAt(s.Value)
                Dim fill = If(vertical, New RectangleF(tubeRect.X + 2, Math.Min(pv.Y, p0.Y), tube - 4, Math.Abs(p0.Y - pv.Y)), New RectangleF(Math.Min(p0.X, pv.X), tubeRect.Y + 2, Math.Abs(pv.X - p0.X), tube - 4))
                g.FillRectangle(Brushes.SteelBlue, fill)
            End If
            g.DrawRectangle(Pens.DimGray, tubeRect.X, tubeRect.Y, tubeRect.Width, tubeRect.Height)
            Dim majors = Math.Max(2, s.MajorTickCount)
            Using textBrush As New SolidBrush(BrushColor(s.AppearanceTickmarkText.TextBrush, Color.Black))
                For k = 0 To majors - 1
                    Dim v = s.MinValue + (s.MaxValue - s.MinValue) * k / (majors - 1)
                    Dim p = s.PointAt(v)
                    Using fmt As New StringFormat() With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
                        If vertical Then
                            g.DrawLine(Pens.DimGray, tubeRect.X - 8, p.Y, tubeRect.X - 2, p.Y)
                            g.DrawString(FormatTick(s.MajorTickmark.FormatString, v), s.AppearanceTickmarkText.Font, textBrush, tubeRect.X - 10, p.Y, fmt)
                        Else
                            g.DrawLine(Pens.DimGray, p.X, tubeRect.Y - 8, p.X, tubeRect.Y - 2)
                            fmt.Alignment = StringAlignment.Center
                            g.DrawString(FormatTick(s.MajorTickmark.FormatString, v), s.AppearanceTickmarkText.Font, textBrush, p.X, tubeRect.Y - 16, fmt)
                        End If
                    End Using
                Next
            End Using
            DrawLabels(g)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGauges.Win.Gauges.Digital

    Public Class DigitalBackgroundLayerComponent
        Inherits GaugeElement

        Public Property ShapeType As DigitalBackgroundShapeSetType
    End Class

    Public Class DigitalGauge
        Inherits Gauges.GaugeBase

        Private _text As String = ""

        Public Sub New()
            BackgroundLayers = New Gauges.ElementCollection(Of DigitalBackgroundLayerComponent)() With {.Owner = Me}
        End Sub

        Public ReadOnly Property BackgroundLayers As Gauges.ElementCollection(Of DigitalBackgroundLayerComponent)
        Public ReadOnly Property AppearanceOn As New BaseShapeAppearance()
        Public Property DigitCount As Integer = 5
        Public Property DisplayMode As DigitalGaugeDisplayMode

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
                Changed()
            End Set
        End Property

        Public Function AddBackgroundLayer() As DigitalBackgroundLayerComponent
            Dim l As New DigitalBackgroundLayerComponent()
            BackgroundLayers.Add(l)
            Return l
        End Function

        ''' <summary>The text right-aligned in DigitCount cells of a dark box.</summary>
        Friend Overrides Sub Draw(g As Graphics)
            Dim box As New RectangleF(10, 70, 230, 110)
            Dim lit = BrushColor(AppearanceOn.ContentBrush, Color.LimeGreen)
            Dim back = If(lit.GetBrightness() > 0.5, Color.FromArgb(40, 40, 45), Color.FromArgb(200, 210, 190))
            Using b As New SolidBrush(back)
                g.FillRectangle(b, box)
            End Using
            g.DrawRectangle(Pens.DimGray, box.X, box.Y, box.Width, box.Height)
            Dim shown = If(_text.Length > DigitCount, _text.Substring(_text.Length - DigitCount), _text.PadLeft(DigitCount))
            Using f As New Font(FontFamily.GenericMonospace, 40, FontStyle.Bold, GraphicsUnit.Pixel)
                Using b As New SolidBrush(lit)
                    Using fmt As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                        g.DrawString(shown, f, b, box, fmt)
                    End Using
                End Using
            End Using
            DrawLabels(g)
        End Sub
    End Class

End Namespace
