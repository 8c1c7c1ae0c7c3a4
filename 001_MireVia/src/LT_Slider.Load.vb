Partial Class LT_Slider

    ''' <summary>
    ''' Load handler wired in the constructor: once the control is sited, the value bar is sized
    ''' to the control and the slider drawn the first time (as a resize does).
    ''' </summary>
    Private Sub LT_Slider_Load(sender As Object, e As EventArgs)
        getValue(m_Value)
        RaiseEvent ReDraw(sender, e)
    End Sub

End Class
