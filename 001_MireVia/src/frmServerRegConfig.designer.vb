<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmServerRegConfig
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmServerRegConfig))
        Me.chkLocationToIP = New System.Windows.Forms.CheckBox()
        Me.chkUninstall = New System.Windows.Forms.CheckBox()
        Me.chkResignUp = New System.Windows.Forms.CheckBox()
        Me.chkMacSignup = New System.Windows.Forms.CheckBox()
        Me.chkAutoDeleteOnUninstall = New System.Windows.Forms.CheckBox()
        Me.chkDEBUG = New System.Windows.Forms.CheckBox()
        Me.chkLOGTIME = New System.Windows.Forms.CheckBox()
        Me.txtMacSignupTimeLimit = New System.Windows.Forms.TextBox()
        Me.chkSUPERDEBUG = New System.Windows.Forms.CheckBox()
        Me.chkLOGINERROR = New System.Windows.Forms.CheckBox()
        Me.chkLOGSQL = New System.Windows.Forms.CheckBox()
        Me.chkNativeLinux = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtMACBlackList = New System.Windows.Forms.TextBox()
        Me.chkShowDefaultDeployment = New System.Windows.Forms.CheckBox()
        Me.chkMOBILEDEBUG = New System.Windows.Forms.CheckBox()
        Me.chkNoDebug = New System.Windows.Forms.CheckBox()
        Me.chkSQLDebug = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkMaxLogSize = New System.Windows.Forms.CheckBox()
        Me.txtMaxLogSize = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkLocationToIP
        '
        Me.chkLocationToIP.AutoSize = True
        Me.chkLocationToIP.Location = New System.Drawing.Point(230, 21)
        Me.chkLocationToIP.Name = "chkLocationToIP"
        Me.chkLocationToIP.Size = New System.Drawing.Size(191, 17)
        Me.chkLocationToIP.TabIndex = 0
        Me.chkLocationToIP.Tag = "LocationToIP"
        Me.chkLocationToIP.Text = "Location To IP Mapping on Signup"
        Me.chkLocationToIP.UseVisualStyleBackColor = True
        '
        'chkUninstall
        '
        Me.chkUninstall.AutoSize = True
        Me.chkUninstall.Location = New System.Drawing.Point(230, 67)
        Me.chkUninstall.Name = "chkUninstall"
        Me.chkUninstall.Size = New System.Drawing.Size(180, 17)
        Me.chkUninstall.TabIndex = 1
        Me.chkUninstall.Tag = "Uninstall"
        Me.chkUninstall.Text = "Issue Uninstall to Missing Agents"
        Me.chkUninstall.UseVisualStyleBackColor = True
        '
        'chkResignUp
        '
        Me.chkResignUp.AutoSize = True
        Me.chkResignUp.Location = New System.Drawing.Point(230, 44)
        Me.chkResignUp.Name = "chkResignUp"
        Me.chkResignUp.Size = New System.Drawing.Size(246, 17)
        Me.chkResignUp.TabIndex = 2
        Me.chkResignUp.Tag = "ResignUp"
        Me.chkResignUp.Text = "Issue Resignup to Agents With bad passwords"
        Me.chkResignUp.UseVisualStyleBackColor = True
        '
        'chkMacSignup
        '
        Me.chkMacSignup.AutoSize = True
        Me.chkMacSignup.Location = New System.Drawing.Point(22, 182)
        Me.chkMacSignup.Name = "chkMacSignup"
        Me.chkMacSignup.Size = New System.Drawing.Size(166, 17)
        Me.chkMacSignup.TabIndex = 3
        Me.chkMacSignup.Tag = "MacSignup"
        Me.chkMacSignup.Text = "Enable Mac Signup Matching"
        Me.chkMacSignup.UseVisualStyleBackColor = True
        '
        'chkAutoDeleteOnUninstall
        '
        Me.chkAutoDeleteOnUninstall.AutoSize = True
        Me.chkAutoDeleteOnUninstall.Location = New System.Drawing.Point(230, 90)
        Me.chkAutoDeleteOnUninstall.Name = "chkAutoDeleteOnUninstall"
        Me.chkAutoDeleteOnUninstall.Size = New System.Drawing.Size(163, 17)
        Me.chkAutoDeleteOnUninstall.TabIndex = 4
        Me.chkAutoDeleteOnUninstall.Tag = "AutoDeleteOnUninstall"
        Me.chkAutoDeleteOnUninstall.Text = "Delete Computer on Uninstall"
        Me.chkAutoDeleteOnUninstall.UseVisualStyleBackColor = True
        '
        'chkDEBUG
        '
        Me.chkDEBUG.AutoSize = True
        Me.chkDEBUG.Location = New System.Drawing.Point(22, 67)
        Me.chkDEBUG.Name = "chkDEBUG"
        Me.chkDEBUG.Size = New System.Drawing.Size(138, 17)
        Me.chkDEBUG.TabIndex = 5
        Me.chkDEBUG.Tag = "DEBUG"
        Me.chkDEBUG.Text = "Enable ASP Debugging"
        Me.chkDEBUG.UseVisualStyleBackColor = True
        '
        'chkLOGTIME
        '
        Me.chkLOGTIME.AutoSize = True
        Me.chkLOGTIME.Location = New System.Drawing.Point(22, 21)
        Me.chkLOGTIME.Name = "chkLOGTIME"
        Me.chkLOGTIME.Size = New System.Drawing.Size(166, 17)
        Me.chkLOGTIME.TabIndex = 6
        Me.chkLOGTIME.Tag = "LOGTIME"
        Me.chkLOGTIME.Text = "Log All Requests Time Taken"
        Me.chkLOGTIME.UseVisualStyleBackColor = True
        '
        'txtMacSignupTimeLimit
        '
        Me.txtMacSignupTimeLimit.Location = New System.Drawing.Point(335, 179)
        Me.txtMacSignupTimeLimit.Name = "txtMacSignupTimeLimit"
        Me.txtMacSignupTimeLimit.Size = New System.Drawing.Size(47, 20)
        Me.txtMacSignupTimeLimit.TabIndex = 7
        Me.txtMacSignupTimeLimit.Tag = "MacSignupTimeLimit"
        '
        'chkSUPERDEBUG
        '
        Me.chkSUPERDEBUG.AutoSize = True
        Me.chkSUPERDEBUG.Location = New System.Drawing.Point(22, 113)
        Me.chkSUPERDEBUG.Name = "chkSUPERDEBUG"
        Me.chkSUPERDEBUG.Size = New System.Drawing.Size(156, 17)
        Me.chkSUPERDEBUG.TabIndex = 8
        Me.chkSUPERDEBUG.Tag = "SUPERDEBUG"
        Me.chkSUPERDEBUG.Text = "Enable Verbose Debugging"
        Me.chkSUPERDEBUG.UseVisualStyleBackColor = True
        '
        'chkLOGINERROR
        '
        Me.chkLOGINERROR.AutoSize = True
        Me.chkLOGINERROR.Location = New System.Drawing.Point(22, 44)
        Me.chkLOGINERROR.Name = "chkLOGINERROR"
        Me.chkLOGINERROR.Size = New System.Drawing.Size(103, 17)
        Me.chkLOGINERROR.TabIndex = 9
        Me.chkLOGINERROR.Tag = "LOGINERROR"
        Me.chkLOGINERROR.Text = "Log Login Errors"
        Me.chkLOGINERROR.UseVisualStyleBackColor = True
        '
        'chkLOGSQL
        '
        Me.chkLOGSQL.AutoSize = True
        Me.chkLOGSQL.Location = New System.Drawing.Point(22, 136)
        Me.chkLOGSQL.Name = "chkLOGSQL"
        Me.chkLOGSQL.Size = New System.Drawing.Size(81, 17)
        Me.chkLOGSQL.TabIndex = 10
        Me.chkLOGSQL.Tag = "LOGSQL"
        Me.chkLOGSQL.Text = "Log all SQL"
        Me.chkLOGSQL.UseVisualStyleBackColor = True
        '
        'chkNativeLinux
        '
        Me.chkNativeLinux.AutoSize = True
        Me.chkNativeLinux.Location = New System.Drawing.Point(230, 113)
        Me.chkNativeLinux.Name = "chkNativeLinux"
        Me.chkNativeLinux.Size = New System.Drawing.Size(149, 17)
        Me.chkNativeLinux.TabIndex = 11
        Me.chkNativeLinux.Tag = "NativeLinux"
        Me.chkNativeLinux.Text = "Allow Native Linux Agents"
        Me.chkNativeLinux.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(215, 183)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Tag = ""
        Me.Label1.Text = "Mac Signup Time Limit"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 210)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Tag = ""
        Me.Label2.Text = "MAC Signup BlackList"
        '
        'txtMACBlackList
        '
        Me.txtMACBlackList.Location = New System.Drawing.Point(141, 207)
        Me.txtMACBlackList.Name = "txtMACBlackList"
        Me.txtMACBlackList.Size = New System.Drawing.Size(241, 20)
        Me.txtMACBlackList.TabIndex = 13
        Me.txtMACBlackList.Tag = "MACBlackList"
        '
        'chkShowDefaultDeployment
        '
        Me.chkShowDefaultDeployment.AutoSize = True
        Me.chkShowDefaultDeployment.Location = New System.Drawing.Point(230, 136)
        Me.chkShowDefaultDeployment.Name = "chkShowDefaultDeployment"
        Me.chkShowDefaultDeployment.Size = New System.Drawing.Size(149, 17)
        Me.chkShowDefaultDeployment.TabIndex = 15
        Me.chkShowDefaultDeployment.Tag = "ShowDefaultDeployment"
        Me.chkShowDefaultDeployment.Text = "Show Default Deployment"
        Me.chkShowDefaultDeployment.UseVisualStyleBackColor = True
        '
        'chkMOBILEDEBUG
        '
        Me.chkMOBILEDEBUG.AutoSize = True
        Me.chkMOBILEDEBUG.Location = New System.Drawing.Point(22, 90)
        Me.chkMOBILEDEBUG.Name = "chkMOBILEDEBUG"
        Me.chkMOBILEDEBUG.Size = New System.Drawing.Size(148, 17)
        Me.chkMOBILEDEBUG.TabIndex = 16
        Me.chkMOBILEDEBUG.Tag = "MOBILEDEBUG"
        Me.chkMOBILEDEBUG.Text = "Enable Mobile Debugging"
        Me.chkMOBILEDEBUG.UseVisualStyleBackColor = True
        '
        'chkNoDebug
        '
        Me.chkNoDebug.AutoSize = True
        Me.chkNoDebug.Location = New System.Drawing.Point(53, 35)
        Me.chkNoDebug.Name = "chkNoDebug"
        Me.chkNoDebug.Size = New System.Drawing.Size(72, 17)
        Me.chkNoDebug.TabIndex = 17
        Me.chkNoDebug.Tag = "NoDebug"
        Me.chkNoDebug.Text = "NoDebug"
        Me.chkNoDebug.UseVisualStyleBackColor = True
        '
        'chkSQLDebug
        '
        Me.chkSQLDebug.AutoSize = True
        Me.chkSQLDebug.Location = New System.Drawing.Point(156, 35)
        Me.chkSQLDebug.Name = "chkSQLDebug"
        Me.chkSQLDebug.Size = New System.Drawing.Size(79, 17)
        Me.chkSQLDebug.TabIndex = 18
        Me.chkSQLDebug.Tag = "SQLDebug"
        Me.chkSQLDebug.Text = "SQLDebug"
        Me.chkSQLDebug.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkMaxLogSize)
        Me.GroupBox1.Controls.Add(Me.txtMaxLogSize)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.chkMOBILEDEBUG)
        Me.GroupBox1.Controls.Add(Me.chkLocationToIP)
        Me.GroupBox1.Controls.Add(Me.chkUninstall)
        Me.GroupBox1.Controls.Add(Me.chkShowDefaultDeployment)
        Me.GroupBox1.Controls.Add(Me.chkResignUp)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.chkMacSignup)
        Me.GroupBox1.Controls.Add(Me.txtMACBlackList)
        Me.GroupBox1.Controls.Add(Me.chkAutoDeleteOnUninstall)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.chkDEBUG)
        Me.GroupBox1.Controls.Add(Me.chkNativeLinux)
        Me.GroupBox1.Controls.Add(Me.chkLOGTIME)
        Me.GroupBox1.Controls.Add(Me.chkLOGSQL)
        Me.GroupBox1.Controls.Add(Me.txtMacSignupTimeLimit)
        Me.GroupBox1.Controls.Add(Me.chkLOGINERROR)
        Me.GroupBox1.Controls.Add(Me.chkSUPERDEBUG)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(464, 290)
        Me.GroupBox1.TabIndex = 19
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "ASP Settings"
        '
        'chkMaxLogSize
        '
        Me.chkMaxLogSize.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.chkMaxLogSize.AutoSize = True
        Me.chkMaxLogSize.Location = New System.Drawing.Point(22, 158)
        Me.chkMaxLogSize.Name = "chkMaxLogSize"
        Me.chkMaxLogSize.Size = New System.Drawing.Size(106, 17)
        Me.chkMaxLogSize.TabIndex = 23
        Me.chkMaxLogSize.Text = "Max log size (kB)"
        Me.chkMaxLogSize.UseVisualStyleBackColor = True
        '
        'txtMaxLogSize
        '
        Me.txtMaxLogSize.Location = New System.Drawing.Point(129, 156)
        Me.txtMaxLogSize.MaxLength = 4
        Me.txtMaxLogSize.Name = "txtMaxLogSize"
        Me.txtMaxLogSize.Size = New System.Drawing.Size(55, 20)
        Me.txtMaxLogSize.TabIndex = 22
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(298, 243)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(162, 23)
        Me.Button1.TabIndex = 21
        Me.Button1.Text = "Save and Restart IIS"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Controls.Add(Me.chkSQLDebug)
        Me.GroupBox2.Controls.Add(Me.chkNoDebug)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(10, 300)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(464, 70)
        Me.GroupBox2.TabIndex = 20
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "DBAgent Settings"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(298, 29)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(162, 23)
        Me.Button2.TabIndex = 22
        Me.Button2.Text = "Save and Restart DBAgent"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'frmServerRegConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 380)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmServerRegConfig"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.Text = "Server Config"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkLocationToIP As System.Windows.Forms.CheckBox
    Friend WithEvents chkUninstall As System.Windows.Forms.CheckBox
    Friend WithEvents chkResignUp As System.Windows.Forms.CheckBox
    Friend WithEvents chkMacSignup As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoDeleteOnUninstall As System.Windows.Forms.CheckBox
    Friend WithEvents chkDEBUG As System.Windows.Forms.CheckBox
    Friend WithEvents chkLOGTIME As System.Windows.Forms.CheckBox
    Friend WithEvents txtMacSignupTimeLimit As System.Windows.Forms.TextBox
    Friend WithEvents chkSUPERDEBUG As System.Windows.Forms.CheckBox
    Friend WithEvents chkLOGINERROR As System.Windows.Forms.CheckBox
    Friend WithEvents chkLOGSQL As System.Windows.Forms.CheckBox
    Friend WithEvents chkNativeLinux As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtMACBlackList As System.Windows.Forms.TextBox
    Friend WithEvents chkShowDefaultDeployment As System.Windows.Forms.CheckBox
    Friend WithEvents chkMOBILEDEBUG As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoDebug As System.Windows.Forms.CheckBox
    Friend WithEvents chkSQLDebug As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents chkMaxLogSize As System.Windows.Forms.CheckBox
    Friend WithEvents txtMaxLogSize As System.Windows.Forms.TextBox
End Class
