<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucMessage
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucMessage))
        Me.pnlSubject = New System.Windows.Forms.Panel()
        Me.lblSubject = New System.Windows.Forms.Label()
        Me.pbxImage = New System.Windows.Forms.PictureBox()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.pnlQuestions = New System.Windows.Forms.Panel()
        Me.tsQuestions = New System.Windows.Forms.ToolStrip()
        Me.lblQuestions = New System.Windows.Forms.ToolStripLabel()
        Me.btnPrevious = New System.Windows.Forms.ToolStripButton()
        Me.btnNext = New System.Windows.Forms.ToolStripButton()
        Me.tsQuestions_Split1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnRespond = New System.Windows.Forms.ToolStripButton()
        Me.txtBody = New MireVia.TelnoNex()
        Me.pnlSubject.SuspendLayout()
        CType(Me.pbxImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsQuestions.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlSubject
        '
        Me.pnlSubject.Controls.Add(Me.lblSubject)
        Me.pnlSubject.Controls.Add(Me.pbxImage)
        Me.pnlSubject.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSubject.Location = New System.Drawing.Point(0, 0)
        Me.pnlSubject.Name = "pnlSubject"
        Me.pnlSubject.Size = New System.Drawing.Size(480, 32)
        Me.pnlSubject.TabIndex = 0
        '
        'lblSubject
        '
        Me.lblSubject.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblSubject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSubject.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubject.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblSubject.Location = New System.Drawing.Point(0, 0)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.lblSubject.Size = New System.Drawing.Size(448, 32)
        Me.lblSubject.TabIndex = 0
        Me.lblSubject.Text = "Subject"
        Me.lblSubject.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pbxImage
        '
        Me.pbxImage.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.pbxImage.Dock = System.Windows.Forms.DockStyle.Right
        Me.pbxImage.Location = New System.Drawing.Point(448, 0)
        Me.pbxImage.Name = "pbxImage"
        Me.pbxImage.Size = New System.Drawing.Size(32, 32)
        Me.pbxImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbxImage.TabIndex = 1
        Me.pbxImage.TabStop = False
        '
        'lblFrom
        '
        Me.lblFrom.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblFrom.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblFrom.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblFrom.Location = New System.Drawing.Point(0, 32)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.lblFrom.Size = New System.Drawing.Size(480, 15)
        Me.lblFrom.TabIndex = 2
        Me.lblFrom.Text = "Message by "
        Me.lblFrom.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlQuestions
        '
        Me.pnlQuestions.AutoScroll = True
        Me.pnlQuestions.BackColor = System.Drawing.SystemColors.Window
        Me.pnlQuestions.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlQuestions.Location = New System.Drawing.Point(0, 203)
        Me.pnlQuestions.Name = "pnlQuestions"
        Me.pnlQuestions.Size = New System.Drawing.Size(480, 125)
        Me.pnlQuestions.TabIndex = 3
        Me.pnlQuestions.Visible = False
        '
        'tsQuestions
        '
        Me.tsQuestions.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsQuestions.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsQuestions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblQuestions, Me.btnPrevious, Me.btnNext, Me.tsQuestions_Split1, Me.btnRespond})
        Me.tsQuestions.Location = New System.Drawing.Point(0, 178)
        Me.tsQuestions.Name = "tsQuestions"
        Me.tsQuestions.Size = New System.Drawing.Size(480, 25)
        Me.tsQuestions.TabIndex = 5
        Me.tsQuestions.Text = "ToolStrip1"
        Me.tsQuestions.Visible = False
        '
        'lblQuestions
        '
        Me.lblQuestions.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.lblQuestions.Name = "lblQuestions"
        Me.lblQuestions.Size = New System.Drawing.Size(91, 22)
        Me.lblQuestions.Text = "Question Count"
        Me.lblQuestions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnPrevious
        '
        Me.btnPrevious.Image = My.Resources.Resources.Previous_Arrow
        Me.btnPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(72, 22)
        Me.btnPrevious.Text = "Previous"
        Me.btnPrevious.ToolTipText = "Previous" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to view the previous question."
        '
        'btnNext
        '
        Me.btnNext.Image = My.Resources.Resources.Next_Arrow
        Me.btnNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(51, 22)
        Me.btnNext.Text = "Next"
        Me.btnNext.ToolTipText = "Next" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to view the next question."
        '
        'tsQuestions_Split1
        '
        Me.tsQuestions_Split1.Name = "tsQuestions_Split1"
        Me.tsQuestions_Split1.Size = New System.Drawing.Size(6, 25)
        '
        'btnRespond
        '
        Me.btnRespond.Enabled = False
        Me.btnRespond.Image = CType(resources.GetObject("btnRespond.Image"), System.Drawing.Image)
        Me.btnRespond.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRespond.Name = "btnRespond"
        Me.btnRespond.Size = New System.Drawing.Size(130, 22)
        Me.btnRespond.Text = "Finish and Respond"
        Me.btnRespond.ToolTipText = "Finish and Respond" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click this when you are finished answering all of the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "questions. This will complete the survey a" & _
    "nd mark the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "message as done."
        '
        'txtBody
        '
        Me.txtBody.BackColor = System.Drawing.SystemColors.Window
        Me.txtBody.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBody.HiglightColor = MireVia.RtfColorCodes.White
        Me.txtBody.Location = New System.Drawing.Point(0, 47)
        Me.txtBody.Name = "txtBody"
        Me.txtBody.ReadOnly = True
        Me.txtBody.Size = New System.Drawing.Size(480, 156)
        Me.txtBody.TabIndex = 6
        Me.txtBody.Text = ""
        Me.txtBody.TextColor = MireVia.RtfColorCodes.Black
        '
        'ucMessage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtBody)
        Me.Controls.Add(Me.tsQuestions)
        Me.Controls.Add(Me.lblFrom)
        Me.Controls.Add(Me.pnlSubject)
        Me.Controls.Add(Me.pnlQuestions)
        Me.MinimumSize = New System.Drawing.Size(250, 250)
        Me.Name = "ucMessage"
        Me.Size = New System.Drawing.Size(480, 328)
        Me.pnlSubject.ResumeLayout(False)
        CType(Me.pbxImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsQuestions.ResumeLayout(False)
        Me.tsQuestions.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlSubject As System.Windows.Forms.Panel
    Friend WithEvents lblSubject As System.Windows.Forms.Label
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents pbxImage As System.Windows.Forms.PictureBox
    Friend WithEvents pnlQuestions As System.Windows.Forms.Panel
    Friend WithEvents tsQuestions As System.Windows.Forms.ToolStrip
    Friend WithEvents btnPrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblQuestions As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtBody As TelnoNex
    Friend WithEvents btnRespond As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsQuestions_Split1 As System.Windows.Forms.ToolStripSeparator

End Class
