' A user control that shows an integer between a minimum and a maximum as a coloured bar painted
' into a picture box, and lets the user pick a value by clicking. Mouse, resize, colour and
' property changes all raise the private ReDraw event, whose handler calls DrawSlider unless
' construction is still running. The Value and Mode setters and Resize first call getValue, which
' turns the stored value into the bar width and colour that DrawSlider reads, so those fields must
' be refreshed before a redraw. While the pointer is over the canvas, a second bar follows the
' hovered value, coloured by getColor for the current mode. The painting itself is done by
' getRoundedRectangle, set up through one _GfxSettings object that each drawing pass changes in
' turn.
#Region "   Imports"
Imports System.Linq
Imports System.Drawing.Drawing2D
Imports MireVia.modUtil
#End Region

Public Class LT_Slider

#Region "   Declarations"
    ''' <summary>
    ''' Chooses how getColor maps a value to a colour: Health runs from red at low values to green
    ''' at high ones, Critical is the reverse, Strength uses bands, and Normal compares against the
    ''' current value.
    ''' </summary>
    Public Enum ModeType
        Normal
        Health
        Critical
        Strength
    End Enum
    Private m_Mode As ModeType = ModeType.Health
    ''' <summary>
    ''' Only Width and Height are used; the hover bar is always drawn from the canvas origin.
    ''' </summary>
    Private m_rCursor As Rectangle
    ''' <summary>
    ''' Hovered value, already clamped to the minimum and maximum; it is only drawn while
    ''' m_ShowCursor is set.
    ''' </summary>
    Private m_CursorValue As Integer
    Private m_CursorColor As Color
    Private m_CursorColorGradient As Color = Color.White
    Private m_FillColor As Color = SystemColors.Highlight
    Private m_FillColorGradient As Color = SystemColors.HighlightText
    Private m_BackColorGradient As Color = SystemColors.ControlDark
    Private m_BorderColor As Color = SystemColors.Control
    Private m_GradientMode As LinearGradientMode
    ''' <summary>
    ''' Width and height of the value bar, worked out by getValue and read by DrawSlider.
    ''' </summary>
    Private m_rValue As Rectangle
    Private m_Value As Integer
    Private m_ValueColor As Color = SystemColors.Highlight
    Private m_ValueColorGradient As Color = Color.White
    Private m_MaxValue As Integer = 10
    Private m_MinValue As Integer = 1
    Private m_ShowBorder As Boolean = True
    Private m_ShowTicks As Boolean = True
    Private m_ShowCursor As Boolean = False
    Private m_ApplyEffect As Boolean = True
    Private m_ApplyFill As Boolean = True
    ''' <summary>
    ''' True while InitializeComponent runs, so that designer-set properties raising ReDraw do not
    ''' paint a half-built control.
    ''' </summary>
    Private m_Loading As Boolean = False
#End Region

#Region "   Events"
    Public Event ValueChanged(sender As Object, e As EventArgs)
    ''' <summary>
    ''' Private event that gathers every request to repaint into the single ReDraw handler.
    ''' </summary>
    Private Event ReDraw(sender As Object, e As EventArgs)
#End Region

