''' <summary>
''' Members of the console window that its code calls.
''' </summary>
Partial Public Class frmConsole

    ''' <summary>
    ''' A console block: a title row (HTML) above the command output. With encodeBody the output
    ''' is plain text, shown HTML-encoded with its line breaks kept.
    ''' </summary>
    Private Function getTable(ByVal title As String, ByVal body As String, ByVal encodeBody As Boolean) As String
        Dim text As String = If(body, "")
        If encodeBody Then
            text = Net.WebUtility.HtmlEncode(text).Replace(vbCrLf, "<br>").Replace(vbLf, "<br>").Replace(vbCr, "<br>")
        End If
        Return "<table class=Output width=100%><tr><td class=OutputTitle>" & title & "</td></tr><tr><td class=OutputBody>" & text & "</td></tr></table>"
    End Function

End Class
