Partial Public Class clsWinControl
    ''' <summary>
    ''' Closing handler of the registered windows (WinForms and WPF): takes the window out of the
    ''' list, whatever key it was registered under.
    ''' </summary>
    Public Sub Close(sender As Object, Optional e As EventArgs = Nothing)
        If sender Is Nothing Then Return
        Dim keys As New List(Of Object)
        For Each entry As DictionaryEntry In m_WindowList
            If entry.Value Is sender Then keys.Add(entry.Key)
        Next
        For Each key As Object In keys
            m_WindowList.Remove(key)
        Next
    End Sub
End Class
