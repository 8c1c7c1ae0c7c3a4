''' <summary>
''' A larger editor for a text field: shows the text, lets the user edit it, and the caller reads
''' the result back from Editor.Text.
''' </summary>
Public Class frmTextEdit
    Inherits System.Windows.Forms.Form

    Friend WithEvents Editor As System.Windows.Forms.TextBox
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    Private ReadOnly m_OriginalText As String

    ''' <param name="title">Window title ("" keeps "Edit Text").</param>
    ''' <param name="text">The text to edit.</param>
    ''' <param name="maxLength">Longest text allowed; 0 for no limit.</param>
    ''' <param name="editorFont">Font of the editor; Nothing keeps the default.</param>
    ''' <param name="isReadOnly">Shows the text without letting it change.</param>
    Public Sub New(ByVal title As String, ByVal text As String, ByVal maxLength As Integer, ByVal editorFont As Font, ByVal isReadOnly As Boolean)
        MyBase.New()
        InitializeComponent()
        If Not String.IsNullOrEmpty(title) Then Me.Text = title
        m_OriginalText = If(text, "")
        If maxLength > 0 Then Editor.MaxLength = maxLength
        If editorFont IsNot Nothing Then Editor.Font = editorFont
        Editor.ReadOnly = isReadOnly
        btnCancel.Visible = Not isReadOnly
        Editor.Text = m_OriginalText
        Editor.SelectionStart = 0
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Editor = New System.Windows.Forms.TextBox()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnlButtons.SuspendLayout()
        Me.SuspendLayout()
        Me.Editor.AcceptsReturn = True
        Me.Editor.AcceptsTab = True
        Me.Editor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Editor.Multiline = True
        Me.Editor.Name = "Editor"
        Me.Editor.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.Editor.WordWrap = True
        Me.pnlButtons.Controls.Add(Me.btnOK)
        Me.pnlButtons.Controls.Add(Me.btnCancel)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(600, 36)
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOK.Location = New System.Drawing.Point(432, 6)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.Text = "OK"
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCancel.Location = New System.Drawing.Point(513, 6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.Text = "Cancel"
        Me.ClientSize = New System.Drawing.Size(600, 400)
        Me.Controls.Add(Me.Editor)
        Me.Controls.Add(Me.pnlButtons)
        Me.Name = "frmTextEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Text"
        Me.pnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel puts the original text back, so the caller reads it unchanged.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Editor.Text = m_OriginalText
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