#Region "   Constructor -> Destructor -> Load"
    Public Sub New()
        m_Loading = True
        InitializeComponent()
        m_Loading = False
        ' Load is hooked only after InitializeComponent, so it does not fire before the child
        ' controls exist.
        AddHandler Me.Load, AddressOf LT_Slider_Load
    End Sub

    ''' <summary>
    ''' Resets every field to its default value once the control is disposed.
    ''' </summary>
    Private Sub LT_Slider_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        'Dispose all declarations
        m_rCursor = Nothing
        m_CursorValue = Nothing
        m_CursorColor = Nothing
        m_Value = Nothing
        m_ValueColor = Nothing
        m_ValueColorGradient = Nothing
        m_rValue = Nothing
        m_BackColorGradient = Nothing
        m_Mode = Nothing
        m_MaxValue = Nothing
        m_MinValue = Nothing
        m_ShowTicks = Nothing
        m_ShowCursor = Nothing
        m_ShowBorder = Nothing
        m_ApplyEffect = Nothing
        m_ApplyFill = Nothing
        m_Loading = Nothing
    End Sub
#End Region

#Region "   Events -> Cursor"
    Private Sub pbxCanvas_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbxCanvas.MouseDown
        ' Turns the click position into a step count. With a canvas 200 wide and a maximum of 10,
        ' each step is 20 pixels, so X=47 gives 2.35 and CInt makes that 2. X=5 gives 0, which is
        ' raised to the minimum of 1. CInt rounds halves to even, so X=50 gives 2.5 and becomes 2.
        Value = Math.Min(Math.Max(CInt(e.X / (pbxCanvas.Width / m_MaxValue)), m_MinValue), m_MaxValue)
    End Sub

    Private Sub pbxCanvas_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbxCanvas.MouseMove
        m_CursorValue = Math.Min(Math.Max(CInt(e.X / (pbxCanvas.Width / m_MaxValue)), m_MinValue), m_MaxValue)
        ' The hover bar ends on a step boundary, not at the pointer. In the example above, X=47
        ' gives a value of 2 and a width of 40.
        m_rCursor.Width = CInt((pbxCanvas.Width / m_MaxValue) * m_CursorValue)
        m_rCursor.Height = pbxCanvas.Height
        ' The colour is picked per hovered value. In Normal mode this shows whether the hovered
        ' value is above or below the current value.
        m_CursorColor = getColor(m_CursorValue)
        RaiseEvent ReDraw(sender, e)
    End Sub

    Private Sub pbxCanvas_MouseEnter(sender As Object, e As System.EventArgs) Handles pbxCanvas.MouseEnter
        m_ShowCursor = True
        RaiseEvent ReDraw(sender, e)
    End Sub

    Private Sub pbxCanvas_MouseLeave(sender As Object, e As System.EventArgs) Handles pbxCanvas.MouseLeave
        m_ShowCursor = False
        RaiseEvent ReDraw(sender, e)
    End Sub
#End Region

#Region "   Events -> Standard"
    Private Sub LT_Slider_BackColorChanged(sender As Object, e As System.EventArgs) Handles Me.BackColorChanged
        RaiseEvent ReDraw(sender, e)
    End Sub

    Private Sub LT_Slider_ForeColorChanged(sender As Object, e As System.EventArgs) Handles Me.ForeColorChanged
        RaiseEvent ReDraw(sender, e)
    End Sub

    Private Sub LT_Slider_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        ' The bar width depends on the control width, so it must be worked out again before
        ' repainting.
        getValue(m_Value)
        RaiseEvent ReDraw(sender, e)
    End Sub

    Private Sub LT_Slider_ReDraw(sender As Object, e As System.EventArgs) Handles Me.ReDraw
        ' Skips painting during construction. Property setters run from InitializeComponent would
        ' otherwise draw with partly set fields.
        If m_Loading Then Exit Sub
        DrawSlider()
    End Sub
#End Region

#Region "   Functions"
    ''' <summary>
    ''' Works out the value bar width from the control width: each step is Width divided by the
    ''' maximum. With Width 200, a maximum of 10 and a value of 3, the bar is 60 wide. The colour is
    ''' taken from m_Value, not from the argument. Every caller here passes m_Value, so both are the
    ''' same.
    ''' </summary>
    Private Sub getValue(value As Integer)
        Dim m_Val As Integer = 0
        m_Val = Math.Max(value, m_MinValue)
        m_ValueColor = getColor(m_Value)
        m_rValue.Width = CInt((Me.Width / m_MaxValue) * m_Val)
        m_rValue.Height = Me.Height
        m_Val = Nothing
    End Sub

    Private Sub DrawSlider()
        Try
            ' The picture box can be zero-sized while it is laid out or minimised, and no bitmap
            ' can be made then.
            If pbxCanvas.Width <= 0 OrElse pbxCanvas.Height <= 0 Then Exit Sub
            Dim gSettings As New _GfxSettings
            Dim _sCornerSize As New Size(5, 5)
            Dim _StringFormat As New StringFormat With {
                .Alignment = StringAlignment.Far,
                .LineAlignment = StringAlignment.Far,
                .Trimming = StringTrimming.EllipsisCharacter
            }
            With gSettings
                .ApplyBorder = m_ShowBorder
                .ApplyFill = m_ApplyFill
                .ApplyEffect = m_ApplyEffect
                .CornerSize = _sCornerSize
                .Width = pbxCanvas.Width
                .Height = pbxCanvas.Height
                .MarginLeft = 2
                .MarginTop = 2
                .Font = Me.Font
                .Text = ""
                .Format = _StringFormat
                .ForeColor = Me.ForeColor
                .ImageBackColor = Me.BackColor
                .ImageBackColorGradient = m_BackColorGradient
                .BorderColor = m_BorderColor
                .FillColor = Me.BackColor
                .FillColorGradient = New Color() {m_BackColorGradient}
                .GradientMode = m_GradientMode
            End With
            ' The old bitmap is disposed only after the new one is assigned, so the picture box
            ' never holds a disposed image.
            Dim oldImage As Image = pbxCanvas.Image
            pbxCanvas.Image = getRoundedRectangle(gSettings)
            If oldImage IsNot Nothing Then oldImage.Dispose()
            Dim gImage As Graphics = Nothing
            gImage = Graphics.FromImage(pbxCanvas.Image)
            ' Labels and ticks appear only when each step is wider than 20 pixels, the control is
            ' taller than the font plus 4, and there are at most 20 steps. For example, Width 300
            ' with a maximum of 10 gives 30 pixels per step, so text is shown. Width 150 gives 15,
            ' so it is not.
            Dim showText As Boolean = (((Me.Width / m_MaxValue) > 20) AndAlso (Me.Height > gSettings.Font.Height + 4) AndAlso (m_MaxValue <= 20))
            If m_rValue.Width > 0 Then
                With gSettings
                    .ApplyFill = True
                    .ApplyBorder = False
                    .Width = m_rValue.Width
                    ' With a border, the value bar is moved one pixel right and down so it sits
                    ' inside the frame drawn by the first pass.
                    If m_ShowBorder Then
                        gSettings.MarginLeft += 1
                        gSettings.MarginTop += 1
                    End If
                    If showText Then
                        .Text = m_Value
                    Else
                        .Text = ""
                    End If
                    ' Transparent background, so only the rounded bar covers the base image when
                    ' it is drawn on top.
                    .ImageBackColor = Color.Transparent
                    .ImageBackColorGradient = Color.Transparent
                    .FillColor = m_ValueColorGradient
                    .FillColorGradient = New Color() {m_ValueColor}
                End With
                Using valueImage As Image = getRoundedRectangle(gSettings)
                    gImage.DrawImage(valueImage, 0, 0)
                End Using
            End If
            If m_ShowCursor AndAlso m_CursorValue > 0 Then
                ' gSettings is reused from the earlier passes. When the value pass ran, the hover
                ' bar takes over its shifted margins and transparent background. Otherwise it
                ' keeps the base settings.
                With gSettings
                    .ApplyFill = True
                    .Width = m_rCursor.Width
                    .ApplyBorder = True
                    If showText Then
                        .Text = m_CursorValue
                    Else
                        .Text = ""
                    End If
                    .FillColor = m_CursorColorGradient
                    .FillColorGradient = New Color() {m_CursorColor}
                End With
                Using cursorImage As Image = getRoundedRectangle(gSettings)
                    gImage.DrawImage(cursorImage, 0, 0)
                End Using
            End If
            If m_ShowTicks Then
                If showText Then
                    Dim pen As New Pen(m_BorderColor)
                    Dim l As Integer
                    For i As Integer = m_MinValue To m_MaxValue
                        ' Tick i is drawn at the right end of step i. With Width 200, a minimum of
                        ' 1 and a maximum of 10, the lines fall at 20, 40, up to 200.
                        l = (Me.Width / m_MaxValue) * i
                        ' Ticks are shortened at both ends by the margin plus the corner height so
                        ' they stay inside the rounded corners.
                        gImage.DrawLine(pen, l, (gSettings.MarginTop + gSettings.CornerSize.Height), l, (Me.Height - (gSettings.MarginTop + gSettings.CornerSize.Height)))
                    Next
                    pen.Dispose()
                    pen = Nothing
                    l = Nothing
                End If
            End If
            If gImage IsNot Nothing Then
                gImage.Dispose()
                gImage = Nothing
            End If
            showText = Nothing
            _sCornerSize = Nothing
            _StringFormat.Dispose()
            _StringFormat = Nothing
            gSettings = Nothing
        Catch ex As Exception
            ' Drawing errors are logged through LogEvent and not rethrown, so a failed paint
            ' leaves the previous image on screen.
            LogEvent("Error at 'LT_Slider.vb -> DrawSlider'.  Message: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' For the three range modes, the value is first clamped to the minimum and maximum. Only the
    ''' cases 0 to 10 are listed, so a clamped value above 10 matches no case and the result stays
    ''' Nothing, which is the empty colour.
    ''' </summary>
    Friend Function getColor(value As Integer) As Color
        getColor = Nothing
        Select Case m_Mode
            Case ModeType.Health
                Select Case Math.Min(Math.Max(value, m_MinValue), m_MaxValue)
                    Case 0, 1
                        getColor = Color.Red
                    Case 2
                        ' Color.Red packs as A=255, R=255, G=0, B=0. Adding RGB(0,55,0) adds 55
                        ' times 256, which lifts only the green byte, giving (255,55,0). Cases 3
                        ' and 4 step on to 110 and 165 on the way to yellow.
                        getColor = Color.FromArgb(Color.Red.ToArgb + RGB(0, 55, 0))
                    Case 3
                        getColor = Color.FromArgb(Color.Red.ToArgb + RGB(0, 110, 0))
                    Case 4
                        getColor = Color.FromArgb(Color.Red.ToArgb + RGB(0, 165, 0))
                    Case 5
                        getColor = Color.Yellow
                    Case 6
                        getColor = Color.FromArgb(RGB(33, 255, 0) - RGB(0, 0, 60))
                    Case 7
                        getColor = Color.FromArgb(RGB(33, 255, 0) - RGB(0, 0, 120))
                    Case 8
                        getColor = Color.FromArgb(RGB(33, 255, 0) - RGB(0, 0, 180))
                    Case 9, 10
                        getColor = Color.FromArgb(33, 255, 0)
                End Select
            ' Uses the same colours as Health in reverse order, so high values are red and low
            ' values are green.
            Case ModeType.Critical
                Select Case Math.Min(Math.Max(value, m_MinValue), m_MaxValue)
                    Case 9, 10
                        getColor = Color.Red
                    Case 8
                        getColor = Color.FromArgb(Color.Red.ToArgb + RGB(0, 55, 0))
                    Case 7
                        getColor = Color.FromArgb(Color.Red.ToArgb + RGB(0, 110, 0))
                    Case 6
                        getColor = Color.FromArgb(Color.Red.ToArgb + RGB(0, 165, 0))
                    Case 5
                        getColor = Color.Yellow
                    Case 4
                        getColor = Color.FromArgb(RGB(33, 255, 0) - RGB(0, 0, 60))
                    Case 3
                        getColor = Color.FromArgb(RGB(33, 255, 0) - RGB(0, 0, 120))
                    Case 2
                        getColor = Color.FromArgb(RGB(33, 255, 0) - RGB(0, 0, 180))
                    Case 0, 1
                        getColor = Color.FromArgb(33, 255, 0)
                End Select
            ' Groups values into bands instead of one colour per step, with yellow at 5 between
            ' the green end and the red end.
            Case ModeType.Strength
                Select Case Math.Min(Math.Max(value, m_MinValue), m_MaxValue)
                    Case 0, 1
                        getColor = Color.FromArgb(33, 255, 0)
                    Case 2, 3, 4
                        getColor = Color.FromArgb(Color.FromArgb(33, 255, 0).ToArgb + RGB(0, 0, 60))
                    Case 5
                        getColor = Color.Yellow
                    Case 6, 7, 8
                        getColor = Color.FromArgb(getColor.ToArgb - RGB(0, 55, 0))
                    Case 9, 10
                        getColor = Color.Red
                End Select
            ' Compares against the current value and not against fixed thresholds. A hovered value
            ' above it is green, one below it is red, and an equal one uses FillColor.
            Case ModeType.Normal
                If value > m_Value Then
                    getColor = Color.Green
                ElseIf value < m_Value Then
                    getColor = Color.Red
                Else
                    getColor = m_FillColor
                End If
        End Select
    End Function
