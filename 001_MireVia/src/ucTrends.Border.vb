''' <summary>
''' The frames of the trend graph image.
''' </summary>
Partial Public Class ucTrends

    ''' <summary>
    ''' Draws a border of style around rect: a 3D frame, sunken or raised, for Fixed3D; a plain
    ''' line for FixedSingle; nothing for None.
    ''' </summary>
    Private Shared Sub DrawBorder(ByVal g As Graphics, ByVal rect As Rectangle, ByVal style As BorderStyle, ByVal sunken As Boolean)
        Select Case style
            Case BorderStyle.Fixed3D
                ControlPaint.DrawBorder3D(g, rect, If(sunken, Border3DStyle.Sunken, Border3DStyle.Raised))
            Case BorderStyle.FixedSingle
                ControlPaint.DrawBorder(g, rect, Color.Black, ButtonBorderStyle.Solid)
        End Select
    End Sub

End Class
