<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTips
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtOutput As System.Windows.Forms.RichTextBox
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents btnNextTip As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkShowTips As System.Windows.Forms.CheckBox
    Friend WithEvents lblAdvancedTips As System.Windows.Forms.Label
    Friend WithEvents chkAskAboutTips As System.Windows.Forms.CheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTips))
        Me.txtOutput = New System.Windows.Forms.RichTextBox()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkShowTips = New System.Windows.Forms.CheckBox()
        Me.lblAdvancedTips = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkAskAboutTips = New System.Windows.Forms.CheckBox()
        Me.btnNextTip = New System.Windows.Forms.Button()
        Me.pnlButtons.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtOutput
        '
        Me.txtOutput.BackColor = System.Drawing.Color.White
        Me.txtOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtOutput.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutput.Location = New System.Drawing.Point(5, 5)
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.ReadOnly = True
        Me.txtOutput.Size = New System.Drawing.Size(386, 175)
        Me.txtOutput.TabIndex = 0
        Me.txtOutput.Text = ""
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.Panel2)
        Me.pnlButtons.Controls.Add(Me.lblAdvancedTips)
        Me.pnlButtons.Controls.Add(Me.Panel1)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Location = New System.Drawing.Point(5, 180)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlButtons.Size = New System.Drawing.Size(386, 110)
        Me.pnlButtons.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.chkShowTips)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(2, 83)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel2.Size = New System.Drawing.Size(382, 25)
        Me.Panel2.TabIndex = 3
        '
        'chkShowTips
        '
        Me.chkShowTips.AutoSize = True
        Me.chkShowTips.Checked = True
        Me.chkShowTips.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowTips.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkShowTips.Location = New System.Drawing.Point(2, 2)
        Me.chkShowTips.Name = "chkShowTips"
        Me.chkShowTips.Size = New System.Drawing.Size(378, 21)
        Me.chkShowTips.TabIndex = 0
        Me.chkShowTips.Text = "Show the Advanced Usage Tips (Within the Program)"
        Me.chkShowTips.UseVisualStyleBackColor = True
        '
        'lblAdvancedTips
        '
        Me.lblAdvancedTips.BackColor = System.Drawing.SystemColors.Info
        Me.lblAdvancedTips.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAdvancedTips.Location = New System.Drawing.Point(2, 27)
        Me.lblAdvancedTips.Name = "lblAdvancedTips"
        Me.lblAdvancedTips.Padding = New System.Windows.Forms.Padding(2)
        Me.lblAdvancedTips.Size = New System.Drawing.Size(382, 56)
        Me.lblAdvancedTips.TabIndex = 4
        Me.lblAdvancedTips.Text = resources.GetString("lblAdvancedTips.Text")
        Me.lblAdvancedTips.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkAskAboutTips)
        Me.Panel1.Controls.Add(Me.btnNextTip)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(2, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel1.Size = New System.Drawing.Size(382, 25)
        Me.Panel1.TabIndex = 2
        '
        'chkAskAboutTips
        '
        Me.chkAskAboutTips.Checked = True
        Me.chkAskAboutTips.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAskAboutTips.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkAskAboutTips.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAskAboutTips.Location = New System.Drawing.Point(2, 2)
        Me.chkAskAboutTips.Name = "chkAskAboutTips"
        Me.chkAskAboutTips.Size = New System.Drawing.Size(303, 21)
        Me.chkAskAboutTips.TabIndex = 1
        Me.chkAskAboutTips.Text = "Always ask me about the Usage Tips (This Window)"
        '
        'btnNextTip
        '
        Me.btnNextTip.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNextTip.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNextTip.Location = New System.Drawing.Point(305, 2)
        Me.btnNextTip.Name = "btnNextTip"
        Me.btnNextTip.Size = New System.Drawing.Size(75, 21)
        Me.btnNextTip.TabIndex = 0
        Me.btnNextTip.Text = "Next Tip"
        '
        'frmTips
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(396, 295)
        Me.Controls.Add(Me.txtOutput)
        Me.Controls.Add(Me.pnlButtons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmTips"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Software Usage Tips"
        Me.pnlButtons.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
