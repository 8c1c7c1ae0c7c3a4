<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucQuestion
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
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblBody = New System.Windows.Forms.Label()
        Me.pbxImage = New System.Windows.Forms.PictureBox()
        Me.pnlOptions = New System.Windows.Forms.Panel()
        Me.pnlTop.SuspendLayout()
        CType(Me.pbxImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.pnlTop.Controls.Add(Me.lblBody)
        Me.pnlTop.Controls.Add(Me.pbxImage)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlTop.Size = New System.Drawing.Size(342, 20)
        Me.pnlTop.TabIndex = 0
        '
        'lblBody
        '
        Me.lblBody.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblBody.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBody.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblBody.Location = New System.Drawing.Point(18, 2)
        Me.lblBody.Name = "lblBody"
        Me.lblBody.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.lblBody.Size = New System.Drawing.Size(322, 16)
        Me.lblBody.TabIndex = 0
        Me.lblBody.Text = "Question"
        '
        'pbxImage
        '
        Me.pbxImage.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.pbxImage.Dock = System.Windows.Forms.DockStyle.Left
        Me.pbxImage.Location = New System.Drawing.Point(2, 2)
        Me.pbxImage.Name = "pbxImage"
        Me.pbxImage.Size = New System.Drawing.Size(16, 16)
        Me.pbxImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbxImage.TabIndex = 1
        Me.pbxImage.TabStop = False
        '
        'pnlOptions
        '
        Me.pnlOptions.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.pnlOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOptions.Location = New System.Drawing.Point(0, 20)
        Me.pnlOptions.Name = "pnlOptions"
        Me.pnlOptions.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlOptions.Size = New System.Drawing.Size(342, 105)
        Me.pnlOptions.TabIndex = 1
        '
        'ucQuestion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlOptions)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "ucQuestion"
        Me.Size = New System.Drawing.Size(342, 125)
        Me.pnlTop.ResumeLayout(False)
        CType(Me.pbxImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblBody As System.Windows.Forms.Label
    Friend WithEvents pbxImage As System.Windows.Forms.PictureBox
    Friend WithEvents pnlOptions As System.Windows.Forms.Panel

End Class
