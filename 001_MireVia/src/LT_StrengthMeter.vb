' A user control that shows an integer as a coloured meter image inside the picture box pbxMeter,
' with the colour chosen from the value and the current Mode. Setting Value or Mode raises an
' event that the control handles itself by calling Draw. Draw clears an off-screen bitmap, paints
' the meter into it through DrawMeter and hands that bitmap to the picture box. The bitmap and its
' Graphics are created in the constructor, replaced together on resize and released on disposal,
' and m_Editing makes Draw return early while a draw or the disposal is under way. Clicks on the
' picture box are re-raised as the control's own events.
Partial Public Class LT_StrengthMeter

    Enum MeterStyle
        Normal = 0
        Health = 1
        Critical = 2
        Strength = 3
    End Enum

    Enum BarStyle
        Solid = 0
        Split = 1
    End Enum

    ''' <summary>
    ''' Guard flag: true while Draw is painting or while the Disposed handler releases resources, so
    ''' a Draw arriving then returns without touching the buffer.
    ''' </summary>
    Private m_Editing As Boolean
    Private m_Mode As MeterStyle = MeterStyle.Health
    ''' <summary>
    ''' Blank bitmap at picture-box size; on resize the new buffer is created as a copy of it.
    ''' </summary>
    Private m_BackIMG As Image
    ''' <summary>
    ''' Off-screen bitmap that Draw paints into and assigns to pbxMeter.Image; m_gfx draws into it,
    ''' so the two are always replaced together.
    ''' </summary>
    Private m_Buffer As Image
    Private m_gfx As System.Drawing.Graphics
    Private m_FillColor As Color
    Private m_BorderColor As Color
    Private PEN_Border As Pen
    ''' <summary>
    ''' Brush in the control's ForeColor used for caption text; it is rebuilt whenever ForeColor
    ''' changes.
    ''' </summary>
    Private m_ForeBrush As Brush
    Private m_Value As Integer
    Private m_Caption As String


    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        m_BorderColor = Color.Black
        m_Caption = ""
        PEN_Border = New Pen(m_BorderColor)
        m_ForeBrush = New System.Drawing.SolidBrush(Me.ForeColor)

        ' Both bitmaps take the picture box's size at construction; Resize rebuilds them at the
        ' new size later.
        m_BackIMG = New Bitmap(pbxMeter.Width, pbxMeter.Height)
        m_Buffer = New Bitmap(pbxMeter.Width, pbxMeter.Height)
        m_gfx = System.Drawing.Graphics.FromImage(m_Buffer)
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub LT_StrengthMeter_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Set while releasing so that a Draw triggered during teardown sees the flag and returns
        ' instead of drawing with disposed objects.
        m_Editing = True
        m_FillColor = Nothing
        If Not m_BackIMG Is Nothing Then m_BackIMG.Dispose()
        m_BorderColor = Nothing
        If Not PEN_Border Is Nothing Then PEN_Border.Dispose()
        If Not m_ForeBrush Is Nothing Then m_ForeBrush.Dispose()
        If Not m_Buffer Is Nothing Then m_Buffer.Dispose()
        If Not m_gfx Is Nothing Then m_gfx.Dispose()
        m_Caption = Nothing
        m_Editing = False

    End Sub

    Private Sub Draw()
        Try
            'can occur when users are logging off... which is call to this after object may be disposed...
            If m_Editing = True Or m_gfx Is Nothing Then Return
            ' The flag is cleared on the normal path and again in the Catch, so a failing
            ' DrawMeter does not leave the control unable to redraw.
            m_Editing = True
            m_gfx.Clear(Color.Black)
            DrawMeter(m_gfx)
            pbxMeter.Image = m_Buffer
            m_Editing = False
        Catch ex As Exception
            m_Editing = False
        End Try
    End Sub

    Friend Sub DrawMeter(ByVal g As System.Drawing.Graphics)
        ' The fill colour is recomputed from m_Value and m_Mode on every draw, so a colour
        ' assigned through FillColor lasts only until the next draw.
        m_FillColor = getColor(m_Value)

        Dim gs As _GfxSettings = Nothing
        Dim format As StringFormat
        Dim size As Size
        gs = New _GfxSettings
        format = New System.Drawing.StringFormat
        With format
            .Alignment = StringAlignment.Near
            .LineAlignment = StringAlignment.Center
            .Trimming = StringTrimming.EllipsisCharacter
            .FormatFlags = StringFormatFlags.NoWrap
        End With
        size = New Size(5, 5)
        gs.ApplyBorder = False
        gs.ApplyFill = True
        gs.ApplyEffect = True
        gs.CornerSize = size
        gs.BorderColor = m_BorderColor
        gs.FillColor = m_FillColor
        ReDim gs.FillColorGradient(2)
        gs.FillColorGradient(0) = m_FillColor
        gs.FillColorGradient(1) = m_FillColor
        ' ANDing with FF8C8C8C keeps the alpha and masks each channel with 140: red (255,0,0)
        ' becomes (140,0,0), yellow becomes (140,140,0), and (33,255,0) becomes (0,140,0) because
        ' 33 shares no bits with 140.
        gs.FillColorGradient(2) = System.Drawing.Color.FromArgb(m_FillColor.ToArgb And System.Drawing.Color.FromArgb(140, 140, 140).ToArgb)
        gs.ImageBackColor = Color.White
        gs.ImageBackColorGradient = Color.White
        gs.Font = Me.Font
        gs.ForeColor = Me.ForeColor
        gs.Format = format
        ' The settings take the control's own size rather than pbxMeter's, and the returned image
        ' is drawn at the buffer's origin.
        gs.Height = Me.Height
        gs.Width = Me.Width
        gs.MarginTop = Me.Padding.Top
        gs.MarginLeft = Me.Padding.Left
        gs.Text = m_Caption
        gs.GradientMode = Drawing2D.LinearGradientMode.Horizontal
        g.DrawImage(getRoundedRectangle(gs), 0, 0)
        'cleanup
        gs = Nothing
        size = Nothing
        format = Nothing
    End Sub


    Public Property FillColor() As Color
        Get
            Return m_FillColor
        End Get
        Set(ByVal value As Color)
            ' ColorChanged is handled below by rebuilding the border pen from this same colour and
            ' redrawing.
            m_FillColor = value
            RaiseEvent ColorChanged(value)
        End Set
    End Property

    Public Property Value() As Integer
        Get
            Return m_Value
        End Get
        Set(ByVal value As Integer)
            ' Any integer is stored; for Health and Critical, values outside 0 to 100 match no
            ' case in getColor and draw black.
            m_Value = value
            RaiseEvent ValueChanged(value)
        End Set
    End Property


    Public Property BorderColor() As Color
        Get
            Return m_BorderColor
        End Get
        Set(ByVal value As Color)
            m_BorderColor = value
            RaiseEvent ColorChanged(value)
        End Set
    End Property

    Public Property Mode() As MeterStyle
        Get
            Return m_Mode
        End Get
        Set(ByVal value As MeterStyle)
            m_Mode = value
            RaiseEvent ModeChanged(value)
        End Set
    End Property

    Public Property Caption() As String
        Get
            Return m_Caption
        End Get
        Set(ByVal value As String)
            ' No event is raised here, so the new text reaches the meter only the next time Draw
            ' runs.
            m_Caption = value
        End Set
    End Property


    Private Sub LT_StrengthMeter_ForeColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ForeColorChanged
        If Not m_ForeBrush Is Nothing Then m_ForeBrush.Dispose()
        ' Only the brush is replaced; nothing is redrawn until another event calls Draw.
        m_ForeBrush = New System.Drawing.SolidBrush(Me.ForeColor)
    End Sub
    Public Sub LT_StrengthMeter_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Any exception is swallowed, for example a Bitmap constructor rejecting a zero width or
        ' height, and the resize then ends without a redraw.
        Try
            ' Before the control sits on a form FindForm is Nothing and no bitmaps are rebuilt;
            ' while minimized the old bitmaps are kept.
            If pbxMeter.FindForm IsNot Nothing Then
                If pbxMeter.FindForm.WindowState = FormWindowState.Minimized Then
                    'don't even resize just skip
                Else
                    ' The old objects are held so the new buffer can be installed in the picture
                    ' box before they are disposed, so the picture box is never left showing a
                    ' disposed image.
                    Dim oldBack As Image = m_BackIMG
                    Dim oldBuffer As Image = m_Buffer
                    Dim oldGfx As System.Drawing.Graphics = m_gfx
                    m_BackIMG = New Bitmap(pbxMeter.Width, pbxMeter.Height)
                    m_Buffer = New Bitmap(m_BackIMG)
                    m_gfx = System.Drawing.Graphics.FromImage(m_Buffer)
                    pbxMeter.Image = m_Buffer
                    If Not oldGfx Is Nothing Then oldGfx.Dispose()
                    If Not oldBuffer Is Nothing Then oldBuffer.Dispose()
                    If Not oldBack Is Nothing Then oldBack.Dispose()
                    Draw()
                End If
            End If
        Catch ex As Exception
            'shouldn't happen on exit....
        End Try
    End Sub


    ''' <summary>
    ''' Value and Mode changes share this handler; the event argument is not used because Draw reads
    ''' the fields.
    ''' </summary>
    Private Sub LT_StrengthMeter_ValueChanged(ByVal value As Object) Handles Me.ValueChanged, Me.ModeChanged

        Draw()
    End Sub

    Private Sub LT_StrengthMeter_ColorChanged(ByVal value As Object) Handles Me.ColorChanged

        ' The pen is rebuilt from whichever colour was set, fill or border, and only if a pen
        ' already exists.
        If Not PEN_Border Is Nothing Then
            PEN_Border.Dispose()
            Me.PEN_Border = New Pen(CType(value, Color))
        End If
        Draw()
    End Sub

    Private Sub pbxMeter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxMeter.Click
        ' Re-raised with the picture box, not the control, as sender.
        RaiseEvent AlertBarClick(sender, e)
    End Sub

    Private Sub pbxMeter_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxMeter.DoubleClick
        RaiseEvent AlertBarDoubleClick(sender, e)
    End Sub


    Public Event ValueChanged(ByVal value As Object)
    Public Event ColorChanged(ByVal value As Object)
    Public Event ModeChanged(ByVal value As Object)

    Public Event AlertBarClick(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event AlertBarDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)


    ''' <summary>
    ''' Maps the value to a colour for the current mode: Health runs from red at low values to green
    ''' at high, Critical reverses that, and Strength uses small steps from 0 to 8 and above; Normal
    ''' matches no case and always gives black.
    ''' </summary>
    Friend Function getColor(ByVal value As Integer) As Color
        'assumes value is 0 thru 100
        Select Case m_Mode
            Case MeterStyle.Health
                Select Case value
                    Case 0 To 15
                        getColor = Color.Red
                    Case 16 To 25
                        ' Color.Red is FFFF0000 and RGB(0,55,0) adds 3700, giving (255,55,0); the
                        ' next two bands give green 110 and 165.
                        getColor = Color.FromArgb(Color.Red.ToArgb + RGB(0, 55, 0))
                    Case 26 To 35
                        getColor = Color.FromArgb(Color.Red.ToArgb + RGB(0, 110, 0))
                    Case 36 To 45
                        getColor = Color.FromArgb(Color.Red.ToArgb + RGB(0, 165, 0))
                    Case 46 To 55
                        getColor = Color.Yellow
                    Case 56 To 65
                        ' RGB stores red in the low byte, which FromArgb reads as blue, and
                        ' subtracting 3C0000 borrows into the top bytes: 0000FF21 becomes
                        ' FFC4FF21, which is (196,255,33); the next two bands give red 136 and 76.
                        getColor = Color.FromArgb(RGB(33, 255, 0) - RGB(0, 0, 60))
                    Case 66 To 75
                        getColor = Color.FromArgb(RGB(33, 255, 0) - RGB(0, 0, 120))
                    Case 76 To 85
                        getColor = Color.FromArgb(RGB(33, 255, 0) - RGB(0, 0, 180))
                    Case 86 To 100
                        getColor = Color.FromArgb(33, 255, 0)
                End Select
            Case MeterStyle.Critical
                Select Case value
                    Case 86 To 100
                        getColor = Color.Red
                    Case 76 To 85
                        getColor = Color.FromArgb(Color.Red.ToArgb + RGB(0, 55, 0))
                    Case 66 To 75
                        getColor = Color.FromArgb(Color.Red.ToArgb + RGB(0, 110, 0))
                    Case 56 To 65
                        getColor = Color.FromArgb(Color.Red.ToArgb + RGB(0, 165, 0))
                    Case 46 To 55
                        getColor = Color.Yellow
                    Case 36 To 45
                        getColor = Color.FromArgb(RGB(33, 255, 0) - RGB(0, 0, 60))
                    Case 26 To 35
                        getColor = Color.FromArgb(RGB(33, 255, 0) - RGB(0, 0, 120))
                    Case 16 To 25
                        getColor = Color.FromArgb(RGB(33, 255, 0) - RGB(0, 0, 180))
                    Case 0 To 15
                        getColor = Color.FromArgb(33, 255, 0)
                End Select
            Case MeterStyle.Strength
                Select Case value
                    Case 0
                        getColor = Color.FromArgb(33, 255, 0)
                    Case 1, 2, 3
                        ' FF21FF00 plus 3C0000 is FF5DFF00, which is (93,255,0).
                        getColor = Color.FromArgb(Color.FromArgb(33, 255, 0).ToArgb + RGB(0, 0, 60))
                    Case 4
                        getColor = Color.Yellow
                    Case 5, 6, 7
                        ' FFFFFF00 minus 3700 is FFFFC800, which is (255,200,0).
                        getColor = Color.FromArgb(Color.Yellow.ToArgb - RGB(0, 55, 0))
                    ' Negative values match no Strength case, so the result stays the default
                    ' colour and comes out black.
                    Case Is >= 8
                        getColor = Color.Red
                End Select
        End Select
        ' Rebuilding from R, G and B forces alpha to 255, dropping whatever alpha the sums above
        ' produced.
        getColor = Color.FromArgb(getColor.R, getColor.G, getColor.B)
    End Function


    ''' <summary>
    ''' Returns the opacity (255 high, 175 low, 20 off) for meter cell 0 to 8 from m_Value; cell
    ''' numbers outside that range keep the mode's starting value.
    ''' </summary>
    Friend Function getCellAlpha(ByVal cell As Integer) As Integer
        Dim alpha, high, low, off As Integer
        high = 255
        low = 175
        off = 20
        Select Case m_Mode
            Case MeterStyle.Health
                alpha = high
                ' For cell n from 1 to 8 the cell is off at values up to 10n+5, low up to 10n+10
                ' and high above; with value 62, cell 5 is high and cell 6 is off, while cell 0 is
                ' always high.
                Select Case cell
                    Case 0
                        If m_Value <= 10 Then alpha = high
                    Case 1
                        If m_Value <= 20 Then alpha = low
                        If m_Value <= 15 Then alpha = off
                    Case 2
                        If m_Value <= 30 Then alpha = low
                        If m_Value <= 25 Then alpha = off
                    Case 3 'med
                        If m_Value <= 40 Then alpha = low
                        If m_Value <= 35 Then alpha = off
                    Case 4 'med
                        If m_Value <= 50 Then alpha = low
                        If m_Value <= 45 Then alpha = off
                    Case 5 'solid
                        If m_Value <= 60 Then alpha = low
                        If m_Value <= 55 Then alpha = off
                    Case 6
                        If m_Value <= 70 Then alpha = low
                        If m_Value <= 65 Then alpha = off
                    Case 7
                        If m_Value <= 80 Then alpha = low
                        If m_Value <= 75 Then alpha = off
                    Case 8
                        If m_Value <= 90 Then alpha = low
                        If m_Value <= 85 Then alpha = off
                End Select
            Case MeterStyle.Critical, MeterStyle.Strength
                alpha = off
                ' For cell n from 0 to 7 the cell is low from 10n+5 (cell 0 from 0) and high from
                ' 10n+10; with value 37, cell 2 is high, cell 3 low and cell 4 off, and negative
                ' values leave every cell off.
                Select Case cell
                    Case 0
                        If m_Value >= 0 Then alpha = low
                        If m_Value < 10 Then Exit Select
                        alpha = high
                    Case 1
                        If m_Value >= 15 Then alpha = low
                        If m_Value < 20 Then Exit Select
                        alpha = high
                    Case 2
                        If m_Value >= 25 Then alpha = low
                        If m_Value < 30 Then Exit Select
                        alpha = high
                    Case 3 'med
                        If m_Value >= 35 Then alpha = low
                        If m_Value < 40 Then Exit Select
                        alpha = high
                    Case 4 'med
                        If m_Value >= 45 Then alpha = low
                        If m_Value < 50 Then Exit Select
                        alpha = high
                    Case 5 'solid
                        If m_Value >= 55 Then alpha = low
                        If m_Value < 60 Then Exit Select
                        alpha = high
                    Case 6
                        If m_Value >= 65 Then alpha = low
                        If m_Value < 70 Then Exit Select
                        alpha = high
                    Case 7
                        If m_Value >= 75 Then alpha = low
                        If m_Value < 80 Then Exit Select
                        alpha = high
                    Case 8
                        If m_Value >= 85 Then alpha = low
                        ' Cell 8 has no early exit: low from 85, high from 90.
                        If m_Value >= 90 Then alpha = high
                End Select
        End Select
        getCellAlpha = alpha
    End Function

    Friend Sub DrawBorder(ByVal g As System.Drawing.Graphics)
        If PEN_Border Is Nothing Then Return
        ' Starting at x 1 with width Width-2 and height Height-1 keeps the right and bottom edges
        ' inside the control's area.
        g.DrawRectangle(PEN_Border, 1, 0, Me.Width - 2, Me.Height - 1)
    End Sub

    Friend Sub DrawCaption(ByVal g As System.Drawing.Graphics)
        ' VB string comparison treats Nothing as equal to "", so a Nothing caption also returns
        ' here.
        If m_Caption = "" Then Return
        Dim caption_back As Color
        Dim lft As Integer
        'light weight but slightly transparent, this blends with underlying gradients
        caption_back = Color.FromArgb(75, 0, 0, 0)
        lft = CInt(g.MeasureString(m_Caption, Font).Width)
        'base the front drawing based upon size
        If lft < Me.Width - 4 Then
            Using caption_brush As New SolidBrush(caption_back)
                g.FillRectangle(caption_brush, Me.Width - (lft), 0, lft, Me.Height)
            End Using
            ' The black copy one pixel right and down acts as a shadow beneath the ForeColor text
            ' drawn next.
            g.DrawString(m_Caption, Font, Brushes.Black, Me.Width - (lft - 1), 1)
            g.DrawString(m_Caption, Font, m_ForeBrush, Me.Width - lft, 0)
        Else
            ' Captions too wide are cut to at most their first four characters and measured again
            ' so the strip fits the shorter text.
            lft = CInt(g.MeasureString(m_Caption.Substring(0, Math.Min(4, m_Caption.Length)), Font).Width)
            Using caption_brush As New SolidBrush(caption_back)
                g.FillRectangle(caption_brush, Me.Width - lft, 0, lft, Me.Height)
            End Using
            g.DrawString(m_Caption.Substring(0, Math.Min(4, m_Caption.Length)), Font, Brushes.Black, Me.Width - (lft - 1), 1)
            g.DrawString(m_Caption.Substring(0, Math.Min(4, m_Caption.Length)), Font, m_ForeBrush, Me.Width - lft, 0)
        End If
        lft = Nothing
    End Sub


End Class
