<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VNC_Options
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
        Me.gbxVNC = New System.Windows.Forms.GroupBox()
        Me.pnlVncOptions = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.LabelTightVnc = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.cbxCompression = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.cbxQuality = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlQuick = New System.Windows.Forms.Panel()
        Me.cbxSpeed = New System.Windows.Forms.ComboBox()
        Me.lblQuick = New System.Windows.Forms.Label()
        Me.pnlColorDepth = New System.Windows.Forms.Panel()
        Me.rad2 = New System.Windows.Forms.RadioButton()
        Me.rad4 = New System.Windows.Forms.RadioButton()
        Me.rad8 = New System.Windows.Forms.RadioButton()
        Me.rad64 = New System.Windows.Forms.RadioButton()
        Me.rad256 = New System.Windows.Forms.RadioButton()
        Me.radFull = New System.Windows.Forms.RadioButton()
        Me.lblColorDepth = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.chkClipboard = New System.Windows.Forms.CheckBox()
        Me.chkSwapMouse = New System.Windows.Forms.CheckBox()
        Me.chkNoStatus = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkShared = New System.Windows.Forms.CheckBox()
        Me.chkAutoScale = New System.Windows.Forms.CheckBox()
        Me.chkNoToolBar = New System.Windows.Forms.CheckBox()
        Me.gbxVNC.SuspendLayout()
        Me.pnlVncOptions.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.pnlQuick.SuspendLayout()
        Me.pnlColorDepth.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbxVNC
        '
        Me.gbxVNC.Controls.Add(Me.pnlVncOptions)
        Me.gbxVNC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxVNC.Location = New System.Drawing.Point(0, 0)
        Me.gbxVNC.Name = "gbxVNC"
        Me.gbxVNC.Size = New System.Drawing.Size(255, 220)
        Me.gbxVNC.TabIndex = 2
        Me.gbxVNC.TabStop = False
        Me.gbxVNC.Text = "LabVNC Connection Options"
        '
        'pnlVncOptions
        '
        Me.pnlVncOptions.Controls.Add(Me.Panel6)
        Me.pnlVncOptions.Controls.Add(Me.Panel5)
        Me.pnlVncOptions.Controls.Add(Me.Panel4)
        Me.pnlVncOptions.Controls.Add(Me.pnlQuick)
        Me.pnlVncOptions.Controls.Add(Me.pnlColorDepth)
        Me.pnlVncOptions.Controls.Add(Me.lblColorDepth)
        Me.pnlVncOptions.Controls.Add(Me.Panel1)
        Me.pnlVncOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlVncOptions.Location = New System.Drawing.Point(3, 16)
        Me.pnlVncOptions.Name = "pnlVncOptions"
        Me.pnlVncOptions.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlVncOptions.Size = New System.Drawing.Size(249, 201)
        Me.pnlVncOptions.TabIndex = 0
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.LabelTightVnc)
        Me.Panel6.Controls.Add(Me.btnSave)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(5, 170)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Panel6.Size = New System.Drawing.Size(239, 28)
        Me.Panel6.TabIndex = 14
        '
        'LabelTightVnc
        '
        Me.LabelTightVnc.AutoSize = True
        Me.LabelTightVnc.Dock = System.Windows.Forms.DockStyle.Left
        Me.LabelTightVnc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTightVnc.Location = New System.Drawing.Point(0, 5)
        Me.LabelTightVnc.Name = "LabelTightVnc"
        Me.LabelTightVnc.Size = New System.Drawing.Size(0, 13)
        Me.LabelTightVnc.TabIndex = 9
        '
        'btnSave
        '
        Me.btnSave.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSave.Location = New System.Drawing.Point(186, 5)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(53, 23)
        Me.btnSave.TabIndex = 13
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.cbxCompression)
        Me.Panel5.Controls.Add(Me.Label2)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(5, 149)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(239, 21)
        Me.Panel5.TabIndex = 12
        '
        'cbxCompression
        '
        Me.cbxCompression.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxCompression.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxCompression.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cbxCompression.Location = New System.Drawing.Point(80, 0)
        Me.cbxCompression.Name = "cbxCompression"
        Me.cbxCompression.Size = New System.Drawing.Size(159, 21)
        Me.cbxCompression.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 21)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Compression"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.cbxQuality)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(5, 128)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(239, 21)
        Me.Panel4.TabIndex = 11
        '
        'cbxQuality
        '
        Me.cbxQuality.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxQuality.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxQuality.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cbxQuality.Location = New System.Drawing.Point(80, 0)
        Me.cbxQuality.Name = "cbxQuality"
        Me.cbxQuality.Size = New System.Drawing.Size(159, 21)
        Me.cbxQuality.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Quality"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlQuick
        '
        Me.pnlQuick.Controls.Add(Me.cbxSpeed)
        Me.pnlQuick.Controls.Add(Me.lblQuick)
        Me.pnlQuick.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlQuick.Location = New System.Drawing.Point(5, 107)
        Me.pnlQuick.Name = "pnlQuick"
        Me.pnlQuick.Size = New System.Drawing.Size(239, 21)
        Me.pnlQuick.TabIndex = 8
        '
        'cbxSpeed
        '
        Me.cbxSpeed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxSpeed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSpeed.Items.AddRange(New Object() {"Zrle", "Tight", "Zlib", "Zlibhex", "Ultra", "Zywrle", "Raw", "RRE", "Corre", "Hextile"})
        Me.cbxSpeed.Location = New System.Drawing.Point(80, 0)
        Me.cbxSpeed.Name = "cbxSpeed"
        Me.cbxSpeed.Size = New System.Drawing.Size(159, 21)
        Me.cbxSpeed.TabIndex = 0
        '
        'lblQuick
        '
        Me.lblQuick.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblQuick.Location = New System.Drawing.Point(0, 0)
        Me.lblQuick.Name = "lblQuick"
        Me.lblQuick.Size = New System.Drawing.Size(80, 21)
        Me.lblQuick.TabIndex = 0
        Me.lblQuick.Text = "Encoding"
        Me.lblQuick.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlColorDepth
        '
        Me.pnlColorDepth.Controls.Add(Me.rad2)
        Me.pnlColorDepth.Controls.Add(Me.rad4)
        Me.pnlColorDepth.Controls.Add(Me.rad8)
        Me.pnlColorDepth.Controls.Add(Me.rad64)
        Me.pnlColorDepth.Controls.Add(Me.rad256)
        Me.pnlColorDepth.Controls.Add(Me.radFull)
        Me.pnlColorDepth.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlColorDepth.Location = New System.Drawing.Point(5, 86)
        Me.pnlColorDepth.Name = "pnlColorDepth"
        Me.pnlColorDepth.Size = New System.Drawing.Size(239, 21)
        Me.pnlColorDepth.TabIndex = 7
        '
        'rad2
        '
        Me.rad2.Dock = System.Windows.Forms.DockStyle.Left
        Me.rad2.Location = New System.Drawing.Point(206, 0)
        Me.rad2.Name = "rad2"
        Me.rad2.Size = New System.Drawing.Size(45, 21)
        Me.rad2.TabIndex = 5
        Me.rad2.Tag = "2"
        Me.rad2.Text = "2"
        '
        'rad4
        '
        Me.rad4.Dock = System.Windows.Forms.DockStyle.Left
        Me.rad4.Location = New System.Drawing.Point(167, 0)
        Me.rad4.Name = "rad4"
        Me.rad4.Size = New System.Drawing.Size(39, 21)
        Me.rad4.TabIndex = 4
        Me.rad4.Tag = "4"
        Me.rad4.Text = "4"
        '
        'rad8
        '
        Me.rad8.Dock = System.Windows.Forms.DockStyle.Left
        Me.rad8.Location = New System.Drawing.Point(133, 0)
        Me.rad8.Name = "rad8"
        Me.rad8.Size = New System.Drawing.Size(34, 21)
        Me.rad8.TabIndex = 3
        Me.rad8.Tag = "8"
        Me.rad8.Text = "8"
        '
        'rad64
        '
        Me.rad64.Dock = System.Windows.Forms.DockStyle.Left
        Me.rad64.Location = New System.Drawing.Point(88, 0)
        Me.rad64.Name = "rad64"
        Me.rad64.Size = New System.Drawing.Size(45, 21)
        Me.rad64.TabIndex = 2
        Me.rad64.Tag = "64"
        Me.rad64.Text = "64"
        '
        'rad256
        '
        Me.rad256.Dock = System.Windows.Forms.DockStyle.Left
        Me.rad256.Location = New System.Drawing.Point(43, 0)
        Me.rad256.Name = "rad256"
        Me.rad256.Size = New System.Drawing.Size(45, 21)
        Me.rad256.TabIndex = 1
        Me.rad256.Tag = "256"
        Me.rad256.Text = "256"
        '
        'radFull
        '
        Me.radFull.Dock = System.Windows.Forms.DockStyle.Left
        Me.radFull.Location = New System.Drawing.Point(0, 0)
        Me.radFull.Name = "radFull"
        Me.radFull.Size = New System.Drawing.Size(43, 21)
        Me.radFull.TabIndex = 0
        Me.radFull.Tag = "1"
        Me.radFull.Text = "Full"
        '
        'lblColorDepth
        '
        Me.lblColorDepth.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblColorDepth.Location = New System.Drawing.Point(5, 65)
        Me.lblColorDepth.Name = "lblColorDepth"
        Me.lblColorDepth.Size = New System.Drawing.Size(239, 21)
        Me.lblColorDepth.TabIndex = 5
        Me.lblColorDepth.Text = "Color Depth"
        Me.lblColorDepth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(5, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(239, 60)
        Me.Panel1.TabIndex = 10
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.chkClipboard)
        Me.Panel3.Controls.Add(Me.chkSwapMouse)
        Me.Panel3.Controls.Add(Me.chkNoStatus)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(124, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(115, 60)
        Me.Panel3.TabIndex = 1
        '
        'chkClipboard
        '
        Me.chkClipboard.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkClipboard.Location = New System.Drawing.Point(0, 42)
        Me.chkClipboard.Name = "chkClipboard"
        Me.chkClipboard.Size = New System.Drawing.Size(115, 21)
        Me.chkClipboard.TabIndex = 5
        Me.chkClipboard.Tag = "VNCClipboard"
        Me.chkClipboard.Text = "Clipboard Enable"
        '
        'chkSwapMouse
        '
        Me.chkSwapMouse.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkSwapMouse.Location = New System.Drawing.Point(0, 21)
        Me.chkSwapMouse.Name = "chkSwapMouse"
        Me.chkSwapMouse.Size = New System.Drawing.Size(115, 21)
        Me.chkSwapMouse.TabIndex = 3
        Me.chkSwapMouse.Tag = "VNCSwapmouse"
        Me.chkSwapMouse.Text = "Swap Mouse"
        '
        'chkNoStatus
        '
        Me.chkNoStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkNoStatus.Location = New System.Drawing.Point(0, 0)
        Me.chkNoStatus.Name = "chkNoStatus"
        Me.chkNoStatus.Size = New System.Drawing.Size(115, 21)
        Me.chkNoStatus.TabIndex = 4
        Me.chkNoStatus.Tag = "VNCNoStatus"
        Me.chkNoStatus.Text = "No Status"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.chkShared)
        Me.Panel2.Controls.Add(Me.chkAutoScale)
        Me.Panel2.Controls.Add(Me.chkNoToolBar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(124, 60)
        Me.Panel2.TabIndex = 0
        '
        'chkShared
        '
        Me.chkShared.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkShared.Location = New System.Drawing.Point(0, 42)
        Me.chkShared.Name = "chkShared"
        Me.chkShared.Size = New System.Drawing.Size(124, 21)
        Me.chkShared.TabIndex = 0
        Me.chkShared.Tag = "VNCShared"
        Me.chkShared.Text = "Shared Connection"
        '
        'chkAutoScale
        '
        Me.chkAutoScale.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkAutoScale.Location = New System.Drawing.Point(0, 21)
        Me.chkAutoScale.Name = "chkAutoScale"
        Me.chkAutoScale.Size = New System.Drawing.Size(124, 21)
        Me.chkAutoScale.TabIndex = 1
        Me.chkAutoScale.Tag = "VNCAutoScale"
        Me.chkAutoScale.Text = "AutoScale"
        '
        'chkNoToolBar
        '
        Me.chkNoToolBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkNoToolBar.Location = New System.Drawing.Point(0, 0)
        Me.chkNoToolBar.Name = "chkNoToolBar"
        Me.chkNoToolBar.Size = New System.Drawing.Size(124, 21)
        Me.chkNoToolBar.TabIndex = 2
        Me.chkNoToolBar.Tag = "VNCNoToolBar"
        Me.chkNoToolBar.Text = "No ToolBar"
        '
        'VNC_Options
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gbxVNC)
        Me.Name = "VNC_Options"
        Me.Size = New System.Drawing.Size(255, 220)
        Me.gbxVNC.ResumeLayout(False)
        Me.pnlVncOptions.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.pnlQuick.ResumeLayout(False)
        Me.pnlColorDepth.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbxVNC As System.Windows.Forms.GroupBox
    Friend WithEvents pnlVncOptions As System.Windows.Forms.Panel
    Friend WithEvents pnlQuick As System.Windows.Forms.Panel
    Friend WithEvents cbxSpeed As System.Windows.Forms.ComboBox
    Friend WithEvents lblQuick As System.Windows.Forms.Label
    Friend WithEvents pnlColorDepth As System.Windows.Forms.Panel
    Friend WithEvents rad2 As System.Windows.Forms.RadioButton
    Friend WithEvents rad4 As System.Windows.Forms.RadioButton
    Friend WithEvents rad8 As System.Windows.Forms.RadioButton
    Friend WithEvents rad64 As System.Windows.Forms.RadioButton
    Friend WithEvents rad256 As System.Windows.Forms.RadioButton
    Friend WithEvents lblColorDepth As System.Windows.Forms.Label
    Friend WithEvents chkNoStatus As System.Windows.Forms.CheckBox
    Friend WithEvents chkSwapMouse As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoScale As System.Windows.Forms.CheckBox
    Friend WithEvents chkShared As System.Windows.Forms.CheckBox
    Friend WithEvents LabelTightVnc As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents cbxCompression As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents cbxQuality As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkClipboard As System.Windows.Forms.CheckBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents radFull As System.Windows.Forms.RadioButton
End Class
