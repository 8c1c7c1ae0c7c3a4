' Stand-in for the embedded browser window (EmbeddedBrowser.WinForms.ApiSimpleBrowser): a form
' that shows the page at Browser.Address in the WinForms WebBrowser. The WebBrowser makes its own
' requests, so the HTTP client the callers pass is not used by this stand-in.
Namespace EmbeddedBrowser.WinForms

    ''' <summary>The browser control of the window; setting Address opens that page.</summary>
    Public Class BrowserControl
        Inherits System.Windows.Forms.WebBrowser

        Public Property Address As String
            Get
                Return If(Url Is Nothing, String.Empty, Url.ToString())
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) Then Navigate(value)
            End Set
        End Property
    End Class

    Public Class ApiSimpleBrowser
        Inherits System.Windows.Forms.Form

        Public Sub New(httpClient As Object, url As String)
            Browser = New BrowserControl With {.Dock = System.Windows.Forms.DockStyle.Fill, .ScriptErrorsSuppressed = True}
            Controls.Add(Browser)
            ClientSize = New System.Drawing.Size(1024, 768)
            StartUrl = url
        End Sub

        Private ReadOnly Property StartUrl As String
        Public ReadOnly Property Browser As BrowserControl

        Protected Overrides Sub OnShown(e As EventArgs)
            MyBase.OnShown(e)
            If String.IsNullOrEmpty(Browser.Address) AndAlso Not String.IsNullOrEmpty(StartUrl) Then Browser.Address = StartUrl
        End Sub
    End Class

End Namespace
