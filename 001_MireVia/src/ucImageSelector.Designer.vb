<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucImageSelector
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
        Me.pnlImageAdv = New System.Windows.Forms.Panel()
        Me.pnlLocalImage = New System.Windows.Forms.Panel()
        Me.lblLocalImage = New System.Windows.Forms.Label()
        Me.btnLocalImage = New System.Windows.Forms.Button()
        Me.pnlWebImage = New System.Windows.Forms.Panel()
        Me.cbxURL = New System.Windows.Forms.TextBox()
        Me.lblURL = New System.Windows.Forms.Label()
        Me.btnURL = New System.Windows.Forms.Button()
        Me.pnlIcons = New System.Windows.Forms.Panel()
        Me.pnlSystemIcons = New System.Windows.Forms.Panel()
        Me.lblIcons = New System.Windows.Forms.Label()
        Me.pnlIconLocation = New System.Windows.Forms.Panel()
        Me.radLocal = New System.Windows.Forms.RadioButton()
        Me.radWeb = New System.Windows.Forms.RadioButton()
        Me.radSystem = New System.Windows.Forms.RadioButton()
        Me.lblImageResizeTip = New System.Windows.Forms.Label()
        Me.pnlImageAdv.SuspendLayout()
        Me.pnlLocalImage.SuspendLayout()
        Me.pnlWebImage.SuspendLayout()
        Me.pnlIcons.SuspendLayout()
        Me.pnlIconLocation.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlImageAdv
        '
        Me.pnlImageAdv.AutoSize = True
        Me.pnlImageAdv.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlImageAdv.Controls.Add(Me.pnlLocalImage)
        Me.pnlImageAdv.Controls.Add(Me.pnlWebImage)
        Me.pnlImageAdv.Controls.Add(Me.pnlIcons)
        Me.pnlImageAdv.Controls.Add(Me.pnlIconLocation)
        Me.pnlImageAdv.Controls.Add(Me.lblImageResizeTip)
        Me.pnlImageAdv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlImageAdv.Location = New System.Drawing.Point(0, 0)
        Me.pnlImageAdv.Name = "pnlImageAdv"
        Me.pnlImageAdv.Size = New System.Drawing.Size(373, 144)
        Me.pnlImageAdv.TabIndex = 7
        '
        'pnlLocalImage
        '
        Me.pnlLocalImage.Controls.Add(Me.lblLocalImage)
        Me.pnlLocalImage.Controls.Add(Me.btnLocalImage)
        Me.pnlLocalImage.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLocalImage.Location = New System.Drawing.Point(0, 118)
        Me.pnlLocalImage.Name = "pnlLocalImage"
        Me.pnlLocalImage.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlLocalImage.Size = New System.Drawing.Size(373, 25)
        Me.pnlLocalImage.TabIndex = 9
        Me.pnlLocalImage.Visible = False
        '
        'lblLocalImage
        '
        Me.lblLocalImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLocalImage.Location = New System.Drawing.Point(2, 2)
        Me.lblLocalImage.Name = "lblLocalImage"
        Me.lblLocalImage.Size = New System.Drawing.Size(294, 21)
        Me.lblLocalImage.TabIndex = 0
        Me.lblLocalImage.Text = "Use an image located on your computer"
        Me.lblLocalImage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnLocalImage
        '
        Me.btnLocalImage.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnLocalImage.Location = New System.Drawing.Point(296, 2)
        Me.btnLocalImage.Name = "btnLocalImage"
        Me.btnLocalImage.Size = New System.Drawing.Size(75, 21)
        Me.btnLocalImage.TabIndex = 1
        Me.btnLocalImage.Text = "Browse..."
        Me.btnLocalImage.UseVisualStyleBackColor = True
        '
        'pnlWebImage
        '
        Me.pnlWebImage.Controls.Add(Me.cbxURL)
        Me.pnlWebImage.Controls.Add(Me.lblURL)
        Me.pnlWebImage.Controls.Add(Me.btnURL)
        Me.pnlWebImage.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlWebImage.Location = New System.Drawing.Point(0, 93)
        Me.pnlWebImage.Name = "pnlWebImage"
        Me.pnlWebImage.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlWebImage.Size = New System.Drawing.Size(373, 25)
        Me.pnlWebImage.TabIndex = 0
        Me.pnlWebImage.Visible = False
        '
        'cbxURL
        '
        Me.cbxURL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxURL.Location = New System.Drawing.Point(87, 2)
        Me.cbxURL.Name = "cbxURL"
        Me.cbxURL.Size = New System.Drawing.Size(209, 20)
        Me.cbxURL.TabIndex = 0
        Me.cbxURL.Text = "http://"
        '
        'lblURL
        '
        Me.lblURL.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblURL.Location = New System.Drawing.Point(2, 2)
        Me.lblURL.Name = "lblURL"
        Me.lblURL.Size = New System.Drawing.Size(85, 21)
        Me.lblURL.TabIndex = 2
        Me.lblURL.Text = "Image URL"
        Me.lblURL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnURL
        '
        Me.btnURL.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnURL.Location = New System.Drawing.Point(296, 2)
        Me.btnURL.Name = "btnURL"
        Me.btnURL.Size = New System.Drawing.Size(75, 21)
        Me.btnURL.TabIndex = 1
        Me.btnURL.Text = "Load Icon"
        Me.btnURL.UseVisualStyleBackColor = True
        '
        'pnlIcons
        '
        Me.pnlIcons.Controls.Add(Me.pnlSystemIcons)
        Me.pnlIcons.Controls.Add(Me.lblIcons)
        Me.pnlIcons.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIcons.Location = New System.Drawing.Point(0, 43)
        Me.pnlIcons.Name = "pnlIcons"
        Me.pnlIcons.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlIcons.Size = New System.Drawing.Size(373, 50)
        Me.pnlIcons.TabIndex = 6
        '
        'pnlSystemIcons
        '
        Me.pnlSystemIcons.AutoScroll = True
        Me.pnlSystemIcons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSystemIcons.Location = New System.Drawing.Point(87, 2)
        Me.pnlSystemIcons.Name = "pnlSystemIcons"
        Me.pnlSystemIcons.Size = New System.Drawing.Size(284, 46)
        Me.pnlSystemIcons.TabIndex = 0
        '
        'lblIcons
        '
        Me.lblIcons.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblIcons.Location = New System.Drawing.Point(2, 2)
        Me.lblIcons.Name = "lblIcons"
        Me.lblIcons.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.lblIcons.Size = New System.Drawing.Size(85, 46)
        Me.lblIcons.TabIndex = 1
        Me.lblIcons.Text = "System Icons"
        '
        'pnlIconLocation
        '
        Me.pnlIconLocation.Controls.Add(Me.radLocal)
        Me.pnlIconLocation.Controls.Add(Me.radWeb)
        Me.pnlIconLocation.Controls.Add(Me.radSystem)
        Me.pnlIconLocation.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIconLocation.Location = New System.Drawing.Point(0, 18)
        Me.pnlIconLocation.Name = "pnlIconLocation"
        Me.pnlIconLocation.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.pnlIconLocation.Size = New System.Drawing.Size(373, 25)
        Me.pnlIconLocation.TabIndex = 7
        '
        'radLocal
        '
        Me.radLocal.AutoSize = True
        Me.radLocal.Dock = System.Windows.Forms.DockStyle.Left
        Me.radLocal.Location = New System.Drawing.Point(176, 2)
        Me.radLocal.Name = "radLocal"
        Me.radLocal.Size = New System.Drawing.Size(83, 21)
        Me.radLocal.TabIndex = 2
        Me.radLocal.TabStop = True
        Me.radLocal.Text = "Local Image"
        Me.radLocal.UseVisualStyleBackColor = True
        '
        'radWeb
        '
        Me.radWeb.AutoSize = True
        Me.radWeb.Dock = System.Windows.Forms.DockStyle.Left
        Me.radWeb.Location = New System.Drawing.Point(96, 2)
        Me.radWeb.Name = "radWeb"
        Me.radWeb.Size = New System.Drawing.Size(80, 21)
        Me.radWeb.TabIndex = 1
        Me.radWeb.Text = "Web Image"
        Me.radWeb.UseVisualStyleBackColor = True
        '
        'radSystem
        '
        Me.radSystem.AutoSize = True
        Me.radSystem.Checked = True
        Me.radSystem.Dock = System.Windows.Forms.DockStyle.Left
        Me.radSystem.Location = New System.Drawing.Point(5, 2)
        Me.radSystem.Name = "radSystem"
        Me.radSystem.Size = New System.Drawing.Size(91, 21)
        Me.radSystem.TabIndex = 0
        Me.radSystem.TabStop = True
        Me.radSystem.Text = "System Image"
        Me.radSystem.UseVisualStyleBackColor = True
        '
        'lblImageResizeTip
        '
        Me.lblImageResizeTip.BackColor = System.Drawing.SystemColors.Info
        Me.lblImageResizeTip.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblImageResizeTip.Location = New System.Drawing.Point(0, 0)
        Me.lblImageResizeTip.Name = "lblImageResizeTip"
        Me.lblImageResizeTip.Size = New System.Drawing.Size(373, 18)
        Me.lblImageResizeTip.TabIndex = 8
        Me.lblImageResizeTip.Text = "Note: Image will be resized to %IMAGESIZE% by %IMAGESIZE% pixels"
        Me.lblImageResizeTip.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ucImageSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlImageAdv)
        Me.Name = "ucImageSelector"
        Me.Size = New System.Drawing.Size(373, 144)
        Me.pnlImageAdv.ResumeLayout(False)
        Me.pnlLocalImage.ResumeLayout(False)
        Me.pnlWebImage.ResumeLayout(False)
        Me.pnlWebImage.PerformLayout()
        Me.pnlIcons.ResumeLayout(False)
        Me.pnlIconLocation.ResumeLayout(False)
        Me.pnlIconLocation.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlImageAdv As System.Windows.Forms.Panel
    Friend WithEvents pnlWebImage As System.Windows.Forms.Panel
    Friend WithEvents cbxURL As System.Windows.Forms.TextBox
    Friend WithEvents lblURL As System.Windows.Forms.Label
    Friend WithEvents btnURL As System.Windows.Forms.Button
    Friend WithEvents pnlIcons As System.Windows.Forms.Panel
    Friend WithEvents pnlSystemIcons As System.Windows.Forms.Panel
    Friend WithEvents lblIcons As System.Windows.Forms.Label
    Friend WithEvents pnlIconLocation As Panel
    Friend WithEvents radWeb As RadioButton
    Friend WithEvents radSystem As RadioButton
    Friend WithEvents lblImageResizeTip As Label
    Friend WithEvents pnlLocalImage As System.Windows.Forms.Panel
    Friend WithEvents lblLocalImage As System.Windows.Forms.Label
    Friend WithEvents btnLocalImage As System.Windows.Forms.Button
    Friend WithEvents radLocal As RadioButton
End Class
