Partial Public Class frmTemplate
    Inherits System.Windows.Forms.Form
    Implements System.ComponentModel.INotifyPropertyChanged

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()

        'ChkSSL2CA
        Me.ChkSSL2CA.BackColor = System.Drawing.SystemColors.Control
        Me.ChkSSL2CA.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSSL2CA.Enabled = False
        Me.ChkSSL2CA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ChkSSL2CA.Location = New System.Drawing.Point(91, 18)
        Me.ChkSSL2CA.Name = "ChkSSL2CA"
        Me.ChkSSL2CA.Size = New System.Drawing.Size(180, 16)
        Me.ChkSSL2CA.TabIndex = 4
        Me.ChkSSL2CA.Tag = ""
        Me.ChkSSL2CA.Text = "Accept Untrusted CA"
        Me.ChkSSL2CA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSSL2CA.UseVisualStyleBackColor = False
        'ChkSSL1Expired
        Me.ChkSSL1Expired.BackColor = System.Drawing.SystemColors.Control
        Me.ChkSSL1Expired.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSSL1Expired.Enabled = False
        Me.ChkSSL1Expired.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ChkSSL1Expired.Location = New System.Drawing.Point(91, -1)
        Me.ChkSSL1Expired.Name = "ChkSSL1Expired"
        Me.ChkSSL1Expired.Size = New System.Drawing.Size(180, 21)
        Me.ChkSSL1Expired.TabIndex = 3
        Me.ChkSSL1Expired.Tag = ""
        Me.ChkSSL1Expired.Text = "Accept Expired Certs"
        Me.ChkSSL1Expired.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSSL1Expired.UseVisualStyleBackColor = False
        'chkSSLPolicy
        Me.chkSSLPolicy.AutoSize = True
        Me.chkSSLPolicy.BackColor = System.Drawing.SystemColors.Control
        Me.chkSSLPolicy.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSSLPolicy.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkSSLPolicy.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSSLPolicy.Location = New System.Drawing.Point(521, 2)
        Me.chkSSLPolicy.Name = "chkSSLPolicy"
        Me.chkSSLPolicy.Size = New System.Drawing.Size(64, 47)
        Me.chkSSLPolicy.TabIndex = 1
        Me.chkSSLPolicy.Tag = "1"
        Me.chkSSLPolicy.Text = "Enable"
        Me.chkSSLPolicy.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.chkSSLPolicy.UseVisualStyleBackColor = False
        'Label68
        Me.Label68.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label68.Location = New System.Drawing.Point(2, 2)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(151, 47)
        Me.Label68.TabIndex = 1
        Me.Label68.Text = "SSL Policy"
        'Panel49
        Me.Panel49.Controls.Add(Me.cbxWindowsUpdateMode)
        Me.Panel49.Controls.Add(Me.chkWindowsUpdateMode)
        Me.Panel49.Controls.Add(Me.Label65)
        Me.Panel49.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel49.Location = New System.Drawing.Point(25, 65)
        Me.Panel49.Name = "Panel49"
        Me.Panel49.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel49.Size = New System.Drawing.Size(587, 25)
        Me.Panel49.TabIndex = 2
        'cbxWindowsUpdateMode
        Me.cbxWindowsUpdateMode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxWindowsUpdateMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxWindowsUpdateMode.Enabled = False
        Me.cbxWindowsUpdateMode.Items.AddRange(New Object() {"Do Nothing", "Enable Windows Update Defaults", "Set to Download Only", "Disable Windows Update", "Managed Mode", "Managed Mode - UI Access Disabled"})
        Me.cbxWindowsUpdateMode.Location = New System.Drawing.Point(153, 2)
        Me.cbxWindowsUpdateMode.Name = "cbxWindowsUpdateMode"
        Me.cbxWindowsUpdateMode.Size = New System.Drawing.Size(368, 21)
        Me.cbxWindowsUpdateMode.TabIndex = 0
        Me.cbxWindowsUpdateMode.Tag = ""
        'chkWindowsUpdateMode
        Me.chkWindowsUpdateMode.AutoSize = True
        Me.chkWindowsUpdateMode.BackColor = System.Drawing.SystemColors.Control
        Me.chkWindowsUpdateMode.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkWindowsUpdateMode.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkWindowsUpdateMode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkWindowsUpdateMode.Location = New System.Drawing.Point(521, 2)
        Me.chkWindowsUpdateMode.Name = "chkWindowsUpdateMode"
        Me.chkWindowsUpdateMode.Size = New System.Drawing.Size(64, 21)
        Me.chkWindowsUpdateMode.TabIndex = 1
        Me.chkWindowsUpdateMode.Tag = "1"
        Me.chkWindowsUpdateMode.Text = "Enable"
        Me.chkWindowsUpdateMode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkWindowsUpdateMode.UseVisualStyleBackColor = False
        'Label65
        Me.Label65.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label65.Location = New System.Drawing.Point(2, 2)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(151, 21)
        Me.Label65.TabIndex = 0
        Me.Label65.Text = "Windows Update"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Panel50
        Me.Panel50.Controls.Add(Me.cbxEventLogMode)
        Me.Panel50.Controls.Add(Me.chkEventLogMode)
        Me.Panel50.Controls.Add(Me.Label66)
        Me.Panel50.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel50.Location = New System.Drawing.Point(25, 40)
        Me.Panel50.Name = "Panel50"
        Me.Panel50.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel50.Size = New System.Drawing.Size(587, 25)
        Me.Panel50.TabIndex = 1
        'cbxEventLogMode
        Me.cbxEventLogMode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxEventLogMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxEventLogMode.Enabled = False
        Me.cbxEventLogMode.Items.AddRange(New Object() {"Inventory only uses Schedule", "Immediately Send Errors", "Immediately Send Errors & Warnings", "Immediately Send All but Security", "Immediately Send All"})
        Me.cbxEventLogMode.Location = New System.Drawing.Point(153, 2)
        Me.cbxEventLogMode.Name = "cbxEventLogMode"
        Me.cbxEventLogMode.Size = New System.Drawing.Size(368, 21)
        Me.cbxEventLogMode.TabIndex = 0
        Me.cbxEventLogMode.Tag = ""
        'chkEventLogMode
        Me.chkEventLogMode.AutoSize = True
        Me.chkEventLogMode.BackColor = System.Drawing.SystemColors.Control
        Me.chkEventLogMode.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEventLogMode.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkEventLogMode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkEventLogMode.Location = New System.Drawing.Point(521, 2)
        Me.chkEventLogMode.Name = "chkEventLogMode"
        Me.chkEventLogMode.Size = New System.Drawing.Size(64, 21)
        Me.chkEventLogMode.TabIndex = 1
        Me.chkEventLogMode.Tag = "1"
        Me.chkEventLogMode.Text = "Enable"
        Me.chkEventLogMode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEventLogMode.UseVisualStyleBackColor = False
        'Label66
        Me.Label66.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label66.Location = New System.Drawing.Point(2, 2)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(151, 21)
        Me.Label66.TabIndex = 0
        Me.Label66.Text = "Event Log Mode"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TabPage7
        Me.TabPage7.BackColor = System.Drawing.Color.Transparent
        Me.TabPage7.Controls.Add(Me.Panel69)
        Me.TabPage7.Controls.Add(Me.Panel5)
        Me.TabPage7.Controls.Add(Me.Panel7)
        Me.TabPage7.Controls.Add(Me.Panel6)
        Me.TabPage7.Controls.Add(Me.Panel8)
        Me.TabPage7.Controls.Add(Me.Panel13)
        Me.TabPage7.ImageIndex = 0
        Me.TabPage7.Location = New System.Drawing.Point(4, 42)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(25, 15, 50, 15)
        Me.TabPage7.Size = New System.Drawing.Size(662, 276)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "Schedules"
        Me.TabPage7.UseVisualStyleBackColor = True
        'Panel69
        Me.Panel69.Controls.Add(Me.chkPatchReboot)
        Me.Panel69.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel69.Location = New System.Drawing.Point(25, 140)
        Me.Panel69.Name = "Panel69"
        Me.Panel69.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel69.Size = New System.Drawing.Size(587, 41)
        Me.Panel69.TabIndex = 5
        'chkPatchReboot
        Me.chkPatchReboot.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkPatchReboot.Enabled = False
        Me.chkPatchReboot.Location = New System.Drawing.Point(127, 4)
        Me.chkPatchReboot.Name = "chkPatchReboot"
        Me.chkPatchReboot.Size = New System.Drawing.Size(363, 32)
        Me.chkPatchReboot.TabIndex = 0
        Me.chkPatchReboot.Text = "Disable reboot window, issue reboot when patching is complete.  Reboot based on P" & _
            "atch Reboot Mode settings."
        Me.chkPatchReboot.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkPatchReboot.UseVisualStyleBackColor = True
        'TabPage1
        Me.TabPage1.BackColor = System.Drawing.Color.Transparent
        Me.TabPage1.Controls.Add(Me.Panel54)
        Me.TabPage1.Controls.Add(Me.Panel65)
        Me.TabPage1.Controls.Add(Me.Panel64)
        Me.TabPage1.Controls.Add(Me.Panel9)
        Me.TabPage1.Controls.Add(Me.Panel10)
        Me.TabPage1.ImageIndex = 1
        Me.TabPage1.Location = New System.Drawing.Point(4, 42)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(25, 15, 50, 15)
        Me.TabPage1.Size = New System.Drawing.Size(662, 276)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Folders and Cache"
        Me.TabPage1.UseVisualStyleBackColor = True
        'Panel54
        Me.Panel54.Controls.Add(Me.Panel56)
        Me.Panel54.Controls.Add(Me.Panel55)
        Me.Panel54.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel54.Location = New System.Drawing.Point(25, 115)
        Me.Panel54.Name = "Panel54"
        Me.Panel54.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel54.Size = New System.Drawing.Size(587, 67)
        Me.Panel54.TabIndex = 2
        'Panel56
        Me.Panel56.Controls.Add(Me.chkCApps)
        Me.Panel56.Controls.Add(Me.chkCUpdate)
        Me.Panel56.Controls.Add(Me.chkCPatch)
        Me.Panel56.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel56.Location = New System.Drawing.Point(245, 2)
        Me.Panel56.Name = "Panel56"
        Me.Panel56.Size = New System.Drawing.Size(340, 63)
        Me.Panel56.TabIndex = 1
        'Panel55
        Me.Panel55.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel55.Location = New System.Drawing.Point(2, 2)
        Me.Panel55.Name = "Panel55"
        Me.Panel55.Size = New System.Drawing.Size(243, 63)
        Me.Panel55.TabIndex = 0
        'Panel65
        Me.Panel65.Controls.Add(Me.txtCachePassword)
        Me.Panel65.Controls.Add(Me.chkCachePassword)
        Me.Panel65.Controls.Add(Me.Label70)
        Me.Panel65.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel65.Location = New System.Drawing.Point(25, 90)
        Me.Panel65.Name = "Panel65"
        Me.Panel65.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel65.Size = New System.Drawing.Size(587, 25)
        Me.Panel65.TabIndex = 4
        'txtCachePassword
        Me.txtCachePassword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCachePassword.Enabled = False
        Me.txtCachePassword.Location = New System.Drawing.Point(126, 2)
        Me.txtCachePassword.Name = "txtCachePassword"
        Me.txtCachePassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtCachePassword.Size = New System.Drawing.Size(395, 21)
        Me.txtCachePassword.TabIndex = 0
        Me.txtCachePassword.Tag = ""
        'chkCachePassword
        Me.chkCachePassword.AutoSize = True
        Me.chkCachePassword.BackColor = System.Drawing.SystemColors.Control
        Me.chkCachePassword.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCachePassword.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkCachePassword.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkCachePassword.Location = New System.Drawing.Point(521, 2)
        Me.chkCachePassword.Name = "chkCachePassword"
        Me.chkCachePassword.Size = New System.Drawing.Size(64, 21)
        Me.chkCachePassword.TabIndex = 1
        Me.chkCachePassword.Tag = "1"
        Me.chkCachePassword.Text = "Enable"
        Me.chkCachePassword.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCachePassword.UseVisualStyleBackColor = False
        'Label70
        Me.Label70.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label70.Location = New System.Drawing.Point(2, 2)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(124, 21)
        Me.Label70.TabIndex = 1
        Me.Label70.Text = "Cache Password"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Panel64
        Me.Panel64.Controls.Add(Me.txtCacheUsername)
        Me.Panel64.Controls.Add(Me.chkCacheUsername)
        Me.Panel64.Controls.Add(Me.Label69)
        Me.Panel64.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel64.Location = New System.Drawing.Point(25, 65)
        Me.Panel64.Name = "Panel64"
        Me.Panel64.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel64.Size = New System.Drawing.Size(587, 25)
        Me.Panel64.TabIndex = 3
        'txtCacheUsername
        Me.txtCacheUsername.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCacheUsername.Enabled = False
        Me.txtCacheUsername.Location = New System.Drawing.Point(126, 2)
        Me.txtCacheUsername.Name = "txtCacheUsername"
        Me.txtCacheUsername.Size = New System.Drawing.Size(395, 21)
        Me.txtCacheUsername.TabIndex = 0
        Me.txtCacheUsername.Tag = ""
        'chkCacheUsername
        Me.chkCacheUsername.AutoSize = True
        Me.chkCacheUsername.BackColor = System.Drawing.SystemColors.Control
        Me.chkCacheUsername.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCacheUsername.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkCacheUsername.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkCacheUsername.Location = New System.Drawing.Point(521, 2)
        Me.chkCacheUsername.Name = "chkCacheUsername"
        Me.chkCacheUsername.Size = New System.Drawing.Size(64, 21)
        Me.chkCacheUsername.TabIndex = 1
        Me.chkCacheUsername.Tag = "1"
        Me.chkCacheUsername.Text = "Enable"
        Me.chkCacheUsername.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCacheUsername.UseVisualStyleBackColor = False
        'Label69
        Me.Label69.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label69.Location = New System.Drawing.Point(2, 2)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(124, 21)
        Me.Label69.TabIndex = 1
        Me.Label69.Text = "Cache Username"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TabPage8
        Me.TabPage8.BackColor = System.Drawing.Color.Transparent
        Me.TabPage8.Controls.Add(Me.Panel61)
        Me.TabPage8.Controls.Add(Me.Panel62)
        Me.TabPage8.Controls.Add(Me.Panel57)
        Me.TabPage8.Controls.Add(Me.Panel19)
        Me.TabPage8.Controls.Add(Me.Panel18)
        Me.TabPage8.Location = New System.Drawing.Point(4, 42)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(25, 15, 50, 15)
        Me.TabPage8.Size = New System.Drawing.Size(662, 276)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Text = "Branding"
        Me.TabPage8.UseVisualStyleBackColor = True
        'Panel61
        Me.Panel61.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel61.Location = New System.Drawing.Point(25, 136)
        Me.Panel61.Name = "Panel61"
        Me.Panel61.Size = New System.Drawing.Size(587, 32)
        Me.Panel61.TabIndex = 4
        'Panel62
        Me.Panel62.Controls.Add(Me.btnLoadIcon)
        Me.Panel62.Controls.Add(Me.Label35)
        Me.Panel62.Controls.Add(Me.pbxTray)
        Me.Panel62.Controls.Add(Me.chkTrayIcon)
        Me.Panel62.Controls.Add(Me.Label30)
        Me.Panel62.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel62.Location = New System.Drawing.Point(25, 111)
        Me.Panel62.Name = "Panel62"
        Me.Panel62.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel62.Size = New System.Drawing.Size(587, 25)
        Me.Panel62.TabIndex = 3
        'btnLoadIcon
        Me.btnLoadIcon.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnLoadIcon.Enabled = False
        Me.btnLoadIcon.Location = New System.Drawing.Point(152, 2)
        Me.btnLoadIcon.Name = "btnLoadIcon"
        Me.btnLoadIcon.Size = New System.Drawing.Size(75, 21)
        Me.btnLoadIcon.TabIndex = 0
        Me.btnLoadIcon.Text = "Load Icon"
        Me.btnLoadIcon.UseVisualStyleBackColor = True
        'Label35
        Me.Label35.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label35.Location = New System.Drawing.Point(147, 2)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(5, 21)
        Me.Label35.TabIndex = 8
        'chkTrayIcon
        Me.chkTrayIcon.AutoSize = True
        Me.chkTrayIcon.BackColor = System.Drawing.SystemColors.Control
        Me.chkTrayIcon.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTrayIcon.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkTrayIcon.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkTrayIcon.Location = New System.Drawing.Point(521, 2)
        Me.chkTrayIcon.Name = "chkTrayIcon"
        Me.chkTrayIcon.Size = New System.Drawing.Size(64, 21)
        Me.chkTrayIcon.TabIndex = 1
        Me.chkTrayIcon.Tag = "1"
        Me.chkTrayIcon.Text = "Enable"
        Me.chkTrayIcon.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTrayIcon.UseVisualStyleBackColor = False
        'Label30
        Me.Label30.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label30.Location = New System.Drawing.Point(2, 2)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(124, 21)
        Me.Label30.TabIndex = 7
        Me.Label30.Text = "Custom Tray Icon"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Panel57
        Me.Panel57.Controls.Add(Me.Panel59)
        Me.Panel57.Controls.Add(Me.Panel58)
        Me.Panel57.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel57.Location = New System.Drawing.Point(25, 65)
        Me.Panel57.Name = "Panel57"
        Me.Panel57.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel57.Size = New System.Drawing.Size(587, 46)
        Me.Panel57.TabIndex = 2
        'Panel59
        Me.Panel59.Controls.Add(Me.chkDisablePoweredBy)
        Me.Panel59.Controls.Add(Me.chkShowTray)
        Me.Panel59.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel59.Location = New System.Drawing.Point(227, 2)
        Me.Panel59.Name = "Panel59"
        Me.Panel59.Size = New System.Drawing.Size(358, 42)
        Me.Panel59.TabIndex = 1
        'chkDisablePoweredBy
        Me.chkDisablePoweredBy.BackColor = System.Drawing.SystemColors.Control
        Me.chkDisablePoweredBy.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDisablePoweredBy.Checked = True
        Me.chkDisablePoweredBy.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.chkDisablePoweredBy.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkDisablePoweredBy.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDisablePoweredBy.Location = New System.Drawing.Point(0, 21)
        Me.chkDisablePoweredBy.Name = "chkDisablePoweredBy"
        Me.chkDisablePoweredBy.Size = New System.Drawing.Size(358, 21)
        Me.chkDisablePoweredBy.TabIndex = 1
        Me.chkDisablePoweredBy.Tag = ""
        Me.chkDisablePoweredBy.Text = "Disable 'Powered By' in About"
        Me.chkDisablePoweredBy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDisablePoweredBy.ThreeState = True
        Me.chkDisablePoweredBy.UseVisualStyleBackColor = False
        'Panel58
        Me.Panel58.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel58.Location = New System.Drawing.Point(2, 2)
        Me.Panel58.Name = "Panel58"
        Me.Panel58.Size = New System.Drawing.Size(225, 42)
        Me.Panel58.TabIndex = 0
        'TabPage4
        Me.TabPage4.BackColor = System.Drawing.Color.Transparent
        Me.TabPage4.Controls.Add(Me.Panel60)
        Me.TabPage4.Controls.Add(Me.Panel48)
        Me.TabPage4.Controls.Add(Me.Panel46)
        Me.TabPage4.Controls.Add(Me.Panel47)
        Me.TabPage4.Controls.Add(Me.Panel11)
        Me.TabPage4.Controls.Add(Me.Panel70)
        Me.TabPage4.Controls.Add(Me.Panel12)
        Me.TabPage4.ImageIndex = 2
        Me.TabPage4.Location = New System.Drawing.Point(4, 42)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(25, 15, 50, 15)
        Me.TabPage4.Size = New System.Drawing.Size(662, 276)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Access Modes"
        Me.TabPage4.UseVisualStyleBackColor = True
        'Panel60
        Me.Panel60.Controls.Add(Me.chkNoExit)
        Me.Panel60.Controls.Add(Me.chkAllowVNC)
        Me.Panel60.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel60.Location = New System.Drawing.Point(25, 165)
        Me.Panel60.Name = "Panel60"
        Me.Panel60.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel60.Size = New System.Drawing.Size(587, 25)
        Me.Panel60.TabIndex = 5
        'chkNoExit
        Me.chkNoExit.BackColor = System.Drawing.SystemColors.Control
        Me.chkNoExit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkNoExit.Checked = True
        Me.chkNoExit.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.chkNoExit.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkNoExit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkNoExit.Location = New System.Drawing.Point(210, 2)
        Me.chkNoExit.Name = "chkNoExit"
        Me.chkNoExit.Size = New System.Drawing.Size(200, 21)
        Me.chkNoExit.TabIndex = 0
        Me.chkNoExit.Tag = ""
        Me.chkNoExit.Text = "Tray cannot be Closed by the User"
        Me.chkNoExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkNoExit.ThreeState = True
        Me.chkNoExit.UseVisualStyleBackColor = False
        'Panel48
        Me.Panel48.Controls.Add(Me.cbxScreenShotMode)
        Me.Panel48.Controls.Add(Me.chkScreenShotMode)
        Me.Panel48.Controls.Add(Me.Label64)
        Me.Panel48.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel48.Location = New System.Drawing.Point(25, 140)
        Me.Panel48.Name = "Panel48"
        Me.Panel48.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel48.Size = New System.Drawing.Size(587, 25)
        Me.Panel48.TabIndex = 4
        'cbxScreenShotMode
        Me.cbxScreenShotMode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxScreenShotMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxScreenShotMode.Enabled = False
        Me.cbxScreenShotMode.Items.AddRange(New Object() {"Now", "Ask", "Ask then Allow", "Ask then Deny", "Deny"})
        Me.cbxScreenShotMode.Location = New System.Drawing.Point(126, 2)
        Me.cbxScreenShotMode.Name = "cbxScreenShotMode"
        Me.cbxScreenShotMode.Size = New System.Drawing.Size(395, 21)
        Me.cbxScreenShotMode.TabIndex = 0
        Me.cbxScreenShotMode.Tag = ""
        'chkScreenShotMode
        Me.chkScreenShotMode.AutoSize = True
        Me.chkScreenShotMode.BackColor = System.Drawing.SystemColors.Control
        Me.chkScreenShotMode.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkScreenShotMode.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkScreenShotMode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkScreenShotMode.Location = New System.Drawing.Point(521, 2)
        Me.chkScreenShotMode.Name = "chkScreenShotMode"
        Me.chkScreenShotMode.Size = New System.Drawing.Size(64, 21)
        Me.chkScreenShotMode.TabIndex = 1
        Me.chkScreenShotMode.Tag = "1"
        Me.chkScreenShotMode.Text = "Enable"
        Me.chkScreenShotMode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkScreenShotMode.UseVisualStyleBackColor = False
        'Label64
        Me.Label64.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label64.Location = New System.Drawing.Point(2, 2)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(124, 21)
        Me.Label64.TabIndex = 0
        Me.Label64.Text = "Screenshot Mode"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Panel46
        Me.Panel46.Controls.Add(Me.cbxRegEditMode)
        Me.Panel46.Controls.Add(Me.chkRegEditMode)
        Me.Panel46.Controls.Add(Me.Label62)
        Me.Panel46.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel46.Location = New System.Drawing.Point(25, 115)
        Me.Panel46.Name = "Panel46"
        Me.Panel46.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel46.Size = New System.Drawing.Size(587, 25)
        Me.Panel46.TabIndex = 3
        'cbxRegEditMode
        Me.cbxRegEditMode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxRegEditMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxRegEditMode.Enabled = False
        Me.cbxRegEditMode.Items.AddRange(New Object() {"Now", "Ask", "Ask then Allow", "Ask then Deny", "Deny"})
        Me.cbxRegEditMode.Location = New System.Drawing.Point(126, 2)
        Me.cbxRegEditMode.Name = "cbxRegEditMode"
        Me.cbxRegEditMode.Size = New System.Drawing.Size(395, 21)
        Me.cbxRegEditMode.TabIndex = 0
        Me.cbxRegEditMode.Tag = ""
        'chkRegEditMode
        Me.chkRegEditMode.AutoSize = True
        Me.chkRegEditMode.BackColor = System.Drawing.SystemColors.Control
        Me.chkRegEditMode.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkRegEditMode.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkRegEditMode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkRegEditMode.Location = New System.Drawing.Point(521, 2)
        Me.chkRegEditMode.Name = "chkRegEditMode"
        Me.chkRegEditMode.Size = New System.Drawing.Size(64, 21)
        Me.chkRegEditMode.TabIndex = 1
        Me.chkRegEditMode.Tag = "1"
        Me.chkRegEditMode.Text = "Enable"
        Me.chkRegEditMode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkRegEditMode.UseVisualStyleBackColor = False
        'Label62
        Me.Label62.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label62.Location = New System.Drawing.Point(2, 2)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(124, 21)
        Me.Label62.TabIndex = 0
        Me.Label62.Text = "Registry Edit Mode"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Panel47
        Me.Panel47.Controls.Add(Me.cbxFileExMode)
        Me.Panel47.Controls.Add(Me.chkFileExMode)
        Me.Panel47.Controls.Add(Me.Label63)
        Me.Panel47.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel47.Location = New System.Drawing.Point(25, 90)
        Me.Panel47.Name = "Panel47"
        Me.Panel47.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel47.Size = New System.Drawing.Size(587, 25)
        Me.Panel47.TabIndex = 2
        'cbxFileExMode
        Me.cbxFileExMode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxFileExMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFileExMode.Enabled = False
        Me.cbxFileExMode.Items.AddRange(New Object() {"Now", "Ask", "Ask then Allow", "Ask then Deny", "Deny"})
        Me.cbxFileExMode.Location = New System.Drawing.Point(126, 2)
        Me.cbxFileExMode.Name = "cbxFileExMode"
        Me.cbxFileExMode.Size = New System.Drawing.Size(395, 21)
        Me.cbxFileExMode.TabIndex = 0
        Me.cbxFileExMode.Tag = ""
        'chkFileExMode
        Me.chkFileExMode.AutoSize = True
        Me.chkFileExMode.BackColor = System.Drawing.SystemColors.Control
        Me.chkFileExMode.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFileExMode.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkFileExMode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFileExMode.Location = New System.Drawing.Point(521, 2)
        Me.chkFileExMode.Name = "chkFileExMode"
        Me.chkFileExMode.Size = New System.Drawing.Size(64, 21)
        Me.chkFileExMode.TabIndex = 1
        Me.chkFileExMode.Tag = "1"
        Me.chkFileExMode.Text = "Enable"
        Me.chkFileExMode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFileExMode.UseVisualStyleBackColor = False
        'Label63
        Me.Label63.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label63.Location = New System.Drawing.Point(2, 2)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(124, 21)
        Me.Label63.TabIndex = 0
        Me.Label63.Text = "File Explorer Mode"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Panel70
        Me.Panel70.Controls.Add(Me.cbxPatchReboot)
        Me.Panel70.Controls.Add(Me.Label74)
        Me.Panel70.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel70.Location = New System.Drawing.Point(25, 40)
        Me.Panel70.Name = "Panel70"
        Me.Panel70.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel70.Size = New System.Drawing.Size(587, 25)
        Me.Panel70.TabIndex = 6
        'cbxPatchReboot
        Me.cbxPatchReboot.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxPatchReboot.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPatchReboot.Enabled = False
        Me.cbxPatchReboot.Items.AddRange(New Object() {"Now", "Ask", "Ask then Allow", "Ask then Deny"})
        Me.cbxPatchReboot.Location = New System.Drawing.Point(126, 2)
        Me.cbxPatchReboot.Name = "cbxPatchReboot"
        Me.cbxPatchReboot.Size = New System.Drawing.Size(395, 21)
        Me.cbxPatchReboot.TabIndex = 0
        Me.cbxPatchReboot.Tag = ""
        'Label74
        Me.Label74.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label74.Location = New System.Drawing.Point(2, 2)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(124, 21)
        Me.Label74.TabIndex = 0
        Me.Label74.Text = "Patch Reboot Mode"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TabPage5
        Me.TabPage5.BackColor = System.Drawing.Color.Transparent
        Me.TabPage5.Controls.Add(Me.trayMenus)
        Me.TabPage5.Controls.Add(Me.Panel15)
        Me.TabPage5.Controls.Add(Me.Panel17)
        Me.TabPage5.Controls.Add(Me.Panel14)
        Me.TabPage5.Location = New System.Drawing.Point(4, 42)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(25, 15, 50, 15)
        Me.TabPage5.Size = New System.Drawing.Size(662, 276)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Tray Menus"
        Me.TabPage5.UseVisualStyleBackColor = True
        'trayMenus
        Me.trayMenus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trayMenus.Location = New System.Drawing.Point(25, 90)
        Me.trayMenus.Name = "trayMenus"
        Me.trayMenus.Size = New System.Drawing.Size(587, 171)
        Me.trayMenus.TabIndex = 3
        'Panel15
        Me.Panel15.Controls.Add(Me.chkShowCustom)
        Me.Panel15.Controls.Add(Me.chkShowHelp)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(25, 65)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel15.Size = New System.Drawing.Size(587, 25)
        Me.Panel15.TabIndex = 2
        'TabPage9
        Me.TabPage9.BackColor = System.Drawing.Color.Transparent
        Me.TabPage9.Controls.Add(Me.Panel45)
        Me.TabPage9.Controls.Add(Me.Panel35)
        Me.TabPage9.Controls.Add(Me.Panel34)
        Me.TabPage9.Controls.Add(Me.Panel41)
        Me.TabPage9.Controls.Add(Me.Panel36)
        Me.TabPage9.Controls.Add(Me.Panel33)
        Me.TabPage9.ImageIndex = 3
        Me.TabPage9.Location = New System.Drawing.Point(4, 42)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(25, 15, 50, 15)
        Me.TabPage9.Size = New System.Drawing.Size(662, 276)
        Me.TabPage9.TabIndex = 8
        Me.TabPage9.Text = "Access Messages"
        Me.TabPage9.UseVisualStyleBackColor = True
        'Panel45
        Me.Panel45.Controls.Add(Me.txtScreenShotMessage)
        Me.Panel45.Controls.Add(Me.chkScreenShotMessage)
        Me.Panel45.Controls.Add(Me.Label61)
        Me.Panel45.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel45.Location = New System.Drawing.Point(25, 140)
        Me.Panel45.Name = "Panel45"
        Me.Panel45.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel45.Size = New System.Drawing.Size(587, 25)
        Me.Panel45.TabIndex = 5
        'txtScreenShotMessage
        Me.txtScreenShotMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtScreenShotMessage.Enabled = False
        Me.txtScreenShotMessage.Location = New System.Drawing.Point(126, 2)
        Me.txtScreenShotMessage.Name = "txtScreenShotMessage"
        Me.txtScreenShotMessage.Size = New System.Drawing.Size(395, 21)
        Me.txtScreenShotMessage.TabIndex = 0
        Me.txtScreenShotMessage.Tag = ""
        'chkScreenShotMessage
        Me.chkScreenShotMessage.AutoSize = True
        Me.chkScreenShotMessage.BackColor = System.Drawing.SystemColors.Control
        Me.chkScreenShotMessage.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkScreenShotMessage.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkScreenShotMessage.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkScreenShotMessage.Location = New System.Drawing.Point(521, 2)
        Me.chkScreenShotMessage.Name = "chkScreenShotMessage"
        Me.chkScreenShotMessage.Size = New System.Drawing.Size(64, 21)
        Me.chkScreenShotMessage.TabIndex = 1
        Me.chkScreenShotMessage.Tag = "1"
        Me.chkScreenShotMessage.Text = "Enable"
        Me.chkScreenShotMessage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkScreenShotMessage.UseVisualStyleBackColor = False
        'Label61
        Me.Label61.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label61.Location = New System.Drawing.Point(2, 2)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(124, 21)
        Me.Label61.TabIndex = 1
        Me.Label61.Text = "Screenshot"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Panel35
        Me.Panel35.Controls.Add(Me.txtRegExpMessage)
        Me.Panel35.Controls.Add(Me.chkRegExpMessage)
        Me.Panel35.Controls.Add(Me.Label51)
        Me.Panel35.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel35.Location = New System.Drawing.Point(25, 115)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel35.Size = New System.Drawing.Size(587, 25)
        Me.Panel35.TabIndex = 4
        'txtRegExpMessage
        Me.txtRegExpMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtRegExpMessage.Enabled = False
        Me.txtRegExpMessage.Location = New System.Drawing.Point(126, 2)
        Me.txtRegExpMessage.Name = "txtRegExpMessage"
        Me.txtRegExpMessage.Size = New System.Drawing.Size(395, 21)
        Me.txtRegExpMessage.TabIndex = 0
        Me.txtRegExpMessage.Tag = ""
        'chkRegExpMessage
        Me.chkRegExpMessage.AutoSize = True
        Me.chkRegExpMessage.BackColor = System.Drawing.SystemColors.Control
        Me.chkRegExpMessage.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkRegExpMessage.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkRegExpMessage.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkRegExpMessage.Location = New System.Drawing.Point(521, 2)
        Me.chkRegExpMessage.Name = "chkRegExpMessage"
        Me.chkRegExpMessage.Size = New System.Drawing.Size(64, 21)
        Me.chkRegExpMessage.TabIndex = 1
        Me.chkRegExpMessage.Tag = "1"
        Me.chkRegExpMessage.Text = "Enable"
        Me.chkRegExpMessage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkRegExpMessage.UseVisualStyleBackColor = False
        'Label51
        Me.Label51.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label51.Location = New System.Drawing.Point(2, 2)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(124, 21)
        Me.Label51.TabIndex = 1
        Me.Label51.Text = "Registry Editor"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Panel34
        Me.Panel34.Controls.Add(Me.txtFileExpMessage)
        Me.Panel34.Controls.Add(Me.chkFileExpMessage)
        Me.Panel34.Controls.Add(Me.Label50)
        Me.Panel34.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel34.Location = New System.Drawing.Point(25, 90)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel34.Size = New System.Drawing.Size(587, 25)
        Me.Panel34.TabIndex = 3
        'txtFileExpMessage
        Me.txtFileExpMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFileExpMessage.Enabled = False
        Me.txtFileExpMessage.Location = New System.Drawing.Point(126, 2)
        Me.txtFileExpMessage.Name = "txtFileExpMessage"
        Me.txtFileExpMessage.Size = New System.Drawing.Size(395, 21)
        Me.txtFileExpMessage.TabIndex = 0
        Me.txtFileExpMessage.Tag = ""
        'chkFileExpMessage
        Me.chkFileExpMessage.AutoSize = True
        Me.chkFileExpMessage.BackColor = System.Drawing.SystemColors.Control
        Me.chkFileExpMessage.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFileExpMessage.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkFileExpMessage.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFileExpMessage.Location = New System.Drawing.Point(521, 2)
        Me.chkFileExpMessage.Name = "chkFileExpMessage"
        Me.chkFileExpMessage.Size = New System.Drawing.Size(64, 21)
        Me.chkFileExpMessage.TabIndex = 1
        Me.chkFileExpMessage.Tag = "1"
        Me.chkFileExpMessage.Text = "Enable"
        Me.chkFileExpMessage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFileExpMessage.UseVisualStyleBackColor = False
        'Label50
        Me.Label50.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label50.Location = New System.Drawing.Point(2, 2)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(124, 21)
        Me.Label50.TabIndex = 1
        Me.Label50.Text = "File Explorer"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Panel41
        Me.Panel41.Controls.Add(Me.txtVNCConnectMessage)
        Me.Panel41.Controls.Add(Me.chkVNCConnectMessage)
        Me.Panel41.Controls.Add(Me.Label57)
        Me.Panel41.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel41.Location = New System.Drawing.Point(25, 65)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel41.Size = New System.Drawing.Size(587, 25)
        Me.Panel41.TabIndex = 2
        'txtVNCConnectMessage
        Me.txtVNCConnectMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVNCConnectMessage.Enabled = False
        Me.txtVNCConnectMessage.Location = New System.Drawing.Point(126, 2)
        Me.txtVNCConnectMessage.Name = "txtVNCConnectMessage"
        Me.txtVNCConnectMessage.Size = New System.Drawing.Size(395, 21)
        Me.txtVNCConnectMessage.TabIndex = 0
        Me.txtVNCConnectMessage.Tag = ""
        'chkVNCConnectMessage
        Me.chkVNCConnectMessage.AutoSize = True
        Me.chkVNCConnectMessage.BackColor = System.Drawing.SystemColors.Control
        Me.chkVNCConnectMessage.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVNCConnectMessage.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkVNCConnectMessage.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkVNCConnectMessage.Location = New System.Drawing.Point(521, 2)
        Me.chkVNCConnectMessage.Name = "chkVNCConnectMessage"
        Me.chkVNCConnectMessage.Size = New System.Drawing.Size(64, 21)
        Me.chkVNCConnectMessage.TabIndex = 1
        Me.chkVNCConnectMessage.Tag = "1"
        Me.chkVNCConnectMessage.Text = "Enable"
        Me.chkVNCConnectMessage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVNCConnectMessage.UseVisualStyleBackColor = False
        'Label57
        Me.Label57.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label57.Location = New System.Drawing.Point(2, 2)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(124, 21)
        Me.Label57.TabIndex = 1
        Me.Label57.Text = "VNC Connect"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Panel36
        Me.Panel36.Controls.Add(Me.txtShutdownMessage)
        Me.Panel36.Controls.Add(Me.chkShutdownMessage)
        Me.Panel36.Controls.Add(Me.Label52)
        Me.Panel36.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel36.Location = New System.Drawing.Point(25, 40)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel36.Size = New System.Drawing.Size(587, 25)
        Me.Panel36.TabIndex = 1
        'txtShutdownMessage
        Me.txtShutdownMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtShutdownMessage.Enabled = False
        Me.txtShutdownMessage.Location = New System.Drawing.Point(126, 2)
        Me.txtShutdownMessage.Name = "txtShutdownMessage"
        Me.txtShutdownMessage.Size = New System.Drawing.Size(395, 21)
        Me.txtShutdownMessage.TabIndex = 0
        Me.txtShutdownMessage.Tag = ""
        'chkShutdownMessage
        Me.chkShutdownMessage.AutoSize = True
        Me.chkShutdownMessage.BackColor = System.Drawing.SystemColors.Control
        Me.chkShutdownMessage.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShutdownMessage.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkShutdownMessage.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkShutdownMessage.Location = New System.Drawing.Point(521, 2)
        Me.chkShutdownMessage.Name = "chkShutdownMessage"
        Me.chkShutdownMessage.Size = New System.Drawing.Size(64, 21)
        Me.chkShutdownMessage.TabIndex = 1
        Me.chkShutdownMessage.Tag = "1"
        Me.chkShutdownMessage.Text = "Enable"
        Me.chkShutdownMessage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShutdownMessage.UseVisualStyleBackColor = False
        'Label52
        Me.Label52.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label52.Location = New System.Drawing.Point(2, 2)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(124, 21)
        Me.Label52.TabIndex = 1
        Me.Label52.Text = "Shutdown"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Panel33
        Me.Panel33.Controls.Add(Me.txtRestartLogoffMessage)
        Me.Panel33.Controls.Add(Me.chkRestartLogoffMessage)
        Me.Panel33.Controls.Add(Me.Label49)
        Me.Panel33.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel33.Location = New System.Drawing.Point(25, 15)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel33.Size = New System.Drawing.Size(587, 25)
        Me.Panel33.TabIndex = 0
        'txtRestartLogoffMessage
        Me.txtRestartLogoffMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtRestartLogoffMessage.Enabled = False
        Me.txtRestartLogoffMessage.Location = New System.Drawing.Point(126, 2)
        Me.txtRestartLogoffMessage.Name = "txtRestartLogoffMessage"
        Me.txtRestartLogoffMessage.Size = New System.Drawing.Size(395, 21)
        Me.txtRestartLogoffMessage.TabIndex = 0
        Me.txtRestartLogoffMessage.Tag = ""
        'chkRestartLogoffMessage
        Me.chkRestartLogoffMessage.AutoSize = True
        Me.chkRestartLogoffMessage.BackColor = System.Drawing.SystemColors.Control
        Me.chkRestartLogoffMessage.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkRestartLogoffMessage.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkRestartLogoffMessage.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkRestartLogoffMessage.Location = New System.Drawing.Point(521, 2)
        Me.chkRestartLogoffMessage.Name = "chkRestartLogoffMessage"
        Me.chkRestartLogoffMessage.Size = New System.Drawing.Size(64, 21)
        Me.chkRestartLogoffMessage.TabIndex = 1
        Me.chkRestartLogoffMessage.Tag = "1"
        Me.chkRestartLogoffMessage.Text = "Enable"
        Me.chkRestartLogoffMessage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkRestartLogoffMessage.UseVisualStyleBackColor = False
        'Label49
        Me.Label49.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label49.Location = New System.Drawing.Point(2, 2)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(124, 21)
        Me.Label49.TabIndex = 1
        Me.Label49.Text = "Restart or Logoff"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TabPage11
        Me.TabPage11.BackColor = System.Drawing.Color.Transparent
        Me.TabPage11.Controls.Add(Me.Label39)
        Me.TabPage11.Controls.Add(Me.Panel16)
        Me.TabPage11.Controls.Add(Me.Panel20)
        Me.TabPage11.Controls.Add(Me.Panel29)
        Me.TabPage11.Controls.Add(Me.Panel27)
        Me.TabPage11.Controls.Add(Me.Panel30)
        Me.TabPage11.ImageIndex = 4
        Me.TabPage11.Location = New System.Drawing.Point(4, 42)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Padding = New System.Windows.Forms.Padding(25, 15, 50, 15)
        Me.TabPage11.Size = New System.Drawing.Size(662, 276)
        Me.TabPage11.TabIndex = 10
        Me.TabPage11.Text = "Service Tickets"
        Me.TabPage11.UseVisualStyleBackColor = True
    End Sub
End Class
