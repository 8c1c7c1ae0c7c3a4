Partial Class frmStallUntil
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents mcStallDate As System.Windows.Forms.MonthCalendar
    Friend WithEvents chkNormalStall As System.Windows.Forms.CheckBox
    Friend WithEvents chkComment As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.mcStallDate = New System.Windows.Forms.MonthCalendar()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkComment = New System.Windows.Forms.CheckBox()
        Me.chkNormalStall = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.mcStallDate)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(363, 159)
        Me.Panel1.TabIndex = 0
        '
        'mcStallDate
        '
        Me.mcStallDate.CalendarDimensions = New System.Drawing.Size(2, 1)
        Me.mcStallDate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mcStallDate.Location = New System.Drawing.Point(0, 0)
        Me.mcStallDate.Name = "mcStallDate"
        Me.mcStallDate.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.chkComment)
        Me.Panel2.Controls.Add(Me.chkNormalStall)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 160)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel2.Size = New System.Drawing.Size(363, 31)
        Me.Panel2.TabIndex = 1
        '
        'chkComment
        '
        Me.chkComment.AutoSize = True
        Me.chkComment.Checked = True
        Me.chkComment.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkComment.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkComment.Location = New System.Drawing.Point(44, 5)
        Me.chkComment.Name = "chkComment"
        Me.chkComment.Size = New System.Drawing.Size(104, 21)
        Me.chkComment.TabIndex = 1
        Me.chkComment.Text = "Create Comment"
        Me.chkComment.UseVisualStyleBackColor = True
        '
        'chkNormalStall
        '
        Me.chkNormalStall.AutoSize = True
        Me.chkNormalStall.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkNormalStall.Location = New System.Drawing.Point(148, 5)
        Me.chkNormalStall.Name = "chkNormalStall"
        Me.chkNormalStall.Size = New System.Drawing.Size(210, 21)
        Me.chkNormalStall.TabIndex = 0
        Me.chkNormalStall.Text = "Stall this Ticket until Requestor Replies"
        Me.chkNormalStall.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnCancel)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.btnOK)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 191)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel3.Size = New System.Drawing.Size(363, 31)
        Me.Panel3.TabIndex = 2
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancel.Location = New System.Drawing.Point(203, 5)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 21)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label3.Location = New System.Drawing.Point(278, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(5, 21)
        Me.Label3.TabIndex = 2
        '
        'btnOK
        '
        Me.btnOK.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnOK.Location = New System.Drawing.Point(283, 5)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 21)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'frmStallUntil
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(363, 222)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "frmStallUntil"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Stall Until"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
