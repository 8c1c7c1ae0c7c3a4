Partial Public Class frmTemplate
    Inherits System.Windows.Forms.Form
    Implements ComponentModel.INotifyPropertyChanged

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTemplate))
        Me.txtCacheDir.Size = New System.Drawing.Size(395, 21)
        Me.txtCacheDir.TabIndex = 0
        Me.txtCacheDir.Tag = ""
        Me.chkCacheDir.AutoSize = True
        Me.chkCacheDir.BackColor = System.Drawing.SystemColors.Control
        Me.chkCacheDir.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCacheDir.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkCacheDir.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkCacheDir.Location = New System.Drawing.Point(521, 2)
        Me.chkCacheDir.Name = "chkCacheDir"
        Me.chkCacheDir.Size = New System.Drawing.Size(64, 21)
        Me.chkCacheDir.TabIndex = 1
        Me.chkCacheDir.Tag = "1"
        Me.chkCacheDir.Text = "Enable"
        Me.chkCacheDir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCacheDir.UseVisualStyleBackColor = False
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label21.Location = New System.Drawing.Point(2, 2)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(124, 21)
        Me.Label21.TabIndex = 1
        Me.Label21.Text = "Cache Directory"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Panel10.Controls.Add(Me.txtTempDir)
        Me.Panel10.Controls.Add(Me.chkTempDir)
        Me.Panel10.Controls.Add(Me.Label22)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(25, 15)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel10.Size = New System.Drawing.Size(587, 25)
        Me.Panel10.TabIndex = 0
        Me.txtTempDir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTempDir.Enabled = False
        Me.txtTempDir.Location = New System.Drawing.Point(126, 2)
        Me.txtTempDir.Name = "txtTempDir"
        Me.txtTempDir.Size = New System.Drawing.Size(395, 21)
        Me.txtTempDir.TabIndex = 0
        Me.txtTempDir.Tag = ""
        Me.chkTempDir.AutoSize = True
        Me.chkTempDir.BackColor = System.Drawing.SystemColors.Control
        Me.chkTempDir.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTempDir.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkTempDir.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkTempDir.Location = New System.Drawing.Point(521, 2)
        Me.chkTempDir.Name = "chkTempDir"
        Me.chkTempDir.Size = New System.Drawing.Size(64, 21)
        Me.chkTempDir.TabIndex = 1
        Me.chkTempDir.Tag = "1"
        Me.chkTempDir.Text = "Enable"
        Me.chkTempDir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTempDir.UseVisualStyleBackColor = False
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label22.Location = New System.Drawing.Point(2, 2)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(124, 21)
        Me.Label22.TabIndex = 1
        Me.Label22.Text = "Temp Directory"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCUpdate.BackColor = System.Drawing.SystemColors.Control
        Me.chkCUpdate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCUpdate.Checked = True
        Me.chkCUpdate.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.chkCUpdate.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkCUpdate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkCUpdate.Location = New System.Drawing.Point(0, 21)
        Me.chkCUpdate.Name = "chkCUpdate"
        Me.chkCUpdate.Size = New System.Drawing.Size(340, 21)
        Me.chkCUpdate.TabIndex = 1
        Me.chkCUpdate.Tag = ""
        Me.chkCUpdate.Text = "Cache External Urls"
        Me.chkCUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCUpdate.ThreeState = True
        Me.chkCUpdate.UseVisualStyleBackColor = False
        Me.chkCApps.BackColor = System.Drawing.SystemColors.Control
        Me.chkCApps.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCApps.Checked = True
        Me.chkCApps.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.chkCApps.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkCApps.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkCApps.Location = New System.Drawing.Point(0, 42)
        Me.chkCApps.Name = "chkCApps"
        Me.chkCApps.Size = New System.Drawing.Size(340, 21)
        Me.chkCApps.TabIndex = 2
        Me.chkCApps.Tag = ""
        Me.chkCApps.Text = "Cache EvvaLin Server Downloads"
        Me.chkCApps.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCApps.ThreeState = True
        Me.chkCApps.UseVisualStyleBackColor = False
        Me.chkCPatch.BackColor = System.Drawing.SystemColors.Control
        Me.chkCPatch.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCPatch.Checked = True
        Me.chkCPatch.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.chkCPatch.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkCPatch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkCPatch.Location = New System.Drawing.Point(0, 0)
        Me.chkCPatch.Name = "chkCPatch"
        Me.chkCPatch.Size = New System.Drawing.Size(340, 21)
        Me.chkCPatch.TabIndex = 0
        Me.chkCPatch.Tag = ""
        Me.chkCPatch.Text = "Cache Windows Updates"
        Me.chkCPatch.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCPatch.ThreeState = True
        Me.chkCPatch.UseVisualStyleBackColor = False
        Me.chkAllowVNC.BackColor = System.Drawing.SystemColors.Control
        Me.chkAllowVNC.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAllowVNC.Checked = True
        Me.chkAllowVNC.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.chkAllowVNC.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkAllowVNC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAllowVNC.Location = New System.Drawing.Point(410, 2)
        Me.chkAllowVNC.Name = "chkAllowVNC"
        Me.chkAllowVNC.Size = New System.Drawing.Size(175, 21)
        Me.chkAllowVNC.TabIndex = 1
        Me.chkAllowVNC.Tag = ""
        Me.chkAllowVNC.Text = "Allow User to Disable VNC"
        Me.chkAllowVNC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAllowVNC.ThreeState = True
        Me.chkAllowVNC.UseVisualStyleBackColor = False
        Me.Panel11.Controls.Add(Me.cbxVNCMode)
        Me.Panel11.Controls.Add(Me.chkVNCMode)
        Me.Panel11.Controls.Add(Me.Label24)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(25, 65)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel11.Size = New System.Drawing.Size(587, 25)
        Me.Panel11.TabIndex = 1
        Me.cbxVNCMode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxVNCMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxVNCMode.Enabled = False
        Me.cbxVNCMode.Items.AddRange(New Object() {"Silent", "Ask", "Ask then Allow", "Ask then Deny", "Deny"})
        Me.cbxVNCMode.Location = New System.Drawing.Point(126, 2)
        Me.cbxVNCMode.Name = "cbxVNCMode"
        Me.cbxVNCMode.Size = New System.Drawing.Size(395, 21)
        Me.cbxVNCMode.TabIndex = 0
        Me.cbxVNCMode.Tag = ""
        Me.chkVNCMode.AutoSize = True
        Me.chkVNCMode.BackColor = System.Drawing.SystemColors.Control
        Me.chkVNCMode.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVNCMode.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkVNCMode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkVNCMode.Location = New System.Drawing.Point(521, 2)
        Me.chkVNCMode.Name = "chkVNCMode"
        Me.chkVNCMode.Size = New System.Drawing.Size(64, 21)
        Me.chkVNCMode.TabIndex = 1
        Me.chkVNCMode.Tag = "1"
        Me.chkVNCMode.Text = "Enable"
        Me.chkVNCMode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVNCMode.UseVisualStyleBackColor = False
        Me.Label24.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label24.Location = New System.Drawing.Point(2, 2)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(124, 21)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "VNC Mode"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Panel12.Controls.Add(Me.cbxReboot)
        Me.Panel12.Controls.Add(Me.chkReboot)
        Me.Panel12.Controls.Add(Me.Label26)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(25, 15)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel12.Size = New System.Drawing.Size(587, 25)
        Me.Panel12.TabIndex = 0
        Me.cbxReboot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxReboot.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxReboot.Enabled = False
        Me.cbxReboot.Items.AddRange(New Object() {"Now", "Ask", "Ask then Allow", "Ask then Deny"})
        Me.cbxReboot.Location = New System.Drawing.Point(126, 2)
        Me.cbxReboot.Name = "cbxReboot"
        Me.cbxReboot.Size = New System.Drawing.Size(395, 21)
        Me.cbxReboot.TabIndex = 0
        Me.cbxReboot.Tag = ""
        Me.chkReboot.AutoSize = True
        Me.chkReboot.BackColor = System.Drawing.SystemColors.Control
        Me.chkReboot.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkReboot.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkReboot.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkReboot.Location = New System.Drawing.Point(521, 2)
        Me.chkReboot.Name = "chkReboot"
        Me.chkReboot.Size = New System.Drawing.Size(64, 21)
        Me.chkReboot.TabIndex = 1
        Me.chkReboot.Tag = "1"
        Me.chkReboot.Text = "Enable"
        Me.chkReboot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkReboot.UseVisualStyleBackColor = False
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label26.Location = New System.Drawing.Point(2, 2)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(124, 21)
        Me.Label26.TabIndex = 0
        Me.Label26.Text = "Reboot Mode"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Panel13.Controls.Add(Me.cbxSchedule)
        Me.Panel13.Controls.Add(Me.Label29)
        Me.Panel13.Controls.Add(Me.btnNewSched)
        Me.Panel13.Controls.Add(Me.Label27)
        Me.Panel13.Controls.Add(Me.Label28)
        Me.Panel13.Controls.Add(Me.btnEditSched)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(25, 15)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel13.Size = New System.Drawing.Size(587, 25)
        Me.Panel13.TabIndex = 0
        Me.cbxSchedule.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxSchedule.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSchedule.Location = New System.Drawing.Point(126, 2)
        Me.cbxSchedule.Name = "cbxSchedule"
        Me.cbxSchedule.Size = New System.Drawing.Size(299, 21)
        Me.cbxSchedule.TabIndex = 0
        Me.cbxSchedule.Tag = ""
        Me.Label29.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label29.Location = New System.Drawing.Point(425, 2)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(5, 21)
        Me.Label29.TabIndex = 5
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btnNewSched.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNewSched.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNewSched.Location = New System.Drawing.Point(430, 2)
        Me.btnNewSched.Name = "btnNewSched"
        Me.btnNewSched.Size = New System.Drawing.Size(75, 21)
        Me.btnNewSched.TabIndex = 1
        Me.btnNewSched.Text = "New"
        Me.Label27.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label27.Location = New System.Drawing.Point(505, 2)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(5, 21)
        Me.Label27.TabIndex = 2
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Label28.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label28.Location = New System.Drawing.Point(2, 2)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(124, 21)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Schedule"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditSched.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEditSched.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnEditSched.Location = New System.Drawing.Point(510, 2)
        Me.btnEditSched.Name = "btnEditSched"
        Me.btnEditSched.Size = New System.Drawing.Size(75, 21)
        Me.btnEditSched.TabIndex = 2
        Me.btnEditSched.Text = "Edit"
        Me.Panel14.Controls.Add(Me.txtHelp)
        Me.Panel14.Controls.Add(Me.chkHelp)
        Me.Panel14.Controls.Add(Me.Label31)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(25, 15)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel14.Size = New System.Drawing.Size(587, 25)
        Me.Panel14.TabIndex = 0
        Me.txtHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtHelp.Enabled = False
        Me.txtHelp.Location = New System.Drawing.Point(126, 2)
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.Size = New System.Drawing.Size(395, 21)
        Me.txtHelp.TabIndex = 0
        Me.txtHelp.Tag = ""
        Me.chkHelp.AutoSize = True
        Me.chkHelp.BackColor = System.Drawing.SystemColors.Control
        Me.chkHelp.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkHelp.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkHelp.Location = New System.Drawing.Point(521, 2)
        Me.chkHelp.Name = "chkHelp"
        Me.chkHelp.Size = New System.Drawing.Size(64, 21)
        Me.chkHelp.TabIndex = 1
        Me.chkHelp.Tag = "1"
        Me.chkHelp.Text = "Enable"
        Me.chkHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkHelp.UseVisualStyleBackColor = False
        Me.Label31.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label31.Location = New System.Drawing.Point(2, 2)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(124, 21)
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "Help URL"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowHelp.BackColor = System.Drawing.SystemColors.Control
        Me.chkShowHelp.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShowHelp.Checked = True
        Me.chkShowHelp.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.chkShowHelp.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkShowHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkShowHelp.Location = New System.Drawing.Point(435, 2)
        Me.chkShowHelp.Name = "chkShowHelp"
        Me.chkShowHelp.Size = New System.Drawing.Size(150, 21)
        Me.chkShowHelp.TabIndex = 1
        Me.chkShowHelp.Tag = ""
        Me.chkShowHelp.Text = "Show Help Menu"
        Me.chkShowHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShowHelp.ThreeState = True
        Me.chkShowHelp.UseVisualStyleBackColor = False
        Me.Panel16.Controls.Add(Me.txtSupport)
        Me.Panel16.Controls.Add(Me.chkSupport)
        Me.Panel16.Controls.Add(Me.Label32)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(25, 157)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel16.Size = New System.Drawing.Size(587, 25)
        Me.Panel16.TabIndex = 4
        Me.txtSupport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSupport.Enabled = False
        Me.txtSupport.Location = New System.Drawing.Point(126, 2)
        Me.txtSupport.Name = "txtSupport"
        Me.txtSupport.Size = New System.Drawing.Size(395, 21)
        Me.txtSupport.TabIndex = 0
        Me.txtSupport.Tag = ""
        Me.chkSupport.AutoSize = True
        Me.chkSupport.BackColor = System.Drawing.SystemColors.Control
        Me.chkSupport.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSupport.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkSupport.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSupport.Location = New System.Drawing.Point(521, 2)
        Me.chkSupport.Name = "chkSupport"
        Me.chkSupport.Size = New System.Drawing.Size(64, 21)
        Me.chkSupport.TabIndex = 1
        Me.chkSupport.Tag = "1"
        Me.chkSupport.Text = "Enable"
        Me.chkSupport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSupport.UseVisualStyleBackColor = False
        Me.Label32.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label32.Location = New System.Drawing.Point(2, 2)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(124, 21)
        Me.Label32.TabIndex = 0
        Me.Label32.Text = "Ticket URL Override"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowSupport.BackColor = System.Drawing.SystemColors.Control
        Me.chkShowSupport.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShowSupport.Checked = True
        Me.chkShowSupport.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.chkShowSupport.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkShowSupport.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkShowSupport.Location = New System.Drawing.Point(0, 0)
        Me.chkShowSupport.Name = "chkShowSupport"
        Me.chkShowSupport.Size = New System.Drawing.Size(334, 21)
        Me.chkShowSupport.TabIndex = 0
        Me.chkShowSupport.Tag = ""
        Me.chkShowSupport.Text = "Show Service Ticket Menu"
        Me.chkShowSupport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShowSupport.ThreeState = True
        Me.chkShowSupport.UseVisualStyleBackColor = False
        Me.Panel17.Controls.Add(Me.txtCustom)
        Me.Panel17.Controls.Add(Me.chkCustom)
        Me.Panel17.Controls.Add(Me.Label37)
        Me.Panel17.Controls.Add(Me.txtCustomMenu)
        Me.Panel17.Controls.Add(Me.Label33)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(25, 40)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel17.Size = New System.Drawing.Size(587, 25)
        Me.Panel17.TabIndex = 1
        Me.txtCustom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCustom.Enabled = False
        Me.txtCustom.Location = New System.Drawing.Point(222, 2)
        Me.txtCustom.Name = "txtCustom"
        Me.txtCustom.Size = New System.Drawing.Size(299, 21)
        Me.txtCustom.TabIndex = 1
        Me.txtCustom.Tag = ""
        Me.chkCustom.AutoSize = True
        Me.chkCustom.BackColor = System.Drawing.SystemColors.Control
        Me.chkCustom.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCustom.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkCustom.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkCustom.Location = New System.Drawing.Point(521, 2)
        Me.chkCustom.Name = "chkCustom"
        Me.chkCustom.Size = New System.Drawing.Size(64, 21)
        Me.chkCustom.TabIndex = 2
        Me.chkCustom.Tag = "1"
        Me.chkCustom.Text = "Enable"
        Me.chkCustom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCustom.UseVisualStyleBackColor = False
        Me.Label37.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label37.Enabled = False
        Me.Label37.Location = New System.Drawing.Point(185, 2)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(37, 21)
        Me.Label37.TabIndex = 4
        Me.Label37.Text = "URL"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtCustomMenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtCustomMenu.Enabled = False
        Me.txtCustomMenu.Location = New System.Drawing.Point(126, 2)
        Me.txtCustomMenu.Name = "txtCustomMenu"
        Me.txtCustomMenu.Size = New System.Drawing.Size(59, 21)
        Me.txtCustomMenu.TabIndex = 0
        Me.txtCustomMenu.Tag = ""
        Me.Label33.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label33.Location = New System.Drawing.Point(2, 2)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(124, 21)
        Me.Label33.TabIndex = 0
        Me.Label33.Text = "Custom Menu"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowCustom.BackColor = System.Drawing.SystemColors.Control
        Me.chkShowCustom.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShowCustom.Checked = True
        Me.chkShowCustom.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.chkShowCustom.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkShowCustom.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkShowCustom.Location = New System.Drawing.Point(285, 2)
        Me.chkShowCustom.Name = "chkShowCustom"
        Me.chkShowCustom.Padding = New System.Windows.Forms.Padding(2)
        Me.chkShowCustom.Size = New System.Drawing.Size(150, 21)
        Me.chkShowCustom.TabIndex = 0
        Me.chkShowCustom.Tag = ""
        Me.chkShowCustom.Text = "Show Custom Menu"
        Me.chkShowCustom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShowCustom.ThreeState = True
        Me.chkShowCustom.UseVisualStyleBackColor = False
        Me.Panel18.Controls.Add(Me.txtTrayText)
        Me.Panel18.Controls.Add(Me.chkTrayText)
        Me.Panel18.Controls.Add(Me.Label34)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(25, 15)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel18.Size = New System.Drawing.Size(587, 25)
        Me.Panel18.TabIndex = 0
        Me.txtTrayText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTrayText.Enabled = False
        Me.txtTrayText.Location = New System.Drawing.Point(126, 2)
        Me.txtTrayText.Name = "txtTrayText"
        Me.txtTrayText.Size = New System.Drawing.Size(395, 21)
        Me.txtTrayText.TabIndex = 0
        Me.txtTrayText.Tag = ""
        Me.chkTrayText.AutoSize = True
        Me.chkTrayText.BackColor = System.Drawing.SystemColors.Control
        Me.chkTrayText.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTrayText.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkTrayText.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkTrayText.Location = New System.Drawing.Point(521, 2)
        Me.chkTrayText.Name = "chkTrayText"
        Me.chkTrayText.Size = New System.Drawing.Size(64, 21)
        Me.chkTrayText.TabIndex = 1
        Me.chkTrayText.Tag = "1"
        Me.chkTrayText.Text = "Enable"
        Me.chkTrayText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTrayText.UseVisualStyleBackColor = False
        Me.Label34.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label34.Location = New System.Drawing.Point(2, 2)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(124, 21)
        Me.Label34.TabIndex = 0
        Me.Label34.Text = "Tray Text"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pbxTray.ContextMenu = Me.cmUserGroups
        Me.pbxTray.Dock = System.Windows.Forms.DockStyle.Left
        Me.pbxTray.Enabled = False
        Me.pbxTray.Image = CType(resources.GetObject("pbxTray.Image"), System.Drawing.Image)
        Me.pbxTray.Location = New System.Drawing.Point(126, 2)
        Me.pbxTray.Name = "pbxTray"
        Me.pbxTray.Size = New System.Drawing.Size(21, 21)
        Me.pbxTray.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbxTray.TabIndex = 3
        Me.pbxTray.TabStop = False
        Me.chkShowTray.BackColor = System.Drawing.SystemColors.Control
        Me.chkShowTray.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShowTray.Checked = True
        Me.chkShowTray.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.chkShowTray.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkShowTray.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkShowTray.Location = New System.Drawing.Point(0, 0)
        Me.chkShowTray.Name = "chkShowTray"
        Me.chkShowTray.Size = New System.Drawing.Size(358, 21)
        Me.chkShowTray.TabIndex = 0
        Me.chkShowTray.Tag = ""
        Me.chkShowTray.Text = "Show Icon on the Tray"
        Me.chkShowTray.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShowTray.ThreeState = True
        Me.chkShowTray.UseVisualStyleBackColor = False
        Me.Panel19.Controls.Add(Me.txtAddRem)
        Me.Panel19.Controls.Add(Me.chkAddRem)
        Me.Panel19.Controls.Add(Me.Label36)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(25, 40)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel19.Size = New System.Drawing.Size(587, 25)
        Me.Panel19.TabIndex = 1
        Me.txtAddRem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAddRem.Enabled = False
        Me.txtAddRem.Location = New System.Drawing.Point(126, 2)
        Me.txtAddRem.Name = "txtAddRem"
        Me.txtAddRem.Size = New System.Drawing.Size(395, 21)
        Me.txtAddRem.TabIndex = 0
        Me.txtAddRem.Tag = ""
        Me.chkAddRem.AutoSize = True
        Me.chkAddRem.BackColor = System.Drawing.SystemColors.Control
        Me.chkAddRem.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAddRem.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkAddRem.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAddRem.Location = New System.Drawing.Point(521, 2)
        Me.chkAddRem.Name = "chkAddRem"
        Me.chkAddRem.Size = New System.Drawing.Size(64, 21)
        Me.chkAddRem.TabIndex = 1
        Me.chkAddRem.Tag = "1"
        Me.chkAddRem.Text = "Enable"
        Me.chkAddRem.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAddRem.UseVisualStyleBackColor = False
        Me.Label36.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label36.Location = New System.Drawing.Point(2, 2)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(124, 21)
        Me.Label36.TabIndex = 0
        Me.Label36.Text = "Service Display Name"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Panel24.Controls.Add(Me.txtNASDrive)
        Me.Panel24.Controls.Add(Me.chkNASDrive)
        Me.Panel24.Controls.Add(Me.Label41)
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(25, 90)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel24.Size = New System.Drawing.Size(587, 25)
        Me.Panel24.TabIndex = 3
        Me.txtNASDrive.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNASDrive.Enabled = False
        Me.txtNASDrive.Location = New System.Drawing.Point(126, 2)
        Me.txtNASDrive.Name = "txtNASDrive"
        Me.txtNASDrive.Size = New System.Drawing.Size(395, 21)
        Me.txtNASDrive.TabIndex = 0
        Me.txtNASDrive.Tag = ""
        Me.chkNASDrive.AutoSize = True
        Me.chkNASDrive.BackColor = System.Drawing.SystemColors.Control
        Me.chkNASDrive.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkNASDrive.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkNASDrive.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkNASDrive.Location = New System.Drawing.Point(521, 2)
        Me.chkNASDrive.Name = "chkNASDrive"
        Me.chkNASDrive.Size = New System.Drawing.Size(64, 21)
        Me.chkNASDrive.TabIndex = 1
        Me.chkNASDrive.Tag = "1"
        Me.chkNASDrive.Text = "Enable"
        Me.chkNASDrive.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkNASDrive.UseVisualStyleBackColor = False
        Me.Label41.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label41.Location = New System.Drawing.Point(2, 2)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(124, 21)
        Me.Label41.TabIndex = 0
        Me.Label41.Text = "NAS Drive"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Panel23.Controls.Add(Me.txtBackupPass)
        Me.Panel23.Controls.Add(Me.chkBackupPass)
        Me.Panel23.Controls.Add(Me.Label38)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel23.Location = New System.Drawing.Point(25, 65)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel23.Size = New System.Drawing.Size(587, 25)
        Me.Panel23.TabIndex = 2
        Me.txtBackupPass.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBackupPass.Enabled = False
        Me.txtBackupPass.Location = New System.Drawing.Point(126, 2)
        Me.txtBackupPass.Name = "txtBackupPass"
        Me.txtBackupPass.Size = New System.Drawing.Size(395, 21)
        Me.txtBackupPass.TabIndex = 0
        Me.txtBackupPass.Tag = ""
        Me.chkBackupPass.AutoSize = True
        Me.chkBackupPass.BackColor = System.Drawing.SystemColors.Control
        Me.chkBackupPass.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBackupPass.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkBackupPass.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkBackupPass.Location = New System.Drawing.Point(521, 2)
        Me.chkBackupPass.Name = "chkBackupPass"
        Me.chkBackupPass.Size = New System.Drawing.Size(64, 21)
        Me.chkBackupPass.TabIndex = 1
        Me.chkBackupPass.Tag = "1"
        Me.chkBackupPass.Text = "Enable"
        Me.chkBackupPass.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBackupPass.UseVisualStyleBackColor = False
        Me.Label38.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label38.Location = New System.Drawing.Point(2, 2)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(124, 21)
        Me.Label38.TabIndex = 0
        Me.Label38.Text = "Password"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Panel22.Controls.Add(Me.txtBackupUser)
        Me.Panel22.Controls.Add(Me.chkBackupUser)
        Me.Panel22.Controls.Add(Me.Label25)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(25, 40)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel22.Size = New System.Drawing.Size(587, 25)
        Me.Panel22.TabIndex = 1
        Me.txtBackupUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBackupUser.Enabled = False
        Me.txtBackupUser.Location = New System.Drawing.Point(126, 2)
        Me.txtBackupUser.Name = "txtBackupUser"
        Me.txtBackupUser.Size = New System.Drawing.Size(395, 21)
        Me.txtBackupUser.TabIndex = 0
        Me.txtBackupUser.Tag = ""
        Me.chkBackupUser.AutoSize = True
        Me.chkBackupUser.BackColor = System.Drawing.SystemColors.Control
        Me.chkBackupUser.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBackupUser.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkBackupUser.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkBackupUser.Location = New System.Drawing.Point(521, 2)
        Me.chkBackupUser.Name = "chkBackupUser"
        Me.chkBackupUser.Size = New System.Drawing.Size(64, 21)
        Me.chkBackupUser.TabIndex = 1
        Me.chkBackupUser.Tag = "1"
        Me.chkBackupUser.Text = "Enable"
        Me.chkBackupUser.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBackupUser.UseVisualStyleBackColor = False
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label25.Location = New System.Drawing.Point(2, 2)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(124, 21)
        Me.Label25.TabIndex = 0
        Me.Label25.Text = "Username"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Panel21.Controls.Add(Me.txtBackupSvr)
        Me.Panel21.Controls.Add(Me.chkBackupSvr)
        Me.Panel21.Controls.Add(Me.Label23)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(25, 15)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel21.Size = New System.Drawing.Size(587, 25)
        Me.Panel21.TabIndex = 0
        Me.txtBackupSvr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBackupSvr.Enabled = False
        Me.txtBackupSvr.Location = New System.Drawing.Point(126, 2)
        Me.txtBackupSvr.Name = "txtBackupSvr"
        Me.txtBackupSvr.Size = New System.Drawing.Size(395, 21)
        Me.txtBackupSvr.TabIndex = 0
        Me.txtBackupSvr.Tag = ""
        Me.chkBackupSvr.AutoSize = True
        Me.chkBackupSvr.BackColor = System.Drawing.SystemColors.Control
        Me.chkBackupSvr.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBackupSvr.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkBackupSvr.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkBackupSvr.Location = New System.Drawing.Point(521, 2)
        Me.chkBackupSvr.Name = "chkBackupSvr"
        Me.chkBackupSvr.Size = New System.Drawing.Size(64, 21)
        Me.chkBackupSvr.TabIndex = 1
        Me.chkBackupSvr.Tag = "1"
        Me.chkBackupSvr.Text = "Enable"
        Me.chkBackupSvr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBackupSvr.UseVisualStyleBackColor = False
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label23.Location = New System.Drawing.Point(2, 2)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(124, 21)
        Me.Label23.TabIndex = 0
        Me.Label23.Tag = "txtBackupSvr"
        Me.Label23.Text = "Backup Server "
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tabMain.Controls.Add(Me.TabPage2)
        Me.tabMain.Controls.Add(Me.TabPage7)
        Me.tabMain.Controls.Add(Me.TabPage1)
        Me.tabMain.Controls.Add(Me.TabPage8)
        Me.tabMain.Controls.Add(Me.TabPage4)
        Me.tabMain.Controls.Add(Me.TabPage5)
        Me.tabMain.Controls.Add(Me.TabPage9)
        Me.tabMain.Controls.Add(Me.TabPage11)
        Me.tabMain.Controls.Add(Me.TabPage10)
        Me.tabMain.Controls.Add(Me.TabPage12)
        Me.tabMain.Controls.Add(Me.TabPage3)
        Me.tabMain.Controls.Add(Me.TabPage6)
        Me.tabMain.Controls.Add(Me.TabPageProperties)
        Me.tabMain.Controls.Add(Me.TabPage13)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.ImageList = Me.imglistTemplate
        Me.tabMain.Location = New System.Drawing.Point(5, 46)
        Me.tabMain.Multiline = True
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(670, 322)
        Me.tabMain.TabIndex = 0
        Me.tabMain.Tag = "1"
        Me.TabPage2.BackColor = System.Drawing.Color.Transparent
        Me.TabPage2.Controls.Add(Me.Panel72)
        Me.TabPage2.Controls.Add(Me.Panel71)
        Me.TabPage2.Controls.Add(Me.chkDebug)
        Me.TabPage2.Controls.Add(Me.Panel63)
        Me.TabPage2.Controls.Add(Me.Panel3)
        Me.TabPage2.Controls.Add(Me.Panel49)
        Me.TabPage2.Controls.Add(Me.Panel50)
        Me.TabPage2.Controls.Add(Me.Panel4)
        Me.TabPage2.Location = New System.Drawing.Point(4, 42)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(25, 15, 50, 15)
        Me.TabPage2.Size = New System.Drawing.Size(662, 276)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Agent Settings"
        Me.TabPage2.UseVisualStyleBackColor = True
        Me.Panel72.Controls.Add(Me.HeartbeatIntervalTextBox)
        Me.Panel72.Controls.Add(Me.Label78)
        Me.Panel72.Controls.Add(Me.HeartbeatTurnOnCheckBox)
        Me.Panel72.Controls.Add(Me.Label77)
        Me.Panel72.Controls.Add(Me.HeartbeatSettingsCheckBox)
        Me.Panel72.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel72.Location = New System.Drawing.Point(25, 191)
        Me.Panel72.Name = "Panel72"
        Me.Panel72.Padding = New System.Windows.Forms.Padding(2, 5, 2, 2)
        Me.Panel72.Size = New System.Drawing.Size(587, 35)
        Me.Panel72.TabIndex = 6
        Me.HeartbeatIntervalTextBox.Enabled = False
        Me.HeartbeatIntervalTextBox.Location = New System.Drawing.Point(402, 4)
        Me.HeartbeatIntervalTextBox.Name = "HeartbeatIntervalTextBox"
        Me.HeartbeatIntervalTextBox.Size = New System.Drawing.Size(63, 21)
        Me.HeartbeatIntervalTextBox.TabIndex = 7
        Me.HeartbeatIntervalTextBox.Text = "5"
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(292, 7)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(95, 13)
        Me.Label78.TabIndex = 6
        Me.Label78.Text = "Interval (seconds)"
        Me.HeartbeatTurnOnCheckBox.BackColor = System.Drawing.SystemColors.Control
        Me.HeartbeatTurnOnCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.HeartbeatTurnOnCheckBox.Enabled = False
        Me.HeartbeatTurnOnCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.HeartbeatTurnOnCheckBox.Location = New System.Drawing.Point(153, 2)
        Me.HeartbeatTurnOnCheckBox.Name = "HeartbeatTurnOnCheckBox"
        Me.HeartbeatTurnOnCheckBox.Size = New System.Drawing.Size(118, 21)
        Me.HeartbeatTurnOnCheckBox.TabIndex = 5
        Me.HeartbeatTurnOnCheckBox.Tag = ""
        Me.HeartbeatTurnOnCheckBox.Text = "Turn On Heartbeat"
        Me.HeartbeatTurnOnCheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.HeartbeatTurnOnCheckBox.UseVisualStyleBackColor = False
        Me.Label77.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label77.Location = New System.Drawing.Point(2, 5)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(151, 28)
        Me.Label77.TabIndex = 4
        Me.Label77.Text = "Enhanced Heartbeat"
        Me.HeartbeatSettingsCheckBox.AutoSize = True
        Me.HeartbeatSettingsCheckBox.BackColor = System.Drawing.SystemColors.Control
        Me.HeartbeatSettingsCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.HeartbeatSettingsCheckBox.Dock = System.Windows.Forms.DockStyle.Right
        Me.HeartbeatSettingsCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.HeartbeatSettingsCheckBox.Location = New System.Drawing.Point(521, 5)
        Me.HeartbeatSettingsCheckBox.Name = "HeartbeatSettingsCheckBox"
        Me.HeartbeatSettingsCheckBox.Size = New System.Drawing.Size(64, 28)
        Me.HeartbeatSettingsCheckBox.TabIndex = 3
        Me.HeartbeatSettingsCheckBox.Tag = "1"
        Me.HeartbeatSettingsCheckBox.Text = "Enable"
        Me.HeartbeatSettingsCheckBox.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.HeartbeatSettingsCheckBox.UseVisualStyleBackColor = False
        Me.Panel71.Controls.Add(Me.DefaultEvvaLinLanguagePackCombo)
        Me.Panel71.Controls.Add(Me.DefaultEvvaLinLanguagePackEnabledCheckBox)
        Me.Panel71.Controls.Add(Me.DefaultEvvaLinLanguagePackLabel)
        Me.Panel71.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel71.Location = New System.Drawing.Point(25, 166)
        Me.Panel71.Name = "Panel71"
        Me.Panel71.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel71.Size = New System.Drawing.Size(587, 25)
        Me.Panel71.TabIndex = 5
        Me.DefaultEvvaLinLanguagePackCombo.DisplayMember = "DisplayName"
        Me.DefaultEvvaLinLanguagePackCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DefaultEvvaLinLanguagePackCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DefaultEvvaLinLanguagePackCombo.Items.AddRange(New Object() {"Do Nothing", "Enable Windows Update Defaults", "Set to Download Only", "Disable Windows Update", "Evvalin Mode", "Evvalin Mode - UI Access Disabled"})
        Me.DefaultEvvaLinLanguagePackCombo.Location = New System.Drawing.Point(153, 2)
        Me.DefaultEvvaLinLanguagePackCombo.Name = "DefaultEvvaLinLanguagePackCombo"
        Me.DefaultEvvaLinLanguagePackCombo.Size = New System.Drawing.Size(368, 21)
        Me.DefaultEvvaLinLanguagePackCombo.TabIndex = 4
        Me.DefaultEvvaLinLanguagePackCombo.Tag = ""
        Me.DefaultEvvaLinLanguagePackCombo.ValueMember = "Name"
        Me.DefaultEvvaLinLanguagePackEnabledCheckBox.AutoSize = True
        Me.DefaultEvvaLinLanguagePackEnabledCheckBox.BackColor = System.Drawing.SystemColors.Control
        Me.DefaultEvvaLinLanguagePackEnabledCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DefaultEvvaLinLanguagePackEnabledCheckBox.Dock = System.Windows.Forms.DockStyle.Right
        Me.DefaultEvvaLinLanguagePackEnabledCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.DefaultEvvaLinLanguagePackEnabledCheckBox.Location = New System.Drawing.Point(521, 2)
        Me.DefaultEvvaLinLanguagePackEnabledCheckBox.Name = "DefaultEvvaLinLanguagePackEnabledCheckBox"
        Me.DefaultEvvaLinLanguagePackEnabledCheckBox.Size = New System.Drawing.Size(64, 21)
        Me.DefaultEvvaLinLanguagePackEnabledCheckBox.TabIndex = 3
        Me.DefaultEvvaLinLanguagePackEnabledCheckBox.Tag = "1"
        Me.DefaultEvvaLinLanguagePackEnabledCheckBox.Text = "Enable"
        Me.DefaultEvvaLinLanguagePackEnabledCheckBox.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.DefaultEvvaLinLanguagePackEnabledCheckBox.UseVisualStyleBackColor = False
        Me.DefaultEvvaLinLanguagePackLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.DefaultEvvaLinLanguagePackLabel.Location = New System.Drawing.Point(2, 2)
        Me.DefaultEvvaLinLanguagePackLabel.Name = "DefaultEvvaLinLanguagePackLabel"
        Me.DefaultEvvaLinLanguagePackLabel.Size = New System.Drawing.Size(151, 21)
        Me.DefaultEvvaLinLanguagePackLabel.TabIndex = 0
        Me.DefaultEvvaLinLanguagePackLabel.Text = "Default LT Language Pack"
        Me.DefaultEvvaLinLanguagePackLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Panel63.Controls.Add(Me.ChkSSL16All)
        Me.Panel63.Controls.Add(Me.ChkSSL4Revoke)
        Me.Panel63.Controls.Add(Me.ChkSSL3Name)
        Me.Panel63.Controls.Add(Me.ChkSSL2CA)
        Me.Panel63.Controls.Add(Me.ChkSSL1Expired)
        Me.Panel63.Controls.Add(Me.chkSSLPolicy)
        Me.Panel63.Controls.Add(Me.Label68)
        Me.Panel63.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel63.Location = New System.Drawing.Point(25, 115)
        Me.Panel63.Name = "Panel63"
        Me.Panel63.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel63.Size = New System.Drawing.Size(587, 51)
        Me.Panel63.TabIndex = 4
        Me.ChkSSL16All.BackColor = System.Drawing.SystemColors.Control
        Me.ChkSSL16All.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSSL16All.Enabled = False
        Me.ChkSSL16All.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ChkSSL16All.Location = New System.Drawing.Point(271, 34)
        Me.ChkSSL16All.Name = "ChkSSL16All"
        Me.ChkSSL16All.Size = New System.Drawing.Size(157, 16)
        Me.ChkSSL16All.TabIndex = 7
        Me.ChkSSL16All.Tag = ""
        Me.ChkSSL16All.Text = "Accept All Errors"
        Me.ChkSSL16All.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSSL16All.UseVisualStyleBackColor = False
        Me.ChkSSL4Revoke.BackColor = System.Drawing.SystemColors.Control
        Me.ChkSSL4Revoke.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSSL4Revoke.Enabled = False
        Me.ChkSSL4Revoke.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ChkSSL4Revoke.Location = New System.Drawing.Point(271, 18)
        Me.ChkSSL4Revoke.Name = "ChkSSL4Revoke"
        Me.ChkSSL4Revoke.Size = New System.Drawing.Size(157, 16)
        Me.ChkSSL4Revoke.TabIndex = 6
        Me.ChkSSL4Revoke.Tag = ""
        Me.ChkSSL4Revoke.Text = "Accept Revoked Certs"
        Me.ChkSSL4Revoke.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSSL4Revoke.UseVisualStyleBackColor = False
        Me.ChkSSL3Name.BackColor = System.Drawing.SystemColors.Control
        Me.ChkSSL3Name.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSSL3Name.Enabled = False
        Me.ChkSSL3Name.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ChkSSL3Name.Location = New System.Drawing.Point(271, -1)
        Me.ChkSSL3Name.Name = "ChkSSL3Name"
        Me.ChkSSL3Name.Size = New System.Drawing.Size(157, 21)
        Me.ChkSSL3Name.TabIndex = 5
        Me.ChkSSL3Name.Tag = ""
        Me.ChkSSL3Name.Text = "Accept Mismatch Names"
        Me.ChkSSL3Name.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSSL3Name.UseVisualStyleBackColor = False
    End Sub

End Class
