Imports System.Drawing.Drawing2D

''' <summary>
''' The rounded boxes that the meters, sliders and alert items paint (getRoundedRectangle) and
''' the settings they describe them with.
''' </summary>
Partial Public Module modUtil

    ''' <summary>
    ''' One rounded box: the image size, the box's margins inside it and corner size, the
    ''' background (ImageBackColor to ImageBackColorGradient, top to bottom), the fill (FillColor,
    ''' or FillColorGradient's colours spread along GradientMode), a border, a gloss effect over the
    ''' upper half, and a text drawn in the box.
    ''' </summary>
    Public Structure _GfxSettings
        Public Width As Integer
        Public Height As Integer
        Public MarginTop As Integer
        Public MarginLeft As Integer
        Public CornerSize As Size
        Public ApplyBorder As Boolean
        Public ApplyFill As Boolean
        Public ApplyEffect As Boolean
        Public BorderColor As Color
        Public FillColor As Color
        Public FillColorGradient As Color()
        Public GradientMode As LinearGradientMode
        Public ImageBackColor As Color
        Public ImageBackColorGradient As Color
        Public ForeColor As Color
        Public Font As Font
        Public Format As StringFormat
        Public Text As String
    End Structure

    ''' <summary>
    ''' Paints the box the settings describe on a new image of Width x Height (at least 1 x 1).
    ''' </summary>
    Public Function getRoundedRectangle(settings As _GfxSettings) As Bitmap
        Dim bmp As New Bitmap(Math.Max(1, settings.Width), Math.Max(1, settings.Height))
        Using g As Graphics = Graphics.FromImage(bmp)
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim whole As New Rectangle(0, 0, bmp.Width, bmp.Height)
            Using back As New LinearGradientBrush(whole, settings.ImageBackColor, settings.ImageBackColorGradient, LinearGradientMode.Vertical)
                g.FillRectangle(back, whole)
            End Using

            Dim box As New Rectangle(settings.MarginLeft, settings.MarginTop,
                                     settings.Width - 2 * settings.MarginLeft - 1, settings.Height - 2 * settings.MarginTop - 1)
            If box.Width <= 0 OrElse box.Height <= 0 Then Return bmp

            Using path As GraphicsPath = RoundedPath(box, settings.CornerSize)
                If settings.ApplyFill Then
                    Dim colors As Color() = settings.FillColorGradient
                    If colors IsNot Nothing AndAlso colors.Length >= 2 Then
                        Using fill As New LinearGradientBrush(box, colors(0), colors(colors.Length - 1), settings.GradientMode)
                            Dim blend As New ColorBlend(colors.Length)
                            For i As Integer = 0 To colors.Length - 1
                                blend.Colors(i) = colors(i)
                                blend.Positions(i) = CSng(i / (colors.Length - 1))
                            Next
                            fill.InterpolationColors = blend
                            g.FillPath(fill, path)
                        End Using
                    Else
                        Using fill As New SolidBrush(settings.FillColor)
                            g.FillPath(fill, path)
                        End Using
                    End If
                End If
                If settings.ApplyEffect Then
                    Dim upper As New Rectangle(box.X, box.Y, box.Width, Math.Max(1, box.Height \ 2))
                    Using gloss As New LinearGradientBrush(upper, Color.FromArgb(110, Color.White), Color.FromArgb(20, Color.White), LinearGradientMode.Vertical)
                        Dim oldClip As Region = g.Clip
                        g.SetClip(path)
                        g.FillRectangle(gloss, upper)
                        g.Clip = oldClip
                    End Using
                End If
                If settings.ApplyBorder Then
                    Using pen As New Pen(settings.BorderColor)
                        g.DrawPath(pen, path)
                    End Using
                End If
            End Using

            If Not String.IsNullOrEmpty(settings.Text) Then
                Using brush As New SolidBrush(settings.ForeColor)
                    g.DrawString(settings.Text, If(settings.Font, SystemFonts.DefaultFont), brush, New RectangleF(box.X, box.Y, box.Width, box.Height),
                                 If(settings.Format, StringFormat.GenericDefault))
                End Using
            End If
        End Using
        Return bmp
    End Function

    Private Function RoundedPath(box As Rectangle, corner As Size) As GraphicsPath
        Dim path As New GraphicsPath
        Dim w As Integer = Math.Min(corner.Width * 2, box.Width)
        Dim h As Integer = Math.Min(corner.Height * 2, box.Height)
        If w <= 0 OrElse h <= 0 Then
            path.AddRectangle(box)
            Return path
        End If
        path.AddArc(box.X, box.Y, w, h, 180, 90)
        path.AddArc(box.Right - w, box.Y, w, h, 270, 90)
        path.AddArc(box.Right - w, box.Bottom - h, w, h, 0, 90)
        path.AddArc(box.X, box.Bottom - h, w, h, 90, 90)
        path.CloseFigure()
        Return path
    End Function
End Module
