<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucAlerts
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
        Me.pnlControl = New System.Windows.Forms.Panel()
        Me.ltsLimit = New LT_Slider()
        Me.lblLimit2 = New System.Windows.Forms.Label()
        Me.txtLimit = New System.Windows.Forms.TextBox()
        Me.lblLimit = New System.Windows.Forms.Label()
        Me.pnlAlerts = New System.Windows.Forms.Panel()
        Me.pnlControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlControl
        '
        Me.pnlControl.Controls.Add(Me.ltsLimit)
        Me.pnlControl.Controls.Add(Me.lblLimit2)
        Me.pnlControl.Controls.Add(Me.txtLimit)
        Me.pnlControl.Controls.Add(Me.lblLimit)
        Me.pnlControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlControl.Location = New System.Drawing.Point(0, 0)
        Me.pnlControl.Name = "pnlControl"
        Me.pnlControl.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlControl.Size = New System.Drawing.Size(220, 18)
        Me.pnlControl.TabIndex = 0
        '
        'ltsLimit
        '
        Me.ltsLimit.ApplyEffect = True
        Me.ltsLimit.ApplyFill = True
        Me.ltsLimit.BackColorGradient = System.Drawing.SystemColors.ControlLightLight
        Me.ltsLimit.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.ltsLimit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ltsLimit.FillColor = System.Drawing.SystemColors.Highlight
        Me.ltsLimit.FillColorGradient = System.Drawing.SystemColors.HighlightText
        Me.ltsLimit.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.ltsLimit.Location = New System.Drawing.Point(130, 2)
        Me.ltsLimit.Margin = New System.Windows.Forms.Padding(0)
        Me.ltsLimit.Maximum = 100
        Me.ltsLimit.Minimum = 1
        Me.ltsLimit.Mode = LT_Slider.ModeType.Normal
        Me.ltsLimit.Name = "ltsLimit"
        Me.ltsLimit.ShowBorder = False
        Me.ltsLimit.ShowTicks = True
        Me.ltsLimit.Size = New System.Drawing.Size(88, 14)
        Me.ltsLimit.TabIndex = 2
        Me.ltsLimit.Value = 50
        '
        'lblLimit2
        '
        Me.lblLimit2.AutoSize = True
        Me.lblLimit2.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLimit2.Location = New System.Drawing.Point(68, 2)
        Me.lblLimit2.Name = "lblLimit2"
        Me.lblLimit2.Size = New System.Drawing.Size(62, 13)
        Me.lblLimit2.TabIndex = 3
        Me.lblLimit2.Text = "Alert(s) Max"
        '
        'txtLimit
        '
        Me.txtLimit.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLimit.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtLimit.Location = New System.Drawing.Point(47, 2)
        Me.txtLimit.MaxLength = 3
        Me.txtLimit.Multiline = True
        Me.txtLimit.Name = "txtLimit"
        Me.txtLimit.Size = New System.Drawing.Size(21, 14)
        Me.txtLimit.TabIndex = 1
        Me.txtLimit.WordWrap = False
        '
        'lblLimit
        '
        Me.lblLimit.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLimit.Location = New System.Drawing.Point(2, 2)
        Me.lblLimit.Name = "lblLimit"
        Me.lblLimit.Size = New System.Drawing.Size(45, 14)
        Me.lblLimit.TabIndex = 0
        Me.lblLimit.Text = "Display"
        Me.lblLimit.UseCompatibleTextRendering = True
        '
        'pnlAlerts
        '
        Me.pnlAlerts.AutoScroll = True
        Me.pnlAlerts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAlerts.Location = New System.Drawing.Point(0, 18)
        Me.pnlAlerts.Name = "pnlAlerts"
        Me.pnlAlerts.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlAlerts.Size = New System.Drawing.Size(220, 253)
        Me.pnlAlerts.TabIndex = 1
        '
        'ucAlerts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlAlerts)
        Me.Controls.Add(Me.pnlControl)
        Me.Name = "ucAlerts"
        Me.Size = New System.Drawing.Size(220, 271)
        Me.pnlControl.ResumeLayout(False)
        Me.pnlControl.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlControl As System.Windows.Forms.Panel
    Friend WithEvents txtLimit As System.Windows.Forms.TextBox
    Friend WithEvents lblLimit As System.Windows.Forms.Label
    Friend WithEvents ltsLimit As LT_Slider
    Friend WithEvents pnlAlerts As System.Windows.Forms.Panel
    Friend WithEvents lblLimit2 As System.Windows.Forms.Label

End Class
