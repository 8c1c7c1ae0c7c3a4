''' <summary>
''' Draws a list of named, coloured values as a pie chart or a bar chart onto an off-screen bitmap,
''' which is then shown as the background image of pnlCanvas. AddValue, DelValue, Clear and each
''' resize call reDraw. reDraw rebuilds the bitmap at the panel's current size and hands it to the
''' pie or bar routine chosen by m_Mode. The shared m_Editing flag makes reDraw skip work while a
''' redraw or disposal is already running. Setting Mode does not redraw by itself, so the new style
''' appears only on the next change or resize.
''' </summary>
Public Class DalteVo

    ''' <summary>
    ''' While True, reDraw returns without drawing, so calls made during a redraw or disposal are
    ''' ignored.
    ''' </summary>
    Private m_Editing As Boolean = False
    ''' <summary>
    ''' The bitmap pnlCanvas currently displays, paired with m_Gfx; reDraw replaces both and
    ''' disposes the previous pair.
    ''' </summary>
    Private m_Buffer As Bitmap = Nothing
    Private m_Gfx As Graphics = Nothing

    Private m_Mode As GraphType = GraphType.PieChart
    Private m_Values As ArrayList = Nothing

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_Values = New ArrayList

        ' Gives reDraw an existing Graphics to dispose on its first real run; later buffers are
        ' sized to pnlCanvas, not the whole control.
        m_Buffer = New Bitmap(Me.Width, Me.Height)
        m_Gfx = Graphics.FromImage(m_Buffer)

        ' Normally draws nothing yet, because the control is not on a form, so FindForm returns
        ' Nothing and reDraw exits.
        reDraw()

    End Sub

    Public Structure GraphData
        Public Value As Single
        Public Color As Color
        Public Name As String

    End Structure

    Public Enum GraphType
        PieChart = 0
        BarGraph = 1

    End Enum

    Private Sub DalteVo_Disposed(sender As System.Object, e As System.EventArgs) Handles Me.Disposed
        ' Raising the flag keeps any redraw triggered during teardown from touching the list being
        ' cleared.
        m_Editing = True

        m_Values.Clear()
        m_Values = Nothing

        m_Editing = False
    End Sub

    Private Sub reDraw()
        Try
            If Not m_Editing And (Not m_Gfx Is Nothing) Then
                Dim frm As Form = Me.FindForm
                If frm Is Nothing Then
                    Exit Sub
                End If

                ' No drawing happens while the form is minimized; the next resize redraws at the
                ' restored size.
                If frm.WindowState = FormWindowState.Minimized Then
                    Exit Sub
                End If
                m_Editing = True
                pnlCanvas.SuspendLayout()
                ' The old pair is kept because the panel still shows the old bitmap until the new
                ' one is assigned below.
                Dim oldBuffer As Bitmap = m_Buffer
                Dim oldGfx As Graphics = m_Gfx
                m_Buffer = Nothing
                m_Buffer = New Bitmap(pnlCanvas.Width, pnlCanvas.Height)
                m_Gfx = Graphics.FromImage(m_Buffer)

                m_Gfx.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                m_Gfx.Clear(Me.BackColor)

                Select Case m_Mode
                    Case GraphType.PieChart
                        drawPieGraph(m_Gfx)
                    Case GraphType.BarGraph
                        drawBarChart(m_Gfx)
                End Select

                pnlCanvas.BackgroundImageLayout = ImageLayout.Center
                pnlCanvas.BackgroundImage = m_Buffer
                ' The old bitmap is disposed only after the panel has been switched to the new
                ' one, so the panel never points at a disposed image.
                oldGfx.Dispose()
                If Not oldBuffer Is Nothing Then
                    oldBuffer.Dispose()
                End If

                pnlCanvas.Invalidate()
                pnlCanvas.ResumeLayout()
                m_Editing = False
            End If
        Catch ex As Exception
            ' The flag is cleared on failure so that one failed redraw does not block every later
            ' one.
            m_Editing = False

        End Try
    End Sub

    Private Sub drawPieGraph(g As Graphics)
        Dim margX As Int32 = 0
        Dim margY As Int32 = 0

        Dim startAngle As Single = 0
        Dim sweepAngle As Single = 0

        Dim total As Single = 0

        If m_Values Is Nothing Then
            Exit Sub
        End If

        Dim item As GraphData
        For Each item In m_Values
            total += item.Value

        Next

        If total = 0 Then
            Exit Sub
        End If

        Dim s As Int32
        Dim v As GraphData
        If total = 0 Then
            For s = 10 To 0 Step -1
                startAngle = 180
                For Each v In m_Values
                    sweepAngle = 360 * (v.Value / total)

                    g.FillPie(New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.Percent50, v.Color), _
                        margX, _
                        margY + s, _
                        m_Buffer.Width - margX, _
                        m_Buffer.Height - (margY + 10), _
                        startAngle, _
                        sweepAngle)

                    startAngle += sweepAngle
                Next
            Next

            startAngle = 180
            For Each v In m_Values
                sweepAngle = 360 * (v.Value / total)

                g.FillPie(New SolidBrush(v.Color), _
                    margX, _
                    margY, _
                    m_Buffer.Width - margX, _
                    m_Buffer.Height - (margY + 10), _
                    startAngle, _
                    sweepAngle)

                startAngle += sweepAngle
            Next
        Else
            ' Stacks hatched copies of the pie, shifted down by 10 to 1 pixels, so the slices get
            ' a visible thickness under the solid top.
            For s = 10 To 0 Step -1
                startAngle = 180
                For Each v In m_Values
                    ' Each slice's angle is its share of the total, starting at 180 degrees (the
                    ' left side); for example, values 1 and 3 give sweeps of 90 and 270.
                    sweepAngle = (v.Value / total) * 360

                    g.FillPie(New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.Percent50, v.Color), _
                        margX, _
                        margY + s, _
                        m_Buffer.Width - (margX + 1), _
                        m_Buffer.Height - (margY + 10), _
                        startAngle, _
                        sweepAngle)

                    startAngle += sweepAngle
                Next
            Next

            ' The solid top layer is drawn last at offset 0, so it covers the hatched layers
            ' except at the lower edge.
            startAngle = 180
            For Each v In m_Values
                sweepAngle = (v.Value / total) * 360

                g.FillPie(New SolidBrush(v.Color), _
                    margX, _
                    margY, _
                    m_Buffer.Width - (margX + 1), _
                    m_Buffer.Height - (margY + 10), _
                    startAngle, _
                    sweepAngle)

                startAngle += sweepAngle
            Next
        End If

    End Sub

    Private Sub drawBarChart(g As Graphics)
        Dim histTotal As Single = 0
        Dim colheight As Single = 0
        Dim colwidth As Single = 0
        Dim x As Int32 = 0

        If m_Values Is Nothing Then
            Exit Sub
        End If

        Dim item As GraphData
        For Each item In m_Values
            histTotal += item.Value

        Next

        Dim s As Int32
        Dim v As GraphData
        If histTotal > 0 Then
            ' Bars and gaps are equally wide; for example, a width of 200 with 4 values gives
            ' 25-pixel bars at x = 0, 50, 100 and 150.
            colwidth = m_Buffer.Width / (m_Values.Count * 2)
            ' Hatched shadows are offset 3 to 1 pixels right and up behind each solid bar.
            For s = 3 To 0 Step -1
                x = 0
                For Each v In m_Values
                    ' Height is a share of the sum, not of the largest value, so a single value
                    ' fills the full height.
                    colheight = (v.Value / histTotal) * m_Buffer.Height

                    g.FillRectangle(New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.Percent50, v.Color), _
                        x + s, m_Buffer.Height - (colheight + s), _
                        colwidth, colheight)

                    ' CInt rounds the step, so with fractional widths the bar positions drift
                    ' slightly from exact multiples.
                    x += CInt(colwidth + colwidth)
                Next
            Next

            x = 0
            For Each v In m_Values
                colheight = (v.Value / histTotal) * m_Buffer.Height

                g.FillRectangle(New SolidBrush(v.Color), _
                    x, m_Buffer.Height - colheight, _
                    colwidth, colheight)

                x += CInt(colwidth + colwidth)
            Next
        End If

    End Sub

    ''' <summary>
    ''' The Int32 value is stored as Single, and the returned copy can be passed to DelValue.
    ''' </summary>
    Public Function AddValue(value As Int32, color As Color, Optional name As [String] = "") As GraphData
        Dim dataval As GraphData = New GraphData()
        dataval.Value = value
        dataval.Color = color
        dataval.Name = name

        m_Values.Add(dataval)

        reDraw()
        Return dataval

    End Function

    Public Sub DelValue(data As GraphData)
        ' ArrayList.Remove compares structures field by field, so it removes only the first entry
        ' with the same value, colour and name.
        m_Values.Remove(data)
        reDraw()

    End Sub

    Public Sub Clear()
        m_Values.Clear()
        reDraw()

    End Sub

    ''' <summary>
    ''' Returns the live list; editing it directly does not trigger a redraw.
    ''' </summary>
    ReadOnly Property Values() As ArrayList
        Get
            Return m_Values
        End Get
    End Property

    Property Mode() As GraphType
        Get
            Return m_Mode
        End Get
        Set(value As GraphType)
            ' The new mode is not drawn until the next redraw.
            Me.m_Mode = value
        End Set
    End Property

    ''' <summary>
    ''' The bitmap is rebuilt at the panel's new size each time the control is resized.
    ''' </summary>
    Private Sub DalteVo_Resize(sender As System.Object, e As System.EventArgs) Handles MyBase.Resize
        reDraw()

    End Sub
End Class
