' Stand-in for the model part of DevExpress.XtraGauges (DevExpress WinForms gauges): points,
' brushes, shaders, the shape-style enums the code picks from, scale ranges, indicator states and
' labels. The shape styles are kept as settings; the gauges draw with plain shapes.
' Written from the callers in MireVia (ucStatusItem); only what they use.

Imports System.Collections.ObjectModel
Imports System.Globalization

Namespace DevExpress.XtraGauges.Base

    ''' <summary>A gauge of a GaugeControl.</summary>
    Public Interface IGauge
        Property Name As String
        Property Bounds As Rectangle
    End Interface

End Namespace

Namespace DevExpress.XtraGauges.Core.Base

    ''' <summary>A point in gauge units (the gauges are laid out in a 250 x 250 square).</summary>
    Public Structure PointF2D
        Public Sub New(x As Single, y As Single)
            Me.X = x
            Me.Y = y
        End Sub

        Public Property X As Single
        Public Property Y As Single
    End Structure

    Public Structure TextSpacing
        Public Sub New(left As Integer, top As Integer, right As Integer, bottom As Integer)
            Me.Left = left
            Me.Top = top
            Me.Right = right
            Me.Bottom = bottom
        End Sub

        Public Property Left As Integer
        Public Property Top As Integer
        Public Property Right As Integer
        Public Property Bottom As Integer
    End Structure

End Namespace

Namespace DevExpress.XtraGauges.Core.Drawing

    Public MustInherit Class BrushObject
        Public MustOverride ReadOnly Property Color As Color
    End Class

    ''' <summary>One colour, given as a Color or as text "Color:#RRGGBB" (or a colour name).</summary>
    Public Class SolidBrushObject
        Inherits BrushObject

        Private ReadOnly _color As Color

        Public Sub New(color As Color)
            _color = color
        End Sub

        Public Sub New(text As String)
            Dim s = If(text, "").Trim()
            If s.StartsWith("Color:", StringComparison.OrdinalIgnoreCase) Then s = s.Substring(6).Trim()
            If s.StartsWith("#") Then
                Dim hex = s.Substring(1)
                Dim v = Integer.Parse(hex, NumberStyles.HexNumber, CultureInfo.InvariantCulture)
                _color = If(hex.Length = 8, Color.FromArgb(v), Color.FromArgb(255, (v >> 16) And 255, (v >> 8) And 255, v And 255))
            Else
                _color = Color.FromName(s)
            End If
        End Sub

        Public Overrides ReadOnly Property Color As Color
            Get
                Return _color
            End Get
        End Property
    End Class

    ''' <summary>A shader given as text such as "Opacity[0.75]": the opacity is applied, nothing else.</summary>
    Public Class OpacityShader
        Public Sub New(text As String)
            Opacity = 1.0F
            Dim m = System.Text.RegularExpressions.Regex.Match(If(text, ""), "Opacity\[([0-9.]+)\]")
            If m.Success Then Opacity = Single.Parse(m.Groups(1).Value, CultureInfo.InvariantCulture)
        End Sub

        Public ReadOnly Property Opacity As Single
    End Class

    Public Class BaseShapeAppearance
        Public Property ContentBrush As BrushObject
        Public Property BorderBrush As BrushObject
    End Class

    Public Class ScaleAppearance
        Public Property Brush As BrushObject
        Public Property Width As Single = 2
    End Class

    Public Class TextAppearance
        Public Property Font As Font = New Font("Tahoma", 8)
        Public Property TextBrush As BrushObject = New SolidBrushObject(Color.Black)
        Public Property Spacing As DevExpress.XtraGauges.Core.Base.TextSpacing
        Public ReadOnly Property Format As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
    End Class

End Namespace

