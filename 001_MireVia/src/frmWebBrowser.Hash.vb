''' <summary>
''' The hash the browser window sends with its requests (the LTHash header).
''' </summary>
Partial Public Class frmWebBrowser

    ''' <summary>
    ''' The MD5 of text (UTF-8) as lower-case hex.
    ''' </summary>
    Private Shared Function MD5hashStr(ByVal text As String) As String
        Using md5 As Security.Cryptography.MD5 = Security.Cryptography.MD5.Create()
            Return BitConverter.ToString(md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(If(text, "")))).Replace("-", "").ToLowerInvariant()
        End Using
    End Function

End Class
