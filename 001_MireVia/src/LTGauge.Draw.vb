Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

''' <summary>
''' The drawing of a sensor gauge: the title at the top, the footer at the bottom and between them
''' the X (first) and Y (second) values against their maximums, as bars, a dial, a histogram or a
''' graph of the recent values, or as plain numbers. A value below the alarm level (percent of the
''' maximum) is drawn in the alarm colour, and the alarm level is marked when ShowAlarm is set.
''' </summary>
Partial Public Class LTGauge

    Private Delegate Sub FlashMeDelegate(frm As Form)

    ''' <summary>
    ''' Flashes the window of the gauge (caption and taskbar button, ten times).
    ''' </summary>
    Private Sub FlashMe(frm As Form)
        If frm Is Nothing OrElse frm.IsDisposed Then Exit Sub
        Dim info As FlashWInfo = Nothing
        info.cbSize = Marshal.SizeOf(info)
        info.hwnd = frm.Handle
        info.dwFlags = &H3
        info.uCount = 10
        info.dwTimeout = 0
        LibWrap.FlashWindowEx(info)
    End Sub

    ''' <summary>
    ''' Draws the gauge into Savedbmp and shows it; from another thread the drawing is handed to the
    ''' control's thread.
    ''' </summary>
    Private Sub DrawGauge()
        If m_Disposing OrElse Me.IsDisposed OrElse Savedbmp Is Nothing Then Exit Sub
        If Me.InvokeRequired Then
            If Me.IsHandleCreated Then Me.BeginInvoke(New MethodInvoker(AddressOf DrawGauge))
            Exit Sub
        End If
        Try
            Using g As Graphics = Graphics.FromImage(Savedbmp)
                g.SmoothingMode = SmoothingMode.AntiAlias
                g.Clear(Me.BackColor)
                Dim area As New Rectangle(0, 0, Savedbmp.Width - 1, Savedbmp.Height - 1)
                Using titleFont As New Font(Me.Font.FontFamily, 7.0!, FontStyle.Bold), textFont As New Font(Me.Font.FontFamily, 7.0!)
                    Dim lineHeight As Integer = CInt(Math.Ceiling(titleFont.GetHeight(g)))
                    Using format As New StringFormat With {.Alignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter}
                        g.DrawString(If(m_Title, ""), titleFont, Brushes.Black, New RectangleF(0, 1, area.Width, lineHeight), format)
                        Dim footer As String = If(m_Footer, "")
                        If m_ShowAlarm AndAlso m_AlarmEnabled AndAlso InAlarm() AndAlso Not String.IsNullOrEmpty(m_AlarmString) Then footer = m_AlarmString
                        g.DrawString(footer, textFont, Brushes.Black, New RectangleF(0, area.Height - lineHeight, area.Width, lineHeight), format)
                    End Using
                    Dim body As New Rectangle(3, lineHeight + 2, area.Width - 6, area.Height - 2 * lineHeight - 4)
                    If body.Width > 0 AndAlso body.Height > 0 Then
                        Select Case m_Type
                            Case Types.Analog, Types.Speedometer
                                DrawDial(g, body, textFont)
                            Case Types.Histogram
                                DrawHistory(g, body, False)
                            Case Types.Graph
                                DrawHistory(g, body, True)
                            Case Types.DigitalCounter
                                DrawCounter(g, body, titleFont)
                            Case Else
                                DrawBars(g, body, textFont)
                        End Select
                    End If
                End Using
                Using pen As New Pen(m_BorderColor)
                    g.DrawRectangle(pen, area)
                End Using
            End Using
            Using target As Graphics = Me.CreateGraphics()
                target.DrawImageUnscaled(Savedbmp, 0, 0)
            End Using
        Catch ex As Exception
            LogEvent("Error drawing gauge " & m_Title & ": " & ex.Message)
        End Try
    End Sub

    Private Function InAlarm() As Boolean
        Return Percent(m_ValuesX(0), m_MaxX) < m_Alarm OrElse (m_DataYSQL <> "" AndAlso Percent(m_ValuesY(0), m_MaxY) < m_Alarm)
    End Function

    Private Shared Function Percent(value As Long, max As Long) As Double
        If max <= 0 Then Return 0
        Return Math.Max(0, Math.Min(100, value / max * 100))
    End Function

    Private Function ValueText(value As Long) As String
        Return value.ToString("N0") & If(String.IsNullOrEmpty(m_ScaleIndicator), "", " " & m_ScaleIndicator)
    End Function

    Private Function HasY() As Boolean
        Return Not String.IsNullOrEmpty(m_DataYSQL)
    End Function

    ''' <summary>
    ''' One bar for X and, when there is a Y value, one for Y, each filled to its percent.
    ''' </summary>
    Private Sub DrawBars(g As Graphics, body As Rectangle, textFont As Font)
        Dim count As Integer = If(HasY(), 2, 1)
        Dim barHeight As Integer = Math.Max(4, (body.Height - (count - 1) * 3) \ count)
        For i As Integer = 0 To count - 1
            Dim value As Long = If(i = 0, m_ValuesX(0), m_ValuesY(0))
            Dim max As Long = If(i = 0, m_MaxX, m_MaxY)
            Dim color As Color = If(i = 0, m_SensorXColor, m_SensorYColor)
            Dim bar As New Rectangle(body.X, body.Y + i * (barHeight + 3), body.Width, barHeight)
            Dim filled As Integer = CInt(bar.Width * Percent(value, max) / 100)
            Using brush As New SolidBrush(color)
                g.FillRectangle(brush, bar.X, bar.Y, filled, bar.Height)
            End Using
            g.DrawRectangle(Pens.Gray, bar)
            If m_ShowAlarm Then
                Dim x As Integer = bar.X + CInt(bar.Width * Math.Min(100, Math.Max(0, m_Alarm)) / 100)
                Using pen As New Pen(m_SensorAlarmColor, 1) With {.DashStyle = DashStyle.Dash}
                    g.DrawLine(pen, x, bar.Top, x, bar.Bottom)
                End Using
            End If
            Using format As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                g.DrawString(ValueText(value), textFont, Brushes.Black, bar, format)
            End Using
        Next
    End Sub

    ''' <summary>
    ''' A half dial from 0 to the maximum with a needle for X (and a thinner one for Y).
    ''' </summary>
    Private Sub DrawDial(g As Graphics, body As Rectangle, textFont As Font)
        Dim radius As Integer = Math.Max(4, Math.Min(body.Width \ 2, body.Height - textFont.Height))
        Dim center As New Point(body.X + body.Width \ 2, body.Y + radius)
        Dim dial As New Rectangle(center.X - radius, center.Y - radius, 2 * radius, 2 * radius)
        Using pen As New Pen(Color.Gray, 2)
            g.DrawArc(pen, dial, 180, 180)
        End Using
        If m_ShowAlarm Then
            Using pen As New Pen(m_SensorAlarmColor, 3)
                g.DrawArc(pen, dial, 180, CSng(180 * Math.Min(100, Math.Max(0, m_Alarm)) / 100))
            End Using
        End If
        For i As Integer = If(HasY(), 1, 0) To 0 Step -1
            Dim value As Long = If(i = 0, m_ValuesX(0), m_ValuesY(0))
            Dim max As Long = If(i = 0, m_MaxX, m_MaxY)
            Dim angle As Double = Math.PI * (1 - Percent(value, max) / 100)
            Dim tip As New Point(center.X + CInt(Math.Cos(angle) * (radius - 3)), center.Y - CInt(Math.Sin(angle) * (radius - 3)))
            Using pen As New Pen(If(i = 0, m_SensorXColor, m_SensorYColor), If(i = 0, 2, 1))
                g.DrawLine(pen, center, tip)
            End Using
        Next
        Using format As New StringFormat With {.Alignment = StringAlignment.Center}
            g.DrawString(ValueText(m_ValuesX(0)), textFont, Brushes.Black, New RectangleF(body.X, center.Y + 1, body.Width, textFont.Height), format)
        End Using
    End Sub

    ''' <summary>
    ''' The recent values, newest at the right: one column per value (histogram) or a line through
    ''' them (graph), X over Y.
    ''' </summary>
    Private Sub DrawHistory(g As Graphics, body As Rectangle, asLine As Boolean)
        For series As Integer = If(HasY(), 1, 0) To 0 Step -1
            Dim values() As Long = If(series = 0, m_ValuesX, m_ValuesY)
            Dim max As Long = If(series = 0, m_MaxX, m_MaxY)
            If values Is Nothing OrElse values.Length = 0 Then Continue For
            Dim stepWidth As Single = CSng(body.Width) / Math.Max(1, values.Length - If(asLine, 1, 0))
            Dim points As New List(Of PointF)
            Using pen As New Pen(If(series = 0, m_SensorXColor, m_SensorYColor))
                For i As Integer = 0 To values.Length - 1
                    Dim x As Single = body.Right - i * stepWidth
                    Dim y As Single = CSng(body.Bottom - body.Height * Percent(values(i), max) / 100)
                    If asLine Then
                        points.Add(New PointF(x, y))
                    Else
                        g.DrawLine(pen, x, body.Bottom, x, y)
                    End If
                Next
                If asLine AndAlso points.Count > 1 Then g.DrawLines(pen, points.ToArray())
            End Using
        Next
        If m_ShowAlarm Then
            Dim y As Integer = body.Bottom - CInt(body.Height * Math.Min(100, Math.Max(0, m_Alarm)) / 100)
            Using pen As New Pen(m_SensorAlarmColor) With {.DashStyle = DashStyle.Dash}
                g.DrawLine(pen, body.Left, y, body.Right, y)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' The values as numbers, X above Y.
    ''' </summary>
    Private Sub DrawCounter(g As Graphics, body As Rectangle, font As Font)
        Using format As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
            If HasY() Then
                Dim half As Integer = body.Height \ 2
                Using xBrush As New SolidBrush(m_SensorXColor), yBrush As New SolidBrush(m_SensorYColor)
                    g.DrawString(ValueText(m_ValuesX(0)), font, xBrush, New Rectangle(body.X, body.Y, body.Width, half), format)
                    g.DrawString(ValueText(m_ValuesY(0)), font, yBrush, New Rectangle(body.X, body.Y + half, body.Width, body.Height - half), format)
                End Using
            Else
                Using xBrush As New SolidBrush(m_SensorXColor)
                    g.DrawString(ValueText(m_ValuesX(0)), font, xBrush, body, format)
                End Using
            End If
        End Using
    End Sub
End Class
