Namespace forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdvancedSettingsForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If components IsNot Nothing Then
                    components.Dispose()
                End If
                If _replicationTestCancellationSource IsNot Nothing Then
                    Try
                        _replicationTestCancellationSource.Dispose()
                    Catch
                    End Try
                    _replicationTestCancellationSource = Nothing
                End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AdvancedSettingsForm))
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.AdvancedSettingsTabControl = New System.Windows.Forms.TabControl()
        Me.HeartbeatTabPage = New System.Windows.Forms.TabPage()
        Me.HbForceScriptKeepAliveCheckBox = New System.Windows.Forms.CheckBox()
        Me.HbForceFasTalkCheckBox = New System.Windows.Forms.CheckBox()
        Me.HbDbUpdateIntervalTextBox = New System.Windows.Forms.TextBox()
        Me.HbDbUpdateIntervalLabel = New System.Windows.Forms.Label()
        Me.ReplicationTabPage = New System.Windows.Forms.TabPage()
        Me.ReplicationServerSettingsGroupbox = New System.Windows.Forms.GroupBox()
        Me.ReplicationConnectionStatusLabel = New System.Windows.Forms.Label()
        Me.ReplicationConnectionStatusTextbox = New System.Windows.Forms.TextBox()
        Me.ReplicationTestButton = New System.Windows.Forms.Button()
        Me.ReplicationUserLabel = New System.Windows.Forms.Label()
        Me.ReplicationUserTextbox = New System.Windows.Forms.TextBox()
        Me.ReplicationServerPortLabel = New System.Windows.Forms.Label()
        Me.ReplicationServerPortTextbox = New System.Windows.Forms.TextBox()
        Me.ReplicationServerAddressLabel = New System.Windows.Forms.Label()
        Me.ReplicationServerAddressTextbox = New System.Windows.Forms.TextBox()
        Me.VisioneersUserExperienceTabPage = New System.Windows.Forms.TabPage()
        Me.TermsAndConditionsLabel = New System.Windows.Forms.Label()
        Me.VUELegalStuffTextbox = New System.Windows.Forms.TextBox()
        Me.EnableUserExperienceCheckbox = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.CopyVUETextToClipboardButton = New System.Windows.Forms.Button()
        Me.AdvancedSettingsTabControl.SuspendLayout()
        Me.HeartbeatTabPage.SuspendLayout()
        Me.ReplicationTabPage.SuspendLayout()
        Me.ReplicationServerSettingsGroupbox.SuspendLayout()
        Me.VisioneersUserExperienceTabPage.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.AutoSize = True
        Me.SaveButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SaveButton.Location = New System.Drawing.Point(364, 3)
        Me.SaveButton.MinimumSize = New System.Drawing.Size(75, 23)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(75, 23)
        Me.SaveButton.TabIndex = 4
        Me.SaveButton.Text = "&Save"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.AutoSize = True
        Me.CancelButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(445, 3)
        Me.CancelButton.MinimumSize = New System.Drawing.Size(75, 23)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 5
        Me.CancelButton.Text = "&Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'AdvancedSettingsTabControl
        '
        Me.AdvancedSettingsTabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AdvancedSettingsTabControl.Controls.Add(Me.HeartbeatTabPage)
        Me.AdvancedSettingsTabControl.Controls.Add(Me.ReplicationTabPage)
        Me.AdvancedSettingsTabControl.Controls.Add(Me.VisioneersUserExperienceTabPage)
        Me.AdvancedSettingsTabControl.Location = New System.Drawing.Point(0, 0)
        Me.AdvancedSettingsTabControl.Margin = New System.Windows.Forms.Padding(6)
        Me.AdvancedSettingsTabControl.Name = "AdvancedSettingsTabControl"
        Me.AdvancedSettingsTabControl.SelectedIndex = 0
        Me.AdvancedSettingsTabControl.Size = New System.Drawing.Size(523, 297)
        Me.AdvancedSettingsTabControl.TabIndex = 7
        '
        'HeartbeatTabPage
        '
        Me.HeartbeatTabPage.BackColor = System.Drawing.SystemColors.Control
        Me.HeartbeatTabPage.Controls.Add(Me.HbForceScriptKeepAliveCheckBox)
        Me.HeartbeatTabPage.Controls.Add(Me.HbForceFasTalkCheckBox)
        Me.HeartbeatTabPage.Controls.Add(Me.HbDbUpdateIntervalTextBox)
        Me.HeartbeatTabPage.Controls.Add(Me.HbDbUpdateIntervalLabel)
        Me.HeartbeatTabPage.Location = New System.Drawing.Point(4, 22)
        Me.HeartbeatTabPage.Name = "HeartbeatTabPage"
        Me.HeartbeatTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.HeartbeatTabPage.Size = New System.Drawing.Size(515, 271)
        Me.HeartbeatTabPage.TabIndex = 0
        Me.HeartbeatTabPage.Text = "Enhanced Heartbeat"
        '
        'HbForceScriptKeepAliveCheckBox
        '
        Me.HbForceScriptKeepAliveCheckBox.AutoSize = True
        Me.HbForceScriptKeepAliveCheckBox.Location = New System.Drawing.Point(11, 59)
        Me.HbForceScriptKeepAliveCheckBox.Name = "HbForceScriptKeepAliveCheckBox"
        Me.HbForceScriptKeepAliveCheckBox.Size = New System.Drawing.Size(320, 17)
        Me.HbForceScriptKeepAliveCheckBox.TabIndex = 9
        Me.HbForceScriptKeepAliveCheckBox.Tag = "LT_HeartbeatForceScriptKeepAlive"
        Me.HbForceScriptKeepAliveCheckBox.Text = "Enable script keep-alive on machines with heartbeat turned on"
        Me.HbForceScriptKeepAliveCheckBox.UseVisualStyleBackColor = True
        '
        'HbForceFasTalkCheckBox
        '
        Me.HbForceFasTalkCheckBox.AutoSize = True
        Me.HbForceFasTalkCheckBox.Location = New System.Drawing.Point(11, 36)
        Me.HbForceFasTalkCheckBox.Name = "HbForceFasTalkCheckBox"
        Me.HbForceFasTalkCheckBox.Size = New System.Drawing.Size(281, 17)
        Me.HbForceFasTalkCheckBox.TabIndex = 8
        Me.HbForceFasTalkCheckBox.Tag = "LT_HeartbeatForceFasTalk"
        Me.HbForceFasTalkCheckBox.Text = "Enable FasTalk on machines with heartbeat turned on"
        Me.HbForceFasTalkCheckBox.UseVisualStyleBackColor = True
        '
        'HbDbUpdateIntervalTextBox
        '
        Me.HbDbUpdateIntervalTextBox.Location = New System.Drawing.Point(303, 10)
        Me.HbDbUpdateIntervalTextBox.Name = "HbDbUpdateIntervalTextBox"
        Me.HbDbUpdateIntervalTextBox.Size = New System.Drawing.Size(40, 20)
        Me.HbDbUpdateIntervalTextBox.TabIndex = 5
        '
        'HbDbUpdateIntervalLabel
        '
        Me.HbDbUpdateIntervalLabel.AutoSize = True
        Me.HbDbUpdateIntervalLabel.Location = New System.Drawing.Point(8, 13)
        Me.HbDbUpdateIntervalLabel.Name = "HbDbUpdateIntervalLabel"
        Me.HbDbUpdateIntervalLabel.Size = New System.Drawing.Size(178, 13)
        Me.HbDbUpdateIntervalLabel.TabIndex = 4
        Me.HbDbUpdateIntervalLabel.Text = "Database update interval (seconds):"
        '
        'ReplicationTabPage
        '
        Me.ReplicationTabPage.BackColor = System.Drawing.SystemColors.Control
        Me.ReplicationTabPage.Controls.Add(Me.ReplicationServerSettingsGroupbox)
        Me.ReplicationTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ReplicationTabPage.Name = "ReplicationTabPage"
        Me.ReplicationTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ReplicationTabPage.Size = New System.Drawing.Size(515, 271)
        Me.ReplicationTabPage.TabIndex = 1
        Me.ReplicationTabPage.Text = "Replicated Database"
        '
        'ReplicationServerSettingsGroupbox
        '
        Me.ReplicationServerSettingsGroupbox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReplicationServerSettingsGroupbox.Controls.Add(Me.ReplicationConnectionStatusLabel)
        Me.ReplicationServerSettingsGroupbox.Controls.Add(Me.ReplicationConnectionStatusTextbox)
        Me.ReplicationServerSettingsGroupbox.Controls.Add(Me.ReplicationTestButton)
        Me.ReplicationServerSettingsGroupbox.Controls.Add(Me.ReplicationUserLabel)
        Me.ReplicationServerSettingsGroupbox.Controls.Add(Me.ReplicationUserTextbox)
        Me.ReplicationServerSettingsGroupbox.Controls.Add(Me.ReplicationServerPortLabel)
        Me.ReplicationServerSettingsGroupbox.Controls.Add(Me.ReplicationServerPortTextbox)
        Me.ReplicationServerSettingsGroupbox.Controls.Add(Me.ReplicationServerAddressLabel)
        Me.ReplicationServerSettingsGroupbox.Controls.Add(Me.ReplicationServerAddressTextbox)
        Me.ReplicationServerSettingsGroupbox.Location = New System.Drawing.Point(3, 8)
        Me.ReplicationServerSettingsGroupbox.Name = "ReplicationServerSettingsGroupbox"
        Me.ReplicationServerSettingsGroupbox.Size = New System.Drawing.Size(509, 257)
        Me.ReplicationServerSettingsGroupbox.TabIndex = 6
        Me.ReplicationServerSettingsGroupbox.TabStop = False
        Me.ReplicationServerSettingsGroupbox.Text = "Slave Server Settings"
        '
        'ReplicationConnectionStatusLabel
        '
        Me.ReplicationConnectionStatusLabel.AutoSize = True
        Me.ReplicationConnectionStatusLabel.Location = New System.Drawing.Point(6, 141)
        Me.ReplicationConnectionStatusLabel.Name = "ReplicationConnectionStatusLabel"
        Me.ReplicationConnectionStatusLabel.Size = New System.Drawing.Size(97, 13)
        Me.ReplicationConnectionStatusLabel.TabIndex = 12
        Me.ReplicationConnectionStatusLabel.Text = "Connection Status:"
        '
        'ReplicationConnectionStatusTextbox
        '
        Me.ReplicationConnectionStatusTextbox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ReplicationConnectionStatusTextbox.Location = New System.Drawing.Point(6, 157)
        Me.ReplicationConnectionStatusTextbox.Name = "ReplicationConnectionStatusTextbox"
        Me.ReplicationConnectionStatusTextbox.ReadOnly = True
        Me.ReplicationConnectionStatusTextbox.Size = New System.Drawing.Size(263, 20)
        Me.ReplicationConnectionStatusTextbox.TabIndex = 11
        Me.ReplicationConnectionStatusTextbox.Text = "Unknown"
        '
        'ReplicationTestButton
        '
        Me.ReplicationTestButton.AutoSize = True
        Me.ReplicationTestButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ReplicationTestButton.Location = New System.Drawing.Point(275, 154)
        Me.ReplicationTestButton.MinimumSize = New System.Drawing.Size(75, 23)
        Me.ReplicationTestButton.Name = "ReplicationTestButton"
        Me.ReplicationTestButton.Size = New System.Drawing.Size(75, 23)
        Me.ReplicationTestButton.TabIndex = 10
        Me.ReplicationTestButton.Text = "&Test"
        Me.ReplicationTestButton.UseVisualStyleBackColor = True
        '
        'ReplicationUserLabel
        '
        Me.ReplicationUserLabel.AutoSize = True
        Me.ReplicationUserLabel.Location = New System.Drawing.Point(6, 102)
        Me.ReplicationUserLabel.Name = "ReplicationUserLabel"
        Me.ReplicationUserLabel.Size = New System.Drawing.Size(88, 13)
        Me.ReplicationUserLabel.TabIndex = 6
        Me.ReplicationUserLabel.Text = "Replication User:"
        '
        'ReplicationUserTextbox
        '
        Me.ReplicationUserTextbox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReplicationUserTextbox.Location = New System.Drawing.Point(6, 118)
        Me.ReplicationUserTextbox.Name = "ReplicationUserTextbox"
        Me.ReplicationUserTextbox.Size = New System.Drawing.Size(497, 20)
        Me.ReplicationUserTextbox.TabIndex = 5
        Me.ReplicationUserTextbox.Tag = ""
        '
        'ReplicationServerPortLabel
        '
        Me.ReplicationServerPortLabel.AutoSize = True
        Me.ReplicationServerPortLabel.Location = New System.Drawing.Point(6, 63)
        Me.ReplicationServerPortLabel.Name = "ReplicationServerPortLabel"
        Me.ReplicationServerPortLabel.Size = New System.Drawing.Size(63, 13)
        Me.ReplicationServerPortLabel.TabIndex = 1
        Me.ReplicationServerPortLabel.Text = "Server Port:"
        '
        'ReplicationServerPortTextbox
        '
        Me.ReplicationServerPortTextbox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReplicationServerPortTextbox.Location = New System.Drawing.Point(6, 79)
        Me.ReplicationServerPortTextbox.Name = "ReplicationServerPortTextbox"
        Me.ReplicationServerPortTextbox.Size = New System.Drawing.Size(497, 20)
        Me.ReplicationServerPortTextbox.TabIndex = 4
        '
        'ReplicationServerAddressLabel
        '
        Me.ReplicationServerAddressLabel.AutoSize = True
        Me.ReplicationServerAddressLabel.Location = New System.Drawing.Point(6, 24)
        Me.ReplicationServerAddressLabel.Name = "ReplicationServerAddressLabel"
        Me.ReplicationServerAddressLabel.Size = New System.Drawing.Size(82, 13)
        Me.ReplicationServerAddressLabel.TabIndex = 0
        Me.ReplicationServerAddressLabel.Text = "Server Address:"
        '
        'ReplicationServerAddressTextbox
        '
        Me.ReplicationServerAddressTextbox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReplicationServerAddressTextbox.Location = New System.Drawing.Point(6, 40)
        Me.ReplicationServerAddressTextbox.Name = "ReplicationServerAddressTextbox"
        Me.ReplicationServerAddressTextbox.Size = New System.Drawing.Size(497, 20)
        Me.ReplicationServerAddressTextbox.TabIndex = 3
        '
        'VisioneersUserExperienceTabPage
        '
        Me.VisioneersUserExperienceTabPage.BackColor = System.Drawing.SystemColors.Control
        Me.VisioneersUserExperienceTabPage.Controls.Add(Me.CopyVUETextToClipboardButton)
        Me.VisioneersUserExperienceTabPage.Controls.Add(Me.TermsAndConditionsLabel)
        Me.VisioneersUserExperienceTabPage.Controls.Add(Me.VUELegalStuffTextbox)
        Me.VisioneersUserExperienceTabPage.Controls.Add(Me.EnableUserExperienceCheckbox)
        Me.VisioneersUserExperienceTabPage.Location = New System.Drawing.Point(4, 22)
        Me.VisioneersUserExperienceTabPage.Name = "VisioneersUserExperienceTabPage"
        Me.VisioneersUserExperienceTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.VisioneersUserExperienceTabPage.Size = New System.Drawing.Size(515, 271)
        Me.VisioneersUserExperienceTabPage.TabIndex = 2
        Me.VisioneersUserExperienceTabPage.Text = "Visioneers User Experience"
        '
        'TermsAndConditionsLabel
        '
        Me.TermsAndConditionsLabel.AutoSize = True
        Me.TermsAndConditionsLabel.Location = New System.Drawing.Point(8, 41)
        Me.TermsAndConditionsLabel.Name = "TermsAndConditionsLabel"
        Me.TermsAndConditionsLabel.Size = New System.Drawing.Size(88, 13)
        Me.TermsAndConditionsLabel.TabIndex = 9
        Me.TermsAndConditionsLabel.Text = "Legal Disclosure:"
        '
        'VUELegalStuffTextbox
        '
        Me.VUELegalStuffTextbox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VUELegalStuffTextbox.Location = New System.Drawing.Point(8, 57)
        Me.VUELegalStuffTextbox.Multiline = True
        Me.VUELegalStuffTextbox.Name = "VUELegalStuffTextbox"
        Me.VUELegalStuffTextbox.ReadOnly = True
        Me.VUELegalStuffTextbox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.VUELegalStuffTextbox.Size = New System.Drawing.Size(499, 172)
        Me.VUELegalStuffTextbox.TabIndex = 8
        Me.VUELegalStuffTextbox.Text = resources.GetString("VUELegalStuffTextbox.Text")
        '
        'EnableUserExperienceCheckbox
        '
        Me.EnableUserExperienceCheckbox.AutoSize = True
        Me.EnableUserExperienceCheckbox.Checked = True
        Me.EnableUserExperienceCheckbox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.EnableUserExperienceCheckbox.Location = New System.Drawing.Point(8, 6)
        Me.EnableUserExperienceCheckbox.Name = "EnableUserExperienceCheckbox"
        Me.EnableUserExperienceCheckbox.Size = New System.Drawing.Size(228, 17)
        Me.EnableUserExperienceCheckbox.TabIndex = 1
        Me.EnableUserExperienceCheckbox.Text = "Send system use statistics to VelriRen"
        Me.EnableUserExperienceCheckbox.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.CancelButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.SaveButton)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 303)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(523, 31)
        Me.FlowLayoutPanel1.TabIndex = 8
        '
        'CopyVUETextToClipboardButton
        '
        Me.CopyVUETextToClipboardButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CopyVUETextToClipboardButton.Location = New System.Drawing.Point(360, 242)
        Me.CopyVUETextToClipboardButton.Name = "CopyVUETextToClipboardButton"
        Me.CopyVUETextToClipboardButton.Size = New System.Drawing.Size(147, 23)
        Me.CopyVUETextToClipboardButton.TabIndex = 10
        Me.CopyVUETextToClipboardButton.Text = "Copy to Clipboard"
        Me.CopyVUETextToClipboardButton.UseVisualStyleBackColor = True
        '
        'AdvancedSettingsForm
        '
        Me.AcceptButton = Me.SaveButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(523, 334)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.AdvancedSettingsTabControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AdvancedSettingsForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Advanced Settings"
        Me.AdvancedSettingsTabControl.ResumeLayout(False)
        Me.HeartbeatTabPage.ResumeLayout(False)
        Me.HeartbeatTabPage.PerformLayout()
        Me.ReplicationTabPage.ResumeLayout(False)
        Me.ReplicationServerSettingsGroupbox.ResumeLayout(False)
        Me.ReplicationServerSettingsGroupbox.PerformLayout()
        Me.VisioneersUserExperienceTabPage.ResumeLayout(False)
        Me.VisioneersUserExperienceTabPage.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SaveButton As Button
    Friend WithEvents CancelButton As Button
    Private WithEvents AdvancedSettingsTabControl As TabControl
    Private WithEvents HeartbeatTabPage As TabPage
    Friend WithEvents HbForceScriptKeepAliveCheckBox As CheckBox
    Friend WithEvents HbForceFasTalkCheckBox As CheckBox
    Friend WithEvents HbDbUpdateIntervalTextBox As TextBox
    Friend WithEvents HbDbUpdateIntervalLabel As Label
    Private WithEvents ReplicationTabPage As TabPage
    Private WithEvents ReplicationServerSettingsGroupbox As GroupBox
    Private WithEvents ReplicationConnectionStatusTextbox As TextBox
    Friend WithEvents ReplicationTestButton As Button
    Private WithEvents ReplicationUserLabel As Label
    Private WithEvents ReplicationUserTextbox As TextBox
    Private WithEvents ReplicationServerPortLabel As Label
    Private WithEvents ReplicationServerPortTextbox As TextBox
    Private WithEvents ReplicationServerAddressLabel As Label
    Private WithEvents ReplicationServerAddressTextbox As TextBox
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Private WithEvents ReplicationConnectionStatusLabel As Label
    Friend WithEvents VisioneersUserExperienceTabPage As TabPage
    Friend WithEvents TermsAndConditionsLabel As Label
    Friend WithEvents VUELegalStuffTextbox As TextBox
    Friend WithEvents EnableUserExperienceCheckbox As CheckBox
    Friend WithEvents CopyVUETextToClipboardButton As Button
End Class
End Namespace