#End Region

#Region "   Properties"
    Public Property BorderColor As Color
        Get
            Return m_BorderColor
        End Get
        Set(ByVal value As Color)
            m_BorderColor = value
            RaiseEvent ReDraw(value, Nothing)
        End Set
    End Property

    Public Property FillColor As Color
        Get
            Return m_FillColor
        End Get
        Set(ByVal value As Color)
            m_FillColor = value
            RaiseEvent ReDraw(value, Nothing)
        End Set
    End Property

    Public Property FillColorGradient As Color
        Get
            Return m_FillColorGradient
        End Get
        Set(ByVal value As Color)
            m_FillColorGradient = value
            RaiseEvent ReDraw(value, Nothing)
        End Set
    End Property

    Public Property BackColorGradient As Color
        Get
            Return m_BackColorGradient
        End Get
        Set(ByVal value As Color)
            m_BackColorGradient = value
            RaiseEvent ReDraw(value, Nothing)
        End Set
    End Property

    Public Property GradientMode As LinearGradientMode
        Get
            Return m_GradientMode
        End Get
        Set(ByVal value As LinearGradientMode)
            m_GradientMode = value
            RaiseEvent ReDraw(value, Nothing)
        End Set
    End Property

    Public Property ApplyFill As Boolean
        Get
            Return m_ApplyFill
        End Get
        Set(ByVal value As Boolean)
            m_ApplyFill = value
            RaiseEvent ReDraw(value, Nothing)
        End Set
    End Property


    Public Property ApplyEffect As Boolean
        Get
            Return m_ApplyEffect
        End Get
        Set(ByVal value As Boolean)
            m_ApplyEffect = value
            RaiseEvent ReDraw(value, Nothing)
        End Set
    End Property

    Public Property ShowBorder As Boolean
        Get
            Return m_ShowBorder
        End Get
        Set(ByVal value As Boolean)
            m_ShowBorder = value
            RaiseEvent ReDraw(value, Nothing)
        End Set
    End Property

    Public Property ShowTicks As Boolean
        Get
            Return m_ShowTicks
        End Get
        Set(ByVal value As Boolean)
            m_ShowTicks = value
            RaiseEvent ReDraw(value, Nothing)
        End Set
    End Property

    Public Property Mode As ModeType
        Get
            Return m_Mode
        End Get
        Set(ByVal value As ModeType)
            m_Mode = value
            ' The value bar colour depends on the mode, so it is worked out again before the
            ' redraw.
            getValue(m_Value)
            RaiseEvent ReDraw(value, Nothing)
        End Set
    End Property


    Public Property Value As Integer
        Get
            Return m_Value
        End Get
        Set(ByVal value As Integer)
            ' Every value is clamped. With a minimum of 1 and a maximum of 10, setting 0 stores 1
            ' and setting 15 stores 10.
            m_Value = Math.Min(Math.Max(value, m_MinValue), m_MaxValue)
            getValue(m_Value)
            ' ValueChanged fires on every set, even when the clamped value is unchanged. The
            ' clamped value is passed as sender, not the control.
            RaiseEvent ValueChanged(m_Value, Nothing)
            RaiseEvent ReDraw(Nothing, Nothing)
        End Set
    End Property

    Public Property Minimum As Integer
        Get
            Return m_MinValue
        End Get
        Set(ByVal value As Integer)
            ' Neither m_Value nor the bar width is worked out again here, so the stored value
            ' stays as it is until Value is set or the control is resized.
            m_MinValue = value
            RaiseEvent ReDraw(value, Nothing)
        End Set
    End Property

    Public Property Maximum As Integer
        Get
            Return m_MaxValue
        End Get
        Set(ByVal value As Integer)
            ' Changing the maximum changes the step width used by clicks, ticks and text, but the
            ' value bar keeps its old width until getValue runs again.
            m_MaxValue = value
            RaiseEvent ReDraw(value, Nothing)
        End Set
    End Property
#End Region

End Class
