''' <summary>
''' Tools > URL Link Builder: builds an "evvalin:" link that opens an object of the console (the
''' link a web page, mail or ticket can carry; ProcessMessages carries it out), copies it to the
''' clipboard or tries it here.
''' </summary>
Public Class frmLinkBuilder
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents cbxType As System.Windows.Forms.ComboBox
    Friend WithEvents lblValue As System.Windows.Forms.Label
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents lblLink As System.Windows.Forms.Label
    Friend WithEvents txtLink As System.Windows.Forms.TextBox
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button

    ' Display name and the "open?" key ProcessMessages reads for it.
    Private ReadOnly m_Types As String(,) = {{"Computer", "computerid"}, {"Client", "clientid"}, {"Location", "locationid"}, {"Contact", "contactid"}, {"Group", "groupid"}, {"Ticket", "ticketid"}, {"Script", "scriptid"}, {"Document", "documentid"}, {"Dataview", "dataview"}, {"Search", "search"}, {"Heads Up Display", "hud"}, {"Web Link", "link"}}

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        For i As Integer = 0 To m_Types.GetLength(0) - 1
            cbxType.Items.Add(m_Types(i, 0))
        Next
        cbxType.SelectedIndex = 0
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblType = New System.Windows.Forms.Label()
        Me.cbxType = New System.Windows.Forms.ComboBox()
        Me.lblValue = New System.Windows.Forms.Label()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.lblLink = New System.Windows.Forms.Label()
        Me.txtLink = New System.Windows.Forms.TextBox()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lblType.Location = New System.Drawing.Point(12, 15)
        Me.lblType.Size = New System.Drawing.Size(80, 20)
        Me.lblType.Text = "Open"
        Me.cbxType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxType.Location = New System.Drawing.Point(100, 12)
        Me.cbxType.Name = "cbxType"
        Me.cbxType.Size = New System.Drawing.Size(280, 21)
        Me.lblValue.Location = New System.Drawing.Point(12, 44)
        Me.lblValue.Size = New System.Drawing.Size(80, 20)
        Me.lblValue.Text = "ID / Value"
        Me.txtValue.Location = New System.Drawing.Point(100, 41)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(280, 20)
        Me.lblLink.Location = New System.Drawing.Point(12, 73)
        Me.lblLink.Size = New System.Drawing.Size(80, 20)
        Me.lblLink.Text = "Link"
        Me.txtLink.Location = New System.Drawing.Point(100, 70)
        Me.txtLink.Name = "txtLink"
        Me.txtLink.ReadOnly = True
        Me.txtLink.Size = New System.Drawing.Size(280, 20)
        Me.btnCopy.Location = New System.Drawing.Point(143, 104)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(75, 24)
        Me.btnCopy.Text = "Copy"
        Me.btnTest.Location = New System.Drawing.Point(224, 104)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(75, 24)
        Me.btnTest.Text = "Test"
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(305, 104)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 24)
        Me.btnClose.Text = "Close"
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(394, 140)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblType, Me.cbxType, Me.lblValue, Me.txtValue, Me.lblLink, Me.txtLink, Me.btnCopy, Me.btnTest, Me.btnClose})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmLinkBuilder"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "URL Link Builder"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' The link for the chosen type and value, e.g. "evvalin:open?computerid=42".
    ''' </summary>
    Friend Function BuildLink() As String
        If cbxType.SelectedIndex < 0 OrElse txtValue.Text.Trim().Length = 0 Then Return ""
        Return "evvalin:open?" & m_Types(cbxType.SelectedIndex, 1) & "=" & Uri.EscapeDataString(txtValue.Text.Trim())
    End Function

    Private Sub LinkInputs_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxType.SelectedIndexChanged, txtValue.TextChanged
        txtLink.Text = BuildLink()
        btnCopy.Enabled = txtLink.Text.Length > 0
        btnTest.Enabled = txtLink.Text.Length > 0
    End Sub

    Private Sub btnCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        If txtLink.Text.Length > 0 Then Clipboard.SetText(txtLink.Text)
    End Sub

    Private Sub btnTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTest.Click
        If txtLink.Text.Length > 0 Then objFrmMain.ProcessMessages(txtLink.Text)
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
