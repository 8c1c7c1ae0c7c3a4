' Draws a meter control that shows Value as a share of Total, as a bar filling from the left
' (Horizontal) or rising from the bottom (Verticle). Every paint clears the control and builds a
' _GfxSettings record in three passes: a full-size background in HatchColor, a value bar in
' FillColor sized to the ratio, and the Caption text. getRoundedRectangle turns each record into
' an image that the paint handler draws. Each property setter, plus resizing and loading, calls
' Invalidate so the meter redraws from the stored fields.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient
Partial Public Class LT_Meter

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Shadows intTop As Integer = 0
    Private Shadows intLeft As Integer = 0

    Public Enum Modes
        Verticle = 0
        Horizontal = 1
    End Enum

    Private m_Mode As Modes = LT_Meter.Modes.Verticle
    Private dblValue As Double = 20
    Private dblTotal As Double = 100
    Private sngTick As Single = CType(dblTotal / 10, Single)

    Private m_HatchColor As Color = Color.Green
    Private m_FillColor As Color = Color.LimeGreen
    Private m_HatchStyle As Drawing2D.HatchStyle
    Private m_Caption As String = " CPU USAGE"

    Private Sub LT_Meter_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Try

            e.Graphics.Clear(Me.BackColor)

            Dim Brush As SolidBrush
            Dim Corner As System.Drawing.Size
            Dim Cube As _GfxSettings = Nothing
            Corner = New Size(5, 5)


            Dim Format As New StringFormat
            With Format
                .Alignment = StringAlignment.Near
                .LineAlignment = StringAlignment.Near
                .Trimming = StringTrimming.EllipsisCharacter
                .FormatFlags = StringFormatFlags.NoWrap

                Select Case m_Mode
                    Case LT_Meter.Modes.Verticle
                        ' This assignment replaces the NoWrap flag rather than adding to it, so
                        ' vertical captions run top-to-bottom and may wrap.
                        .FormatFlags = StringFormatFlags.DirectionVertical
                End Select


            End With

            'background
            Cube.ApplyBorder = False
            Cube.ApplyFill = True
            Cube.ApplyEffect = False

            Cube.Height = Me.Height
            Cube.Width = Me.Width
            Cube.MarginTop = Me.Padding.Top
            Cube.MarginLeft = Me.Padding.Left
            Cube.CornerSize = Corner
            Cube.Font = Me.Font
            Cube.Format = Format
            Cube.Text = ""
            Cube.BorderColor = SystemColors.ActiveCaption
            Cube.ImageBackColor = Me.BackColor
            Cube.ImageBackColorGradient = Me.BackColor
            Cube.ForeColor = Me.ForeColor

            Cube.FillColor = m_HatchColor
            ' ReDim (2) gives three gradient stops, at indexes 0 to 2.
            ReDim Cube.FillColorGradient(2)

            Select Case m_Mode
                Case LT_Meter.Modes.Horizontal
                    Cube.GradientMode = Drawing2D.LinearGradientMode.Horizontal
                Case LT_Meter.Modes.Verticle
                    Cube.GradientMode = Drawing2D.LinearGradientMode.Vertical
            End Select

            ' ORing with Color.Transparent's ARGB value sets every RGB bit, giving white at the
            ' hatch color's alpha as the light end of the gradient.
            Cube.FillColorGradient(0) = Color.FromArgb(Color.Transparent.ToArgb Or m_HatchColor.ToArgb)
            Cube.FillColorGradient(1) = m_HatchColor
            ' Masking each channel with 140 darkens the color and keeps its alpha, because
            ' FromArgb(140,140,140) is opaque; Green (0,128,0) stays (0,128,0), since 128 And 140
            ' = 128.
            Cube.FillColorGradient(2) = Color.FromArgb(m_HatchColor.ToArgb And Color.FromArgb(140, 140, 140).ToArgb)

            ' The background always covers the whole control at the origin, before the value bar
            ' is drawn over it.
            e.Graphics.DrawImage(getRoundedRectangle(Cube), 0, 0)

            'value
            Cube.ApplyBorder = True
            ' The value bar reuses the same settings record, now with border and effect turned on.
            Cube.ApplyEffect = True

            Select Case m_Mode
                Case LT_Meter.Modes.Horizontal
                    If dblValue > 0 Then
                        ' The bar width is Width/100 times the percentage; Width 200, Value 20,
                        ' Total 100 gives 2 × 20 = 40 pixels. Values are not clamped, so Value
                        ' above Total gives a bar wider than the control. With Total 0, the ratio
                        ' is infinite and the Integer conversion throws.
                        Cube.Width = CType((Me.Width / 100) * ((dblValue / dblTotal) * 100), Integer)
                    Else
                        Cube.Width = 0
                    End If
                    Cube.Height = Me.Height

                Case LT_Meter.Modes.Verticle
                    Cube.Width = Me.Width

                    If dblValue > 0 Then
                        Cube.Height = CType((Me.Height / 100) * ((dblValue / dblTotal) * 100), Integer)
                    Else
                        Cube.Height = 0
                    End If
            End Select

            ' A transparent back color lets the background show around the bar's rounded corners.
            Cube.ImageBackColor = Color.Transparent
            Cube.FillColor = m_FillColor
            ReDim Cube.FillColorGradient(2)
            ' For LimeGreen (50,205,50), OR 140 gives the light stop (190,205,190), and AND 140 on
            ' the next lines gives the dark stop (0,140,0).
            Cube.FillColorGradient(0) = Color.FromArgb(m_FillColor.ToArgb Or Color.FromArgb(140, 140, 140).ToArgb)
            Cube.FillColorGradient(1) = m_FillColor
            Cube.FillColorGradient(2) = Color.FromArgb(m_FillColor.ToArgb And Color.FromArgb(140, 140, 140).ToArgb)

            If dblValue > 0 Then
                Select Case m_Mode
                    Case LT_Meter.Modes.Horizontal
                        e.Graphics.DrawImage(getRoundedRectangle(Cube), 0, 0)

                    Case LT_Meter.Modes.Verticle
                        ' The y offset is the height minus the bar height, so the bar rises from
                        ' the bottom. Height 150 at 30 of 100 gives a 45-pixel bar drawn at y =
                        ' 105.
                        e.Graphics.DrawImage(getRoundedRectangle(Cube), 0, Me.Height - CType((Me.Height / 100) * ((dblValue / dblTotal) * 100), Integer))

                    Case Else
                End Select
            End If


            'text
            Brush = New SolidBrush(Me.ForeColor)
            ' The caption is drawn last, at (0,5), so it sits on top of both the background and
            ' the bar.
            e.Graphics.DrawString(m_Caption, Cube.Font, Brush, 0, 5, Format)
            Brush.Dispose()
            Brush = Nothing

            Format.Dispose()
            Format = Nothing

            Corner = Nothing
            Cube = Nothing

        Catch
        End Try
    End Sub

    Private Sub LT_Meter_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Repainting on resize rescales the bar, since its size comes from the current Width and
        ' Height.
        Me.Invalidate()
    End Sub

    Private Sub LT_Meter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Invalidate()
    End Sub

    Public Property HatchColor() As Color
        Set(ByVal value As Color)
            m_HatchColor = value
            Me.Invalidate()
        End Set
        Get
            Return m_HatchColor
        End Get
    End Property

    Public Property FillColor() As Color
        Set(ByVal value As Color)
            m_FillColor = value
            Me.Invalidate()
        End Set
        Get
            Return m_FillColor
        End Get
    End Property

    Public Property Mode() As Modes
        Set(ByVal value As Modes)
            m_Mode = value
            Me.Invalidate()
        End Set
        Get
            Return m_Mode
        End Get
    End Property

    ''' <summary>
    ''' Setting Value triggers a repaint. Zero or negative values draw no bar.
    ''' </summary>
    Public Property Value() As Double
        Set(ByVal value As Double)
            dblValue = value
            sngTick = CType(dblTotal / 10, Single)
            Me.Invalidate()
        End Set
        Get
            Return dblValue
        End Get
    End Property

    Public Property Caption() As String
        Set(ByVal value As String)
            m_Caption = value
            Me.Invalidate()
        End Set
        Get
            Return m_Caption
        End Get
    End Property

    ''' <summary>
    ''' Total is the divisor for the bar ratio, so changing it rescales the bar for the same Value.
    ''' </summary>
    Public Property Total() As Double
        Set(ByVal value As Double)
            dblTotal = value
            sngTick = CType(dblTotal / 10, Single)
            Me.Invalidate()
        End Set
        Get
            Return dblTotal
        End Get
    End Property

    Public Property HatchStyle() As Drawing2D.HatchStyle
        Set(ByVal value As Drawing2D.HatchStyle)
            m_HatchStyle = value
            Me.Invalidate()
        End Set
        Get
            Return m_HatchStyle
        End Get
    End Property

End Class
