''' <summary>
''' Paints a small bevelled color square with the caption beside it, both centred vertically in the
''' control. Setting Caption or FillColor calls Invalidate, so the Paint handler redraws with the
''' new value.
''' </summary>
Public Class Legend
    Inherits UserControl

#Region "Declares"
    Private rgbFillColor As Color = Color.Blue
    Private strCaption As String 'Variable to store the property value
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Events"
    Private Sub Legend_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Sub drawLegend(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Try
            ' Centres the 12-pixel box vertically. A height of 30 gives 15 - 6 = 9, and short
            ' controls clamp to 0.
            Dim offsetY As Integer = Math.Max(0, Me.Height \ 2 - 6)
            With e.Graphics
                Using fillBrush As New SolidBrush(Me.FillColor)
                    .FillRectangle(fillBrush, 2, 2 + offsetY, 10, 10)
                End Using
                ' Gray top/left and light-gray bottom/right lines, with a black inner pair below,
                ' frame the 10x10 fill drawn at (2, 2).
                .DrawLine(Pens.Gray, 0, 0 + offsetY, 12, 0 + offsetY)
                .DrawLine(Pens.Gray, 0, 0 + offsetY, 0, 12 + offsetY)
                .DrawLine(Pens.LightGray, 12, 0 + offsetY, 12, 12 + offsetY)
                .DrawLine(Pens.LightGray, 0, 12 + offsetY, 12, 12 + offsetY)

                .DrawLine(Pens.Black, 1, 1 + offsetY, 11, 1 + offsetY)
                .DrawLine(Pens.Black, 1, 1 + offsetY, 1, 11 + offsetY)
                .DrawLine(Pens.LightGray, 11, 1 + offsetY, 11, 11 + offsetY)
                .DrawLine(Pens.LightGray, 1, 11 + offsetY, 11, 11 + offsetY)
                ' The caption starts at x = 15, just right of the box, and is centred by half the
                ' font height.
                .DrawString(Caption, Me.Font, Brushes.Black, 15, Math.Max(0, Me.Height \ 2 - Me.Font.Height \ 2))
            End With
            offsetY = 0
        Catch ex As Exception
            ' Drawing errors are logged with a "LEGEND:" prefix instead of being thrown out of the
            ' Paint event.
            modUtil.LogEvent("LEGEND:" & ex.Message)
        End Try

    End Sub
#End Region
#Region "Properties"
    Public Property Caption() As String
        Get
            Caption = strCaption
        End Get
        Set(ByVal value As String)
            strCaption = value
            Me.Invalidate()
        End Set
    End Property 'Caption()
    Public Property FillColor() As Color
        Get
            FillColor = rgbFillColor
        End Get
        Set(ByVal value As Color)
            rgbFillColor = value
            Me.Invalidate()
        End Set
    End Property 'FillColor()

#End Region

End Class
