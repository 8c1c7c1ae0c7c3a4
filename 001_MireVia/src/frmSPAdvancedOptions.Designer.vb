<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSPAdvancedOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSPAdvancedOptions))
        Me.tcMainTabs = New System.Windows.Forms.TabControl()
        Me.tpBackup = New System.Windows.Forms.TabPage()
        Me.tbarBackupThrottling = New System.Windows.Forms.TrackBar()
        Me.chkBackupReadFailures = New System.Windows.Forms.CheckBox()
        Me.chkBackupMD5 = New System.Windows.Forms.CheckBox()
        Me.chkBackupDifferentials = New System.Windows.Forms.CheckBox()
        Me.chkBackupThrottling = New System.Windows.Forms.CheckBox()
        Me.chkBackupFreeSpace = New System.Windows.Forms.CheckBox()
        Me.tpImage = New System.Windows.Forms.TabPage()
        Me.chkImageUnexecutedTask = New System.Windows.Forms.CheckBox()
        Me.chkImageSelfHealing = New System.Windows.Forms.CheckBox()
        Me.chkImageConcurrentExecution = New System.Windows.Forms.CheckBox()
        Me.chkImageWriteCaching = New System.Windows.Forms.CheckBox()
        Me.tpCommands = New System.Windows.Forms.TabPage()
        Me.tpRetention = New System.Windows.Forms.TabPage()
        Me.rbRetentionDeleteIncremental = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.rbRetentionDeleteBoth = New System.Windows.Forms.RadioButton()
        Me.nudImagesToRetain = New System.Windows.Forms.NumericUpDown()
        Me.lblImagesToRetain = New System.Windows.Forms.Label()
        Me.chkRetentionEnforceBeforeNextFull = New System.Windows.Forms.CheckBox()
        Me.chkRetentionEnabled = New System.Windows.Forms.CheckBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCommandsPreSnapshot = New System.Windows.Forms.TextBox()
        Me.btnCommandsBrowsePreSnapshot = New System.Windows.Forms.Button()
        Me.txtCommandsPostSnapshot = New System.Windows.Forms.TextBox()
        Me.btnCommandsBrowsePostSnapshot = New System.Windows.Forms.Button()
        Me.txtCommandsPostBackup = New System.Windows.Forms.TextBox()
        Me.btnCommandsBrowsePostBackup = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.nudCommandsTimeout = New System.Windows.Forms.NumericUpDown()
        Me.txtPerformanceThrottling = New System.Windows.Forms.TextBox()
        Me.tcMainTabs.SuspendLayout()
        Me.tpBackup.SuspendLayout()
        CType(Me.tbarBackupThrottling, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpImage.SuspendLayout()
        Me.tpCommands.SuspendLayout()
        Me.tpRetention.SuspendLayout()
        CType(Me.nudImagesToRetain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCommandsTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tcMainTabs
        '
        Me.tcMainTabs.Controls.Add(Me.tpBackup)
        Me.tcMainTabs.Controls.Add(Me.tpImage)
        Me.tcMainTabs.Controls.Add(Me.tpCommands)
        Me.tcMainTabs.Controls.Add(Me.tpRetention)
        Me.tcMainTabs.Location = New System.Drawing.Point(19, 17)
        Me.tcMainTabs.Name = "tcMainTabs"
        Me.tcMainTabs.SelectedIndex = 0
        Me.tcMainTabs.Size = New System.Drawing.Size(456, 230)
        Me.tcMainTabs.TabIndex = 0
        '
        'tpBackup
        '
        Me.tpBackup.BackColor = System.Drawing.SystemColors.Control
        Me.tpBackup.Controls.Add(Me.txtPerformanceThrottling)
        Me.tpBackup.Controls.Add(Me.tbarBackupThrottling)
        Me.tpBackup.Controls.Add(Me.chkBackupReadFailures)
        Me.tpBackup.Controls.Add(Me.chkBackupMD5)
        Me.tpBackup.Controls.Add(Me.chkBackupDifferentials)
        Me.tpBackup.Controls.Add(Me.chkBackupThrottling)
        Me.tpBackup.Controls.Add(Me.chkBackupFreeSpace)
        Me.tpBackup.Location = New System.Drawing.Point(4, 22)
        Me.tpBackup.Name = "tpBackup"
        Me.tpBackup.Padding = New System.Windows.Forms.Padding(3)
        Me.tpBackup.Size = New System.Drawing.Size(448, 204)
        Me.tpBackup.TabIndex = 1
        Me.tpBackup.Text = "Backup"
        '
        'tbarBackupThrottling
        '
        Me.tbarBackupThrottling.Location = New System.Drawing.Point(161, 47)
        Me.tbarBackupThrottling.Maximum = 100
        Me.tbarBackupThrottling.Minimum = 10
        Me.tbarBackupThrottling.Name = "tbarBackupThrottling"
        Me.tbarBackupThrottling.Size = New System.Drawing.Size(154, 45)
        Me.tbarBackupThrottling.TabIndex = 2
        Me.tbarBackupThrottling.TickFrequency = 10
        Me.tbarBackupThrottling.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.tbarBackupThrottling.Value = 100
        '
        'chkBackupReadFailures
        '
        Me.chkBackupReadFailures.AutoSize = True
        Me.chkBackupReadFailures.Location = New System.Drawing.Point(22, 152)
        Me.chkBackupReadFailures.Name = "chkBackupReadFailures"
        Me.chkBackupReadFailures.Size = New System.Drawing.Size(220, 17)
        Me.chkBackupReadFailures.TabIndex = 6
        Me.chkBackupReadFailures.Text = "Ignore read failures and continue backup"
        Me.chkBackupReadFailures.UseVisualStyleBackColor = True
        '
        'chkBackupMD5
        '
        Me.chkBackupMD5.AutoSize = True
        Me.chkBackupMD5.Checked = True
        Me.chkBackupMD5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBackupMD5.Location = New System.Drawing.Point(22, 121)
        Me.chkBackupMD5.Name = "chkBackupMD5"
        Me.chkBackupMD5.Size = New System.Drawing.Size(244, 17)
        Me.chkBackupMD5.TabIndex = 5
        Me.chkBackupMD5.Text = "Generate MD5 file when creating an image file"
        Me.chkBackupMD5.UseVisualStyleBackColor = True
        '
        'chkBackupDifferentials
        '
        Me.chkBackupDifferentials.AutoSize = True
        Me.chkBackupDifferentials.Location = New System.Drawing.Point(22, 90)
        Me.chkBackupDifferentials.Name = "chkBackupDifferentials"
        Me.chkBackupDifferentials.Size = New System.Drawing.Size(276, 17)
        Me.chkBackupDifferentials.TabIndex = 4
        Me.chkBackupDifferentials.Text = "Second and subsequent full backups are differentials"
        Me.chkBackupDifferentials.UseVisualStyleBackColor = True
        '
        'chkBackupThrottling
        '
        Me.chkBackupThrottling.AutoSize = True
        Me.chkBackupThrottling.Checked = True
        Me.chkBackupThrottling.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBackupThrottling.Location = New System.Drawing.Point(22, 59)
        Me.chkBackupThrottling.Name = "chkBackupThrottling"
        Me.chkBackupThrottling.Size = New System.Drawing.Size(133, 17)
        Me.chkBackupThrottling.TabIndex = 1
        Me.chkBackupThrottling.Text = "Performance Throttling"
        Me.chkBackupThrottling.UseVisualStyleBackColor = True
        '
        'chkBackupFreeSpace
        '
        Me.chkBackupFreeSpace.AutoSize = True
        Me.chkBackupFreeSpace.Location = New System.Drawing.Point(22, 28)
        Me.chkBackupFreeSpace.Name = "chkBackupFreeSpace"
        Me.chkBackupFreeSpace.Size = New System.Drawing.Size(119, 17)
        Me.chkBackupFreeSpace.TabIndex = 0
        Me.chkBackupFreeSpace.Text = "Include Free Space"
        Me.chkBackupFreeSpace.UseVisualStyleBackColor = True
        '
        'tpImage
        '
        Me.tpImage.BackColor = System.Drawing.SystemColors.Control
        Me.tpImage.Controls.Add(Me.chkImageUnexecutedTask)
        Me.tpImage.Controls.Add(Me.chkImageSelfHealing)
        Me.tpImage.Controls.Add(Me.chkImageConcurrentExecution)
        Me.tpImage.Controls.Add(Me.chkImageWriteCaching)
        Me.tpImage.Location = New System.Drawing.Point(4, 22)
        Me.tpImage.Name = "tpImage"
        Me.tpImage.Padding = New System.Windows.Forms.Padding(3)
        Me.tpImage.Size = New System.Drawing.Size(448, 204)
        Me.tpImage.TabIndex = 3
        Me.tpImage.Text = "Image"
        '
        'chkImageUnexecutedTask
        '
        Me.chkImageUnexecutedTask.AutoSize = True
        Me.chkImageUnexecutedTask.Checked = True
        Me.chkImageUnexecutedTask.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImageUnexecutedTask.Location = New System.Drawing.Point(22, 121)
        Me.chkImageUnexecutedTask.Name = "chkImageUnexecutedTask"
        Me.chkImageUnexecutedTask.Size = New System.Drawing.Size(191, 17)
        Me.chkImageUnexecutedTask.TabIndex = 3
        Me.chkImageUnexecutedTask.Text = "Auto execution of unexecuted task"
        Me.chkImageUnexecutedTask.UseVisualStyleBackColor = True
        '
        'chkImageSelfHealing
        '
        Me.chkImageSelfHealing.AutoSize = True
        Me.chkImageSelfHealing.Checked = True
        Me.chkImageSelfHealing.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImageSelfHealing.Enabled = False
        Me.chkImageSelfHealing.Location = New System.Drawing.Point(22, 90)
        Me.chkImageSelfHealing.Name = "chkImageSelfHealing"
        Me.chkImageSelfHealing.Size = New System.Drawing.Size(216, 17)
        Me.chkImageSelfHealing.TabIndex = 2
        Me.chkImageSelfHealing.Text = "Enable self-healing incremental recovery"
        Me.chkImageSelfHealing.UseVisualStyleBackColor = True
        '
        'chkImageConcurrentExecution
        '
        Me.chkImageConcurrentExecution.AutoSize = True
        Me.chkImageConcurrentExecution.Location = New System.Drawing.Point(22, 59)
        Me.chkImageConcurrentExecution.Name = "chkImageConcurrentExecution"
        Me.chkImageConcurrentExecution.Size = New System.Drawing.Size(185, 17)
        Me.chkImageConcurrentExecution.TabIndex = 1
        Me.chkImageConcurrentExecution.Text = "Enable concurrent task execution"
        Me.chkImageConcurrentExecution.UseVisualStyleBackColor = True
        '
        'chkImageWriteCaching
        '
        Me.chkImageWriteCaching.AutoSize = True
        Me.chkImageWriteCaching.Location = New System.Drawing.Point(22, 28)
        Me.chkImageWriteCaching.Name = "chkImageWriteCaching"
        Me.chkImageWriteCaching.Size = New System.Drawing.Size(129, 17)
        Me.chkImageWriteCaching.TabIndex = 0
        Me.chkImageWriteCaching.Text = "Enable Write Caching"
        Me.chkImageWriteCaching.UseVisualStyleBackColor = True
        '
        'tpCommands
        '
        Me.tpCommands.BackColor = System.Drawing.SystemColors.Control
        Me.tpCommands.Controls.Add(Me.nudCommandsTimeout)
        Me.tpCommands.Controls.Add(Me.btnCommandsBrowsePostBackup)
        Me.tpCommands.Controls.Add(Me.btnCommandsBrowsePostSnapshot)
        Me.tpCommands.Controls.Add(Me.btnCommandsBrowsePreSnapshot)
        Me.tpCommands.Controls.Add(Me.txtCommandsPostBackup)
        Me.tpCommands.Controls.Add(Me.txtCommandsPostSnapshot)
        Me.tpCommands.Controls.Add(Me.txtCommandsPreSnapshot)
        Me.tpCommands.Controls.Add(Me.Label7)
        Me.tpCommands.Controls.Add(Me.Label6)
        Me.tpCommands.Controls.Add(Me.Label5)
        Me.tpCommands.Controls.Add(Me.Label3)
        Me.tpCommands.Location = New System.Drawing.Point(4, 22)
        Me.tpCommands.Name = "tpCommands"
        Me.tpCommands.Padding = New System.Windows.Forms.Padding(3)
        Me.tpCommands.Size = New System.Drawing.Size(448, 204)
        Me.tpCommands.TabIndex = 2
        Me.tpCommands.Text = "Commands"
        '
        'tpRetention
        '
        Me.tpRetention.BackColor = System.Drawing.SystemColors.Control
        Me.tpRetention.Controls.Add(Me.rbRetentionDeleteIncremental)
        Me.tpRetention.Controls.Add(Me.Label4)
        Me.tpRetention.Controls.Add(Me.rbRetentionDeleteBoth)
        Me.tpRetention.Controls.Add(Me.nudImagesToRetain)
        Me.tpRetention.Controls.Add(Me.lblImagesToRetain)
        Me.tpRetention.Controls.Add(Me.chkRetentionEnforceBeforeNextFull)
        Me.tpRetention.Controls.Add(Me.chkRetentionEnabled)
        Me.tpRetention.Location = New System.Drawing.Point(4, 22)
        Me.tpRetention.Name = "tpRetention"
        Me.tpRetention.Padding = New System.Windows.Forms.Padding(3)
        Me.tpRetention.Size = New System.Drawing.Size(448, 204)
        Me.tpRetention.TabIndex = 0
        Me.tpRetention.Text = "Retention"
        '
        'rbRetentionDeleteIncremental
        '
        Me.rbRetentionDeleteIncremental.AutoSize = True
        Me.rbRetentionDeleteIncremental.Checked = True
        Me.rbRetentionDeleteIncremental.Enabled = False
        Me.rbRetentionDeleteIncremental.Location = New System.Drawing.Point(31, 108)
        Me.rbRetentionDeleteIncremental.Name = "rbRetentionDeleteIncremental"
        Me.rbRetentionDeleteIncremental.Size = New System.Drawing.Size(357, 17)
        Me.rbRetentionDeleteIncremental.TabIndex = 4
        Me.rbRetentionDeleteIncremental.TabStop = True
        Me.rbRetentionDeleteIncremental.Text = "Delete only the incremental backup images (retain full backup images)."
        Me.rbRetentionDeleteIncremental.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(19, 170)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(368, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Note:  An image set is a full backup image and the incrementals that follow it."
        '
        'rbRetentionDeleteBoth
        '
        Me.rbRetentionDeleteBoth.AutoSize = True
        Me.rbRetentionDeleteBoth.Enabled = False
        Me.rbRetentionDeleteBoth.Location = New System.Drawing.Point(31, 85)
        Me.rbRetentionDeleteBoth.Name = "rbRetentionDeleteBoth"
        Me.rbRetentionDeleteBoth.Size = New System.Drawing.Size(316, 17)
        Me.rbRetentionDeleteBoth.TabIndex = 3
        Me.rbRetentionDeleteBoth.Text = "Delete both the full and incremental backup images in the set."
        Me.rbRetentionDeleteBoth.UseVisualStyleBackColor = True
        '
        'nudImagesToRetain
        '
        Me.nudImagesToRetain.Enabled = False
        Me.nudImagesToRetain.Location = New System.Drawing.Point(284, 56)
        Me.nudImagesToRetain.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.nudImagesToRetain.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudImagesToRetain.Name = "nudImagesToRetain"
        Me.nudImagesToRetain.Size = New System.Drawing.Size(59, 20)
        Me.nudImagesToRetain.TabIndex = 2
        Me.nudImagesToRetain.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'lblImagesToRetain
        '
        Me.lblImagesToRetain.AutoSize = True
        Me.lblImagesToRetain.Enabled = False
        Me.lblImagesToRetain.Location = New System.Drawing.Point(28, 58)
        Me.lblImagesToRetain.Name = "lblImagesToRetain"
        Me.lblImagesToRetain.Size = New System.Drawing.Size(250, 13)
        Me.lblImagesToRetain.TabIndex = 1
        Me.lblImagesToRetain.Text = "Number of most-recent backup image sets to retain:"
        '
        'chkRetentionEnforceBeforeNextFull
        '
        Me.chkRetentionEnforceBeforeNextFull.AutoSize = True
        Me.chkRetentionEnforceBeforeNextFull.Enabled = False
        Me.chkRetentionEnforceBeforeNextFull.Location = New System.Drawing.Point(31, 139)
        Me.chkRetentionEnforceBeforeNextFull.Name = "chkRetentionEnforceBeforeNextFull"
        Me.chkRetentionEnforceBeforeNextFull.Size = New System.Drawing.Size(262, 17)
        Me.chkRetentionEnforceBeforeNextFull.TabIndex = 5
        Me.chkRetentionEnforceBeforeNextFull.Text = "Enforce policy before starting the next full backup."
        Me.chkRetentionEnforceBeforeNextFull.UseVisualStyleBackColor = True
        '
        'chkRetentionEnabled
        '
        Me.chkRetentionEnabled.AutoSize = True
        Me.chkRetentionEnabled.Location = New System.Drawing.Point(22, 28)
        Me.chkRetentionEnabled.Name = "chkRetentionEnabled"
        Me.chkRetentionEnabled.Size = New System.Drawing.Size(400, 17)
        Me.chkRetentionEnabled.TabIndex = 0
        Me.chkRetentionEnabled.Text = "Enable a retention policy.  Use to free storage space by deleting older backups."
        Me.chkRetentionEnabled.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(399, 301)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(318, 301)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 261)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Note:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(59, 262)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(412, 36)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Default options are highly recommended for most backups.  See the ShadowProtect™ d" & _
    "ocumentation for additional information."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(26, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Pre-snapshot:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(26, 60)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Post-snapshot:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(26, 91)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Post-backup:"
        '
        'txtCommandsPreSnapshot
        '
        Me.txtCommandsPreSnapshot.Location = New System.Drawing.Point(109, 26)
        Me.txtCommandsPreSnapshot.Name = "txtCommandsPreSnapshot"
        Me.txtCommandsPreSnapshot.Size = New System.Drawing.Size(242, 20)
        Me.txtCommandsPreSnapshot.TabIndex = 0
        '
        'btnCommandsBrowsePreSnapshot
        '
        Me.btnCommandsBrowsePreSnapshot.Location = New System.Drawing.Point(357, 24)
        Me.btnCommandsBrowsePreSnapshot.Name = "btnCommandsBrowsePreSnapshot"
        Me.btnCommandsBrowsePreSnapshot.Size = New System.Drawing.Size(58, 23)
        Me.btnCommandsBrowsePreSnapshot.TabIndex = 1
        Me.btnCommandsBrowsePreSnapshot.Text = "Browse"
        Me.btnCommandsBrowsePreSnapshot.UseVisualStyleBackColor = True
        '
        'txtCommandsPostSnapshot
        '
        Me.txtCommandsPostSnapshot.Location = New System.Drawing.Point(109, 57)
        Me.txtCommandsPostSnapshot.Name = "txtCommandsPostSnapshot"
        Me.txtCommandsPostSnapshot.Size = New System.Drawing.Size(242, 20)
        Me.txtCommandsPostSnapshot.TabIndex = 2
        '
        'btnCommandsBrowsePostSnapshot
        '
        Me.btnCommandsBrowsePostSnapshot.Location = New System.Drawing.Point(357, 55)
        Me.btnCommandsBrowsePostSnapshot.Name = "btnCommandsBrowsePostSnapshot"
        Me.btnCommandsBrowsePostSnapshot.Size = New System.Drawing.Size(58, 23)
        Me.btnCommandsBrowsePostSnapshot.TabIndex = 3
        Me.btnCommandsBrowsePostSnapshot.Text = "Browse"
        Me.btnCommandsBrowsePostSnapshot.UseVisualStyleBackColor = True
        '
        'txtCommandsPostBackup
        '
        Me.txtCommandsPostBackup.Location = New System.Drawing.Point(109, 88)
        Me.txtCommandsPostBackup.Name = "txtCommandsPostBackup"
        Me.txtCommandsPostBackup.Size = New System.Drawing.Size(242, 20)
        Me.txtCommandsPostBackup.TabIndex = 4
        '
        'btnCommandsBrowsePostBackup
        '
        Me.btnCommandsBrowsePostBackup.Location = New System.Drawing.Point(357, 86)
        Me.btnCommandsBrowsePostBackup.Name = "btnCommandsBrowsePostBackup"
        Me.btnCommandsBrowsePostBackup.Size = New System.Drawing.Size(58, 23)
        Me.btnCommandsBrowsePostBackup.TabIndex = 5
        Me.btnCommandsBrowsePostBackup.Text = "Browse"
        Me.btnCommandsBrowsePostBackup.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(26, 126)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(264, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Command timeout value (in minutes) before continuing:"
        '
        'nudCommandsTimeout
        '
        Me.nudCommandsTimeout.Location = New System.Drawing.Point(296, 124)
        Me.nudCommandsTimeout.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nudCommandsTimeout.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudCommandsTimeout.Name = "nudCommandsTimeout"
        Me.nudCommandsTimeout.Size = New System.Drawing.Size(60, 20)
        Me.nudCommandsTimeout.TabIndex = 7
        Me.nudCommandsTimeout.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'txtPerformanceThrottling
        '
        Me.txtPerformanceThrottling.Location = New System.Drawing.Point(321, 58)
        Me.txtPerformanceThrottling.Name = "txtPerformanceThrottling"
        Me.txtPerformanceThrottling.ReadOnly = True
        Me.txtPerformanceThrottling.Size = New System.Drawing.Size(32, 20)
        Me.txtPerformanceThrottling.TabIndex = 3
        Me.txtPerformanceThrottling.Text = "100"
        Me.txtPerformanceThrottling.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmSPAdvancedOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(494, 336)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.tcMainTabs)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdvancedOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Backup - Advanced Options"
        Me.tcMainTabs.ResumeLayout(False)
        Me.tpBackup.ResumeLayout(False)
        Me.tpBackup.PerformLayout()
        CType(Me.tbarBackupThrottling, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpImage.ResumeLayout(False)
        Me.tpImage.PerformLayout()
        Me.tpCommands.ResumeLayout(False)
        Me.tpCommands.PerformLayout()
        Me.tpRetention.ResumeLayout(False)
        Me.tpRetention.PerformLayout()
        CType(Me.nudImagesToRetain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCommandsTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tcMainTabs As System.Windows.Forms.TabControl
    Friend WithEvents tpRetention As System.Windows.Forms.TabPage
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rbRetentionDeleteIncremental As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents rbRetentionDeleteBoth As System.Windows.Forms.RadioButton
    Friend WithEvents nudImagesToRetain As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblImagesToRetain As System.Windows.Forms.Label
    Friend WithEvents chkRetentionEnforceBeforeNextFull As System.Windows.Forms.CheckBox
    Friend WithEvents chkRetentionEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents tpBackup As System.Windows.Forms.TabPage
    Friend WithEvents tbarBackupThrottling As System.Windows.Forms.TrackBar
    Friend WithEvents chkBackupReadFailures As System.Windows.Forms.CheckBox
    Friend WithEvents chkBackupMD5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBackupDifferentials As System.Windows.Forms.CheckBox
    Friend WithEvents chkBackupThrottling As System.Windows.Forms.CheckBox
    Friend WithEvents chkBackupFreeSpace As System.Windows.Forms.CheckBox
    Friend WithEvents tpImage As System.Windows.Forms.TabPage
    Friend WithEvents tpCommands As System.Windows.Forms.TabPage
    Friend WithEvents chkImageUnexecutedTask As System.Windows.Forms.CheckBox
    Friend WithEvents chkImageSelfHealing As System.Windows.Forms.CheckBox
    Friend WithEvents chkImageConcurrentExecution As System.Windows.Forms.CheckBox
    Friend WithEvents chkImageWriteCaching As System.Windows.Forms.CheckBox
    Friend WithEvents nudCommandsTimeout As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnCommandsBrowsePostBackup As System.Windows.Forms.Button
    Friend WithEvents btnCommandsBrowsePostSnapshot As System.Windows.Forms.Button
    Friend WithEvents btnCommandsBrowsePreSnapshot As System.Windows.Forms.Button
    Friend WithEvents txtCommandsPostBackup As System.Windows.Forms.TextBox
    Friend WithEvents txtCommandsPostSnapshot As System.Windows.Forms.TextBox
    Friend WithEvents txtCommandsPreSnapshot As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPerformanceThrottling As System.Windows.Forms.TextBox

End Class
