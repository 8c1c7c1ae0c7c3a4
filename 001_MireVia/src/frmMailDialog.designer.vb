Partial Class frmMailDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents btnSend As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCancel As System.Windows.Forms.ToolStripButton
    Private tTip As ToolTip

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Editor As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblCC As System.Windows.Forms.TextBox
    Friend WithEvents lblSubject As System.Windows.Forms.TextBox
    Friend WithEvents imlTicketData As System.Windows.Forms.ImageList
    Friend WithEvents lblTo As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblSubjectLabel As System.Windows.Forms.Label
    Friend WithEvents lblCCLabel As System.Windows.Forms.Label
    Friend WithEvents lblToLabel As System.Windows.Forms.Label
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMailDialog))
        Me.Editor = New System.Windows.Forms.TextBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblSubject = New System.Windows.Forms.TextBox
        Me.lblCC = New System.Windows.Forms.TextBox
        Me.lblTo = New System.Windows.Forms.TextBox
        Me.imlTicketData = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lblSubjectLabel = New System.Windows.Forms.Label
        Me.lblCCLabel = New System.Windows.Forms.Label
        Me.lblToLabel = New System.Windows.Forms.Label
        Me.pnlHeader = New System.Windows.Forms.Panel
        Me.tsMain = New System.Windows.Forms.ToolStrip
        Me.btnSend = New System.Windows.Forms.ToolStripButton
        Me.btnCancel = New System.Windows.Forms.ToolStripButton
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'Editor
        '
        Me.Editor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Editor.Location = New System.Drawing.Point(0, 98)
        Me.Editor.MaxLength = 0
        Me.Editor.Multiline = True
        Me.Editor.Name = "Editor"
        Me.Editor.Size = New System.Drawing.Size(504, 283)
        Me.Editor.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblSubject)
        Me.Panel1.Controls.Add(Me.lblCC)
        Me.Panel1.Controls.Add(Me.lblTo)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(62, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(437, 63)
        Me.Panel1.TabIndex = 7
        '
        'lblSubject
        '
        Me.lblSubject.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSubject.Location = New System.Drawing.Point(0, 40)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(437, 20)
        Me.lblSubject.TabIndex = 2
        '
        'lblCC
        '
        Me.lblCC.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCC.Location = New System.Drawing.Point(0, 20)
        Me.lblCC.Name = "lblCC"
        Me.lblCC.Size = New System.Drawing.Size(437, 20)
        Me.lblCC.TabIndex = 1
        '
        'lblTo
        '
        Me.lblTo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTo.Location = New System.Drawing.Point(0, 0)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(437, 20)
        Me.lblTo.TabIndex = 0
        '
        'imlTicketData
        '
        Me.imlTicketData.ImageStream = CType(resources.GetObject("imlTicketData.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlTicketData.TransparentColor = System.Drawing.Color.Transparent
        Me.imlTicketData.Images.SetKeyName(0, "")
        Me.imlTicketData.Images.SetKeyName(1, "")
        Me.imlTicketData.Images.SetKeyName(2, "")
        Me.imlTicketData.Images.SetKeyName(3, "")
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lblSubjectLabel)
        Me.Panel3.Controls.Add(Me.lblCCLabel)
        Me.Panel3.Controls.Add(Me.lblToLabel)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(5, 5)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(57, 63)
        Me.Panel3.TabIndex = 8
        '
        'lblSubjectLabel
        '
        Me.lblSubjectLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSubjectLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubjectLabel.Location = New System.Drawing.Point(0, 40)
        Me.lblSubjectLabel.Name = "lblSubjectLabel"
        Me.lblSubjectLabel.Size = New System.Drawing.Size(57, 20)
        Me.lblSubjectLabel.TabIndex = 2
        Me.lblSubjectLabel.Text = "Subject:"
        Me.lblSubjectLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCCLabel
        '
        Me.lblCCLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCCLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCCLabel.Location = New System.Drawing.Point(0, 20)
        Me.lblCCLabel.Name = "lblCCLabel"
        Me.lblCCLabel.Size = New System.Drawing.Size(57, 20)
        Me.lblCCLabel.TabIndex = 1
        Me.lblCCLabel.Text = "CC:"
        Me.lblCCLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblToLabel
        '
        Me.lblToLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblToLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblToLabel.Location = New System.Drawing.Point(0, 0)
        Me.lblToLabel.Name = "lblToLabel"
        Me.lblToLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblToLabel.Size = New System.Drawing.Size(57, 20)
        Me.lblToLabel.TabIndex = 0
        Me.lblToLabel.Text = "To:"
        Me.lblToLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlHeader
        '
        Me.pnlHeader.Controls.Add(Me.Panel1)
        Me.pnlHeader.Controls.Add(Me.Panel3)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 25)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlHeader.Size = New System.Drawing.Size(504, 73)
        Me.pnlHeader.TabIndex = 1
        '
        'tsMain
        '
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnSend, Me.btnCancel})
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(504, 25)
        Me.tsMain.TabIndex = 3
        Me.tsMain.Text = "ToolStrip1"
        '
        'btnSend
        '
        Me.btnSend.Image = Global.MireVia.My.Resources.Resources.SendEmail
        Me.btnSend.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(53, 22)
        Me.btnSend.Text = "Send"
        '
        'btnCancel
        '
        Me.btnCancel.Image = Global.MireVia.My.Resources.Resources.Cancel
        Me.btnCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(63, 22)
        Me.btnCancel.Text = "Cancel"
        '
        'frmMailDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(504, 381)
        Me.ControlBox = False
        Me.Controls.Add(Me.Editor)
        Me.Controls.Add(Me.pnlHeader)
        Me.Controls.Add(Me.tsMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMailDialog"
        Me.ShowInTaskbar = False
        Me.Text = "Email Report"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.pnlHeader.ResumeLayout(False)
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
