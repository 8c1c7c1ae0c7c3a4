Imports System.Management
Imports System.ComponentModel
Partial Public Class LT_webConsole
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        InitializeConsole()
    End Sub

#Region " Properties "
    Public Event InternalLinkClick(ByVal sender As Object)
    Public Property ShowTimeStamp() As Boolean
        Get
            Return m_ShowTimeStamp
        End Get
        Set(ByVal Value As Boolean)
            m_ShowTimeStamp = Value
        End Set
    End Property
    Private m_ShowTimeStamp As Boolean = True
#End Region


#Region " Methods "
    'Initializes the console
    Private Sub InitializeConsole()
        wbConsole.IsWebBrowserContextMenuEnabled = True
        wbConsole.Navigate("about:blank")
        With wbConsole.Document
            ' OpenNew(True) starts a fresh document, replacing the history entry, and every Write
            ' below fills that document in order.
            .OpenNew(True)
            .Write("<HTML>" & vbNewLine)
            .Write("<HEAD>" & vbNewLine)
            .Write("<TITLE>EvvaLin Console " & Now.Date & "</TITLE>" & vbNewLine)
            ' A _blank base target makes every link open a new window, which routes all clicks
            ' through wbConsole_NewWindow.
            .Write("<BASE TARGET=_blank>" & vbNewLine)
            .Write("<LINK REL=stylesheet HREF=""file://" & Application.StartupPath & "\ltConsole.css"">" & vbNewLine)
            .Write("</HEAD>" & vbNewLine)
            .Write("<BODY language=javascript>" & vbNewLine)
            .Write("<script type='text/javascript'>" & vbNewLine)
            .Write("<!--" & vbNewLine)
            ' dsp(id) flips an element between display none and block, so console HTML can carry
            ' collapsible sections.
            .Write("function dsp(loc){ " & vbNewLine)
            .Write("view = (document.getElementById(loc).style.display == 'none') ? 'block' : 'none';" & vbNewLine)
            .Write("document.getElementById(loc).style.display = view;}" & vbNewLine)
            .Write("//-->" & vbNewLine)
            .Write("</script>" & vbNewLine)
            .Write("<table width=100%><tr><td id=MainConsole name=MainConsole>")
            .Write("</td></tr></table>")
            .Write("</BODY>" & vbNewLine)
            .Write("</HTML>" & vbNewLine)
        End With
    End Sub

    'Writes a message to the console
    Public Overloads Sub WriteLine(ByVal value As String)
        ' The check is case-sensitive, and only fragments starting exactly with "<table" or "<hr>"
        ' skip the trailing <br>.
        If value.StartsWith("<table") OrElse value.StartsWith("<hr>") Then
            Write(value)
        Else
            Write(value & "<br>")
        End If
    End Sub
    Public Overloads Sub WriteLine(ByVal value As String, ByVal color As String)
        If value.StartsWith("<table") OrElse value.StartsWith("<hr>") Then
            Write("<span style=color:" & color & ";>" & value & "</span>")
        Else
            Write("<span style=color:" & color & ";>" & value & "</span><br>")
        End If
    End Sub
    Public Overloads Sub Write(ByVal value As String, ByVal color As String)
        Write("<font color=" & color & ">" & value & "</font>")
    End Sub
    Public Overloads Sub Write(ByVal value As String)
        wbConsole.SuspendLayout()
        With wbConsole.Document.Body
            ' The whole body is read and re-assigned, so every earlier write is re-parsed and each
            ' call grows with the console's length.
            .InnerHtml = .InnerHtml & value
        End With
        ' The y value is far past any real content height, so the view always lands at the bottom.
        wbConsole.Document.Window.ScrollTo(0, 999999999)
        wbConsole.ResumeLayout()
    End Sub
    Public Sub Clear()
        ' Everything in the body is emptied, including the dsp script and the MainConsole cell
        ' written at initialization.
        wbConsole.Document.Body.InnerHtml = ""
    End Sub
    Private Sub wbConsole_NewWindow(sender As Object, e As CancelEventArgs) Handles wbConsole.NewWindow
        Dim objWeb As WebBrowser = DirectCast(sender, WebBrowser)
        ' Get the HTML at the current cursor position.
        Dim sLink As String = objWeb.Document.ActiveElement.OuterHtml
        If sLink.ToLower.Contains("ltc://") Then
            e.Cancel = True
            sLink = sLink.Substring(sLink.IndexOf("//") + 2)
            sLink = sLink.Substring(0, sLink.IndexOfAny(New Char() {""""c, "'"c, " "c, ">"c}))
            RaiseEvent InternalLinkClick(sLink.Split("/"c))
        End If
    End Sub
#End Region

End Class
