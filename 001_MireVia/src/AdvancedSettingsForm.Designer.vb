<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdvancedSettingsForm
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
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.HeartbeatGroupBox = New System.Windows.Forms.GroupBox()
        Me.HbForceScriptKeepAliveCheckBox = New System.Windows.Forms.CheckBox()
        Me.HbForceFasTalkCheckBox = New System.Windows.Forms.CheckBox()
        Me.HbDbUpdateIntervalTextBox = New System.Windows.Forms.TextBox()
        Me.HbDbUpdateIntervalLabel = New System.Windows.Forms.Label()
        Me.HeartbeatGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.Location = New System.Drawing.Point(205, 110)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(75, 23)
        Me.SaveButton.TabIndex = 4
        Me.SaveButton.Text = "&Save"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(286, 110)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 5
        Me.CancelButton.Text = "&Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'HeartbeatGroupBox
        '
        Me.HeartbeatGroupBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeartbeatGroupBox.Controls.Add(Me.HbForceScriptKeepAliveCheckBox)
        Me.HeartbeatGroupBox.Controls.Add(Me.HbForceFasTalkCheckBox)
        Me.HeartbeatGroupBox.Controls.Add(Me.HbDbUpdateIntervalTextBox)
        Me.HeartbeatGroupBox.Controls.Add(Me.HbDbUpdateIntervalLabel)
        Me.HeartbeatGroupBox.Location = New System.Drawing.Point(12, 12)
        Me.HeartbeatGroupBox.Name = "HeartbeatGroupBox"
        Me.HeartbeatGroupBox.Size = New System.Drawing.Size(349, 92)
        Me.HeartbeatGroupBox.TabIndex = 6
        Me.HeartbeatGroupBox.TabStop = False
        Me.HeartbeatGroupBox.Text = "Enhanced Heartbeat"
        '
        'HbForceScriptKeepAliveCheckBox
        '
        Me.HbForceScriptKeepAliveCheckBox.AutoSize = True
        Me.HbForceScriptKeepAliveCheckBox.Location = New System.Drawing.Point(6, 68)
        Me.HbForceScriptKeepAliveCheckBox.Name = "HbScriptKeepAliveCheckBox"
        Me.HbForceScriptKeepAliveCheckBox.Size = New System.Drawing.Size(320, 17)
        Me.HbForceScriptKeepAliveCheckBox.TabIndex = 9
        Me.HbForceScriptKeepAliveCheckBox.Tag = "LT_HeartbeatForceScriptKeepAlive"
        Me.HbForceScriptKeepAliveCheckBox.Text = "Enable script keep-alive on machines with heartbeat turned on"
        Me.HbForceScriptKeepAliveCheckBox.UseVisualStyleBackColor = True
        '
        'HbForceFasTalkCheckBox
        '
        Me.HbForceFasTalkCheckBox.AutoSize = True
        Me.HbForceFasTalkCheckBox.Location = New System.Drawing.Point(6, 45)
        Me.HbForceFasTalkCheckBox.Name = "HbForceFasTalkCheckBox"
        Me.HbForceFasTalkCheckBox.Size = New System.Drawing.Size(281, 17)
        Me.HbForceFasTalkCheckBox.TabIndex = 8
        Me.HbForceFasTalkCheckBox.Tag = "LT_HeartbeatForceFasTalk"
        Me.HbForceFasTalkCheckBox.Text = "Enable FasTalk on machines with heartbeat turned on"
        Me.HbForceFasTalkCheckBox.UseVisualStyleBackColor = True
        '
        'HbDbUpdateIntervalTextBox
        '
        Me.HbDbUpdateIntervalTextBox.Location = New System.Drawing.Point(201, 19)
        Me.HbDbUpdateIntervalTextBox.Name = "HbDbUpdateIntervalTextBox"
        Me.HbDbUpdateIntervalTextBox.Size = New System.Drawing.Size(40, 20)
        Me.HbDbUpdateIntervalTextBox.TabIndex = 5
        '
        'HbDbUpdateIntervalLabel
        '
        Me.HbDbUpdateIntervalLabel.AutoSize = True
        Me.HbDbUpdateIntervalLabel.Location = New System.Drawing.Point(6, 22)
        Me.HbDbUpdateIntervalLabel.Name = "HbDbUpdateIntervalLabel"
        Me.HbDbUpdateIntervalLabel.Size = New System.Drawing.Size(178, 13)
        Me.HbDbUpdateIntervalLabel.TabIndex = 4
        Me.HbDbUpdateIntervalLabel.Text = "Database update interval (seconds):"
        '
        'AdvancedSettingsForm
        '
        Me.AcceptButton = Me.SaveButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(373, 145)
        Me.Controls.Add(Me.HeartbeatGroupBox)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.SaveButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AdvancedSettingsForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Advanced Settings"
        Me.HeartbeatGroupBox.ResumeLayout(False)
        Me.HeartbeatGroupBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents HeartbeatGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents HbForceScriptKeepAliveCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents HbForceFasTalkCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents HbDbUpdateIntervalTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HbDbUpdateIntervalLabel As System.Windows.Forms.Label
End Class
