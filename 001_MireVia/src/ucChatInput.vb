''' <summary>
''' Input box of the chat and message screens: a rich text box with a Send button bar.
''' </summary>
Public Class ucChatInput
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents txtInput As TelnoNex
    Friend WithEvents btnSend As Button
    Private pnlBar As Panel
    Private m_AutoEmoticons As Boolean
    Private m_SkipEvents As Boolean

    ''' <summary>Raised by the Send button (or Ctrl+Enter) with the RTF typed in.</summary>
    Public Event SendClicked(ByVal sender As Object, ByVal rtf As String)

    Public Sub New()
        txtInput = New TelnoNex With {.Dock = DockStyle.Fill, .Name = "txtInput"}
        btnSend = New Button With {.Text = "Send", .Dock = DockStyle.Right, .Width = 60, .Name = "btnSend"}
        pnlBar = New Panel With {.Dock = DockStyle.Top, .Height = 24}
        pnlBar.Controls.Add(btnSend)
        Me.Controls.Add(txtInput)
        Me.Controls.Add(pnlBar)
    End Sub

    ''' <summary>The bar with the Send button sits above (True) or below the text.</summary>
    Public Property AlignBarTop As Boolean
        Get
            Return pnlBar.Dock = DockStyle.Top
        End Get
        Set(value As Boolean)
            pnlBar.Dock = If(value, DockStyle.Top, DockStyle.Bottom)
        End Set
    End Property

    Public Property AutoEmoticons As Boolean
        Get
            Return m_AutoEmoticons
        End Get
        Set(value As Boolean)
            m_AutoEmoticons = value
        End Set
    End Property

    Public Property ShowSend As Boolean
        Get
            Return pnlBar.Visible
        End Get
        Set(value As Boolean)
            pnlBar.Visible = value
        End Set
    End Property

    ''' <summary>While True, KeyUp of the text is not passed on to the control's own KeyUp.</summary>
    Public Property SkipEvents As Boolean
        Get
            Return m_SkipEvents
        End Get
        Set(value As Boolean)
            m_SkipEvents = value
        End Set
    End Property

    Public Property RTF As String
        Get
            Return txtInput.Rtf
        End Get
        Set(value As String)
            txtInput.Rtf = value
        End Set
    End Property

    Public Sub Clear()
        txtInput.Clear()
    End Sub

    Private Sub btnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click
        If txtInput.Text.Trim = "" Then Return
        RaiseEvent SendClicked(Me, txtInput.Rtf)
    End Sub

    Private Sub txtInput_KeyUp(sender As Object, e As KeyEventArgs) Handles txtInput.KeyUp
        If e.Control AndAlso e.KeyCode = Keys.Enter Then
            btnSend_Click(btnSend, EventArgs.Empty)
            Return
        End If
        If Not m_SkipEvents Then OnKeyUp(e)
    End Sub

End Class