Namespace DevExpress.XtraGauges.Core.Model

    Public Enum TickmarkShapeType
        [Default]
        CircularFull1_Style32
        CircularFull1_Style33
        CircularFull2_Style83
        CircularFull2_Style84
        CircularFull2_Style85
        CircularFull2_Style86
        CircularFull3_Style16
        CircularFull3_Style17
        CircularFull3_Style73
        CircularFull3_Style74
        CircularFull3_Style75
        CircularFull3_Style76
        StraightHorizontal1_Style12
        StraightHorizontal1_Style13
        StraightHorizontal2_Style25
        StraightHorizontal2_Style26
        StraightHorizontal3_Style10
        StraightHorizontal3_Style11
        StraightHorizontal4_Style1
        StraightHorizontal4_Style2
        StraightHorizontal4_Style4
        StraightHorizontal4_Style5
        StraightHorizontal5_Style17
        StraightHorizontal5_Style18
        StraightHorizontal6_Style20
        StraightHorizontal6_Style21
    End Enum

    Public Enum BackgroundLayerShapeType
        [Default]
        CircularFull1_Style32
        CircularFull2_Style13
        CircularFull2_Style28
        CircularFull3_Style24
        CircularFull3_Style25
        CircularFull3_Style30
        StraightHorizontal1_Style7
        StraightHorizontal2_Style25
        StraightHorizontal3_Style24
        StraightHorizontal4_Style3
        StraightHorizontal5_Style19
        StraightHorizontal6_Style20
    End Enum

    Public Enum DigitalBackgroundShapeSetType
        [Default]
        Style3
        Style7
        Style19
        Style20
        Style24
        Style25
    End Enum

    Public Enum LevelShapeSetType
        [Default]
        Style3
        Style7
        Style19
        Style20
        Style24
        Style25
    End Enum

    Public Enum NeedleShapeType
        [Default]
        Style3
        Style7
        Style19
        Style20
        Style24
        Style25
    End Enum

    Public Enum SpindleCapShapeType
        [Default]
        Style2
        Style8
        Style9
        Style11
    End Enum

    ''' <summary>Style2 shows red, Style3 amber, Style4 green.</summary>
    Public Enum StateIndicatorShapeType
        [Default]
        Style2
        Style3
        Style4
    End Enum

    Public Enum EffectLayerShapeType
        [Default]
        Style2
    End Enum

    Public Enum DigitalGaugeDisplayMode
        SevenSegment
        FourteenSegment
    End Enum

    Public Enum LabelOrientation
        LeftToRight
        BottomToTop
        RotateByScale
    End Enum

    ''' <summary>What every gauge part has: a name, a drawing order, update brackets.</summary>
    Public MustInherit Class GaugeElement
        Public Property Name As String = ""

        ''' <summary>Parts with a higher ZOrder are drawn first (behind the others).</summary>
        Public Property ZOrder As Integer

        Private _updates As Integer

        Public Sub BeginUpdate()
            _updates += 1
        End Sub

        Public Sub EndUpdate()
            _updates = Math.Max(0, _updates - 1)
        End Sub
    End Class

    Public Class TickmarkSettings
        Public Property ShapeType As TickmarkShapeType
        Public Property ShapeOffset As Single
        Public Property TextOffset As Single
        Public Property TextOrientation As LabelOrientation
        Public Property FormatString As String = "{0}"
        Public Property AllowTickOverlap As Boolean
    End Class

    ''' <summary>A coloured band of a scale from StartValue to EndValue.</summary>
    Public Interface IRange
        Property StartValue As Single
        Property EndValue As Single
        ReadOnly Property AppearanceRange As DevExpress.XtraGauges.Core.Drawing.BaseShapeAppearance
        Property StartThickness As Single
        Property EndThickness As Single
        Property ShapeOffset As Single
    End Interface

    Public MustInherit Class ScaleRangeBase
        Implements IRange

        Public Property StartValue As Single Implements IRange.StartValue
        Public Property EndValue As Single Implements IRange.EndValue
        Public ReadOnly Property AppearanceRange As New DevExpress.XtraGauges.Core.Drawing.BaseShapeAppearance() Implements IRange.AppearanceRange
        Public Property StartThickness As Single = 5 Implements IRange.StartThickness
        Public Property EndThickness As Single = 5 Implements IRange.EndThickness
        Public Property ShapeOffset As Single Implements IRange.ShapeOffset
    End Class

    Public Class ArcScaleRange
        Inherits ScaleRangeBase
    End Class

    Public Class LinearScaleRange
        Inherits ScaleRangeBase
    End Class

    Public Class RangeCollection
        Inherits Collection(Of IRange)

        Public Sub AddRange(ranges() As IRange)
            For Each r In ranges
                Add(r)
            Next
        End Sub
    End Class

    Public Interface IIndicatorState
        Property Name As String
    End Interface

    ''' <summary>A state that applies while the value is in [StartValue, StartValue + IntervalLength].</summary>
    Public Class BaseIndicatorState
        Implements IIndicatorState

        Public Property Name As String = "" Implements IIndicatorState.Name
        Public Property StartValue As Single
        Public Property IntervalLength As Single

        Public Function Contains(value As Single) As Boolean
            Return IntervalLength > 0 AndAlso value >= StartValue AndAlso value <= StartValue + IntervalLength
        End Function
    End Class

    Public Class ScaleIndicatorState
        Inherits BaseIndicatorState

        Public Property ShapeType As StateIndicatorShapeType
    End Class

    Public Class IndicatorStateCollection
        Inherits Collection(Of IIndicatorState)

        Public Sub AddRange(states() As IIndicatorState)
            For Each s In states
                Add(s)
            Next
        End Sub
    End Class

    ''' <summary>A text placed on a gauge.</summary>
    Public Class Label
        Inherits GaugeElement

        Public Property Text As String = ""
        Public Property FormatString As String = "{0}"
        Public Property Position As DevExpress.XtraGauges.Core.Base.PointF2D
        Public Property Size As SizeF = New SizeF(100, 20)
        Public Property TextOrientation As LabelOrientation
        Public ReadOnly Property AppearanceText As New DevExpress.XtraGauges.Core.Drawing.TextAppearance()
    End Class

End Namespace

Namespace DevExpress.XtraGauges.Win.Base

    Public Class LabelComponent
        Inherits DevExpress.XtraGauges.Core.Model.Label
    End Class

End Namespace
