<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMenuEditor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMenuEditor))
        Me.lblMenuText = New System.Windows.Forms.Label()
        Me.pnlMenuText = New System.Windows.Forms.Panel()
        Me.txtMenuText = New System.Windows.Forms.TextBox()
        Me.pnlPermissions = New System.Windows.Forms.Panel()
        Me.cbxPermissions = New System.Windows.Forms.ComboBox()
        Me.lblPermissions = New System.Windows.Forms.Label()
        Me.pnlImagePreview = New System.Windows.Forms.Panel()
        Me.pbxImagePreview = New System.Windows.Forms.PictureBox()
        Me.lblImagePreview = New System.Windows.Forms.Label()
        Me.ImageSelector = New MireVia.ucImageSelector()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.btnCancel = New System.Windows.Forms.ToolStripButton()
        Me.btnSave = New System.Windows.Forms.ToolStripButton()
        Me.btnClearImage = New System.Windows.Forms.ToolStripButton()
        Me.gbxImage = New System.Windows.Forms.GroupBox()
        Me.pnlMenuText.SuspendLayout()
        Me.pnlPermissions.SuspendLayout()
        Me.pnlImagePreview.SuspendLayout()
        CType(Me.pbxImagePreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsMain.SuspendLayout()
        Me.gbxImage.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblMenuText
        '
        Me.lblMenuText.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblMenuText.Location = New System.Drawing.Point(2, 2)
        Me.lblMenuText.Name = "lblMenuText"
        Me.lblMenuText.Size = New System.Drawing.Size(100, 21)
        Me.lblMenuText.TabIndex = 1
        Me.lblMenuText.Text = "Menu Text"
        Me.lblMenuText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlMenuText
        '
        Me.pnlMenuText.Controls.Add(Me.txtMenuText)
        Me.pnlMenuText.Controls.Add(Me.lblMenuText)
        Me.pnlMenuText.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMenuText.Location = New System.Drawing.Point(2, 34)
        Me.pnlMenuText.Name = "pnlMenuText"
        Me.pnlMenuText.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMenuText.Size = New System.Drawing.Size(315, 25)
        Me.pnlMenuText.TabIndex = 2
        '
        'txtMenuText
        '
        Me.txtMenuText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMenuText.Location = New System.Drawing.Point(102, 2)
        Me.txtMenuText.Name = "txtMenuText"
        Me.txtMenuText.Size = New System.Drawing.Size(211, 20)
        Me.txtMenuText.TabIndex = 2
        '
        'pnlPermissions
        '
        Me.pnlPermissions.Controls.Add(Me.cbxPermissions)
        Me.pnlPermissions.Controls.Add(Me.lblPermissions)
        Me.pnlPermissions.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPermissions.Location = New System.Drawing.Point(2, 59)
        Me.pnlPermissions.Name = "pnlPermissions"
        Me.pnlPermissions.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlPermissions.Size = New System.Drawing.Size(315, 25)
        Me.pnlPermissions.TabIndex = 4
        '
        'cbxPermissions
        '
        Me.cbxPermissions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxPermissions.FormattingEnabled = True
        Me.cbxPermissions.Location = New System.Drawing.Point(102, 2)
        Me.cbxPermissions.Name = "cbxPermissions"
        Me.cbxPermissions.Size = New System.Drawing.Size(211, 21)
        Me.cbxPermissions.TabIndex = 1
        '
        'lblPermissions
        '
        Me.lblPermissions.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPermissions.Location = New System.Drawing.Point(2, 2)
        Me.lblPermissions.Name = "lblPermissions"
        Me.lblPermissions.Size = New System.Drawing.Size(100, 21)
        Me.lblPermissions.TabIndex = 0
        Me.lblPermissions.Text = "Permissions"
        Me.lblPermissions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlImagePreview
        '
        Me.pnlImagePreview.Controls.Add(Me.pbxImagePreview)
        Me.pnlImagePreview.Controls.Add(Me.lblImagePreview)
        Me.pnlImagePreview.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlImagePreview.Location = New System.Drawing.Point(2, 2)
        Me.pnlImagePreview.Name = "pnlImagePreview"
        Me.pnlImagePreview.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlImagePreview.Size = New System.Drawing.Size(315, 32)
        Me.pnlImagePreview.TabIndex = 7
        '
        'pbxImagePreview
        '
        Me.pbxImagePreview.Dock = System.Windows.Forms.DockStyle.Left
        Me.pbxImagePreview.Location = New System.Drawing.Point(102, 2)
        Me.pbxImagePreview.Name = "pbxImagePreview"
        Me.pbxImagePreview.Size = New System.Drawing.Size(28, 28)
        Me.pbxImagePreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbxImagePreview.TabIndex = 1
        Me.pbxImagePreview.TabStop = False
        '
        'lblImagePreview
        '
        Me.lblImagePreview.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblImagePreview.Location = New System.Drawing.Point(2, 2)
        Me.lblImagePreview.Name = "lblImagePreview"
        Me.lblImagePreview.Size = New System.Drawing.Size(100, 28)
        Me.lblImagePreview.TabIndex = 0
        Me.lblImagePreview.Text = "Image Preview"
        Me.lblImagePreview.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ImageSelector
        '
        Me.ImageSelector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImageSelector.Image = Nothing
        Me.ImageSelector.ImageSize = 16
        Me.ImageSelector.Location = New System.Drawing.Point(3, 16)
        Me.ImageSelector.Name = "ImageSelector"
        Me.ImageSelector.Size = New System.Drawing.Size(309, 96)
        Me.ImageSelector.TabIndex = 6
        '
        'tsMain
        '
        Me.tsMain.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnCancel, Me.btnSave, Me.btnClearImage})
        Me.tsMain.Location = New System.Drawing.Point(2, 199)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(315, 25)
        Me.tsMain.TabIndex = 8
        Me.tsMain.Text = "ToolStrip1"
        '
        'btnCancel
        '
        Me.btnCancel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnCancel.Image = My.Resources.Resources.Delete_002
        Me.btnCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(63, 22)
        Me.btnCancel.Text = "Cancel"
        '
        'btnSave
        '
        Me.btnSave.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnSave.Image = My.Resources.Resources.Save
        Me.btnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(51, 22)
        Me.btnSave.Text = "Save"
        '
        'btnClearImage
        '
        Me.btnClearImage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnClearImage.Image = CType(resources.GetObject("btnClearImage.Image"), System.Drawing.Image)
        Me.btnClearImage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnClearImage.Name = "btnClearImage"
        Me.btnClearImage.Size = New System.Drawing.Size(74, 22)
        Me.btnClearImage.Text = "Clear Image"
        '
        'gbxImage
        '
        Me.gbxImage.Controls.Add(Me.ImageSelector)
        Me.gbxImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxImage.Location = New System.Drawing.Point(2, 84)
        Me.gbxImage.Name = "gbxImage"
        Me.gbxImage.Size = New System.Drawing.Size(315, 115)
        Me.gbxImage.TabIndex = 9
        Me.gbxImage.TabStop = False
        Me.gbxImage.Text = "Image"
        '
        'frmMenuEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(319, 226)
        Me.Controls.Add(Me.gbxImage)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.pnlPermissions)
        Me.Controls.Add(Me.pnlMenuText)
        Me.Controls.Add(Me.pnlImagePreview)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MinimumSize = New System.Drawing.Size(325, 250)
        Me.Name = "frmMenuEditor"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.Text = "Menu Editor"
        Me.pnlMenuText.ResumeLayout(False)
        Me.pnlMenuText.PerformLayout()
        Me.pnlPermissions.ResumeLayout(False)
        Me.pnlImagePreview.ResumeLayout(False)
        CType(Me.pbxImagePreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.gbxImage.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMenuText As System.Windows.Forms.Label
    Friend WithEvents pnlMenuText As System.Windows.Forms.Panel
    Friend WithEvents txtMenuText As System.Windows.Forms.TextBox
    Friend WithEvents pnlPermissions As System.Windows.Forms.Panel
    Friend WithEvents cbxPermissions As System.Windows.Forms.ComboBox
    Friend WithEvents lblPermissions As System.Windows.Forms.Label
    Friend WithEvents ImageSelector As ucImageSelector
    Friend WithEvents pnlImagePreview As System.Windows.Forms.Panel
    Friend WithEvents pbxImagePreview As System.Windows.Forms.PictureBox
    Friend WithEvents lblImagePreview As System.Windows.Forms.Label
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents btnCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnClearImage As System.Windows.Forms.ToolStripButton
    Friend WithEvents gbxImage As System.Windows.Forms.GroupBox
End Class
