Partial Public Class db
    Private Shared s_WebDB As WebControlCenter.WebControlCenter

    ''' <summary>
    ''' The server's web service (files and screenshots of agents, uploads), for the signed-in
    ''' server.
    ''' </summary>
    Public Shared ReadOnly Property WebDB As WebControlCenter.WebControlCenter
        Get
            Dim url As String = objConfig.WebServerAddress.TrimEnd("/"c) & "/Evvalin/ControlCenter.asmx"
            If s_WebDB Is Nothing OrElse s_WebDB.Url <> url Then
                s_WebDB = New WebControlCenter.WebControlCenter() With {.Url = url, .CookieContainer = New Net.CookieContainer(), .EnableDecompression = True}
            End If
            Return s_WebDB
        End Get
    End Property
End Class
