<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRouterDialog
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
        Me.pnlButtons = New System.Windows.Forms.Panel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblSpacer01 = New System.Windows.Forms.Label
        Me.btnSave = New System.Windows.Forms.Button
        Me.pnlMFG = New System.Windows.Forms.Panel
        Me.cbxMFG = New System.Windows.Forms.ComboBox
        Me.lblManufacturer = New System.Windows.Forms.Label
        Me.pnlModel = New System.Windows.Forms.Panel
        Me.cbxModel = New System.Windows.Forms.ComboBox
        Me.lblModel = New System.Windows.Forms.Label
        Me.pnlVersion = New System.Windows.Forms.Panel
        Me.cbxVersion = New System.Windows.Forms.ComboBox
        Me.lblVersion = New System.Windows.Forms.Label
        Me.pnlPort = New System.Windows.Forms.Panel
        Me.cbxPort = New System.Windows.Forms.ComboBox
        Me.lblPort = New System.Windows.Forms.Label
        Me.pnlUserID = New System.Windows.Forms.Panel
        Me.txtUser = New System.Windows.Forms.TextBox
        Me.lblUser = New System.Windows.Forms.Label
        Me.pnlPass = New System.Windows.Forms.Panel
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.gbxRouter = New System.Windows.Forms.GroupBox
        Me.pnlButtons.SuspendLayout()
        Me.pnlMFG.SuspendLayout()
        Me.pnlModel.SuspendLayout()
        Me.pnlVersion.SuspendLayout()
        Me.pnlPort.SuspendLayout()
        Me.pnlUserID.SuspendLayout()
        Me.pnlPass.SuspendLayout()
        Me.gbxRouter.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.btnCancel)
        Me.pnlButtons.Controls.Add(Me.lblSpacer01)
        Me.pnlButtons.Controls.Add(Me.btnSave)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Location = New System.Drawing.Point(2, 170)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlButtons.Size = New System.Drawing.Size(238, 25)
        Me.pnlButtons.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancel.Location = New System.Drawing.Point(81, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 21)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblSpacer01
        '
        Me.lblSpacer01.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblSpacer01.Location = New System.Drawing.Point(156, 2)
        Me.lblSpacer01.Name = "lblSpacer01"
        Me.lblSpacer01.Size = New System.Drawing.Size(5, 21)
        Me.lblSpacer01.TabIndex = 2
        '
        'btnSave
        '
        Me.btnSave.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSave.Enabled = False
        Me.btnSave.Location = New System.Drawing.Point(161, 2)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 21)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'pnlMFG
        '
        Me.pnlMFG.Controls.Add(Me.cbxMFG)
        Me.pnlMFG.Controls.Add(Me.lblManufacturer)
        Me.pnlMFG.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMFG.Location = New System.Drawing.Point(3, 16)
        Me.pnlMFG.Name = "pnlMFG"
        Me.pnlMFG.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMFG.Size = New System.Drawing.Size(232, 25)
        Me.pnlMFG.TabIndex = 0
        '
        'cbxMFG
        '
        Me.cbxMFG.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxMFG.FormattingEnabled = True
        Me.cbxMFG.Location = New System.Drawing.Point(77, 2)
        Me.cbxMFG.Name = "cbxMFG"
        Me.cbxMFG.Size = New System.Drawing.Size(153, 21)
        Me.cbxMFG.TabIndex = 1
        '
        'lblManufacturer
        '
        Me.lblManufacturer.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblManufacturer.Location = New System.Drawing.Point(2, 2)
        Me.lblManufacturer.Name = "lblManufacturer"
        Me.lblManufacturer.Size = New System.Drawing.Size(75, 21)
        Me.lblManufacturer.TabIndex = 0
        Me.lblManufacturer.Text = "Manufacturer"
        Me.lblManufacturer.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'pnlModel
        '
        Me.pnlModel.Controls.Add(Me.cbxModel)
        Me.pnlModel.Controls.Add(Me.lblModel)
        Me.pnlModel.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlModel.Location = New System.Drawing.Point(3, 41)
        Me.pnlModel.Name = "pnlModel"
        Me.pnlModel.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlModel.Size = New System.Drawing.Size(232, 25)
        Me.pnlModel.TabIndex = 1
        '
        'cbxModel
        '
        Me.cbxModel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxModel.FormattingEnabled = True
        Me.cbxModel.Location = New System.Drawing.Point(77, 2)
        Me.cbxModel.Name = "cbxModel"
        Me.cbxModel.Size = New System.Drawing.Size(153, 21)
        Me.cbxModel.TabIndex = 1
        '
        'lblModel
        '
        Me.lblModel.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblModel.Location = New System.Drawing.Point(2, 2)
        Me.lblModel.Name = "lblModel"
        Me.lblModel.Size = New System.Drawing.Size(75, 21)
        Me.lblModel.TabIndex = 0
        Me.lblModel.Text = "Model"
        Me.lblModel.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'pnlVersion
        '
        Me.pnlVersion.Controls.Add(Me.cbxVersion)
        Me.pnlVersion.Controls.Add(Me.lblVersion)
        Me.pnlVersion.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlVersion.Location = New System.Drawing.Point(3, 66)
        Me.pnlVersion.Name = "pnlVersion"
        Me.pnlVersion.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlVersion.Size = New System.Drawing.Size(232, 25)
        Me.pnlVersion.TabIndex = 2
        '
        'cbxVersion
        '
        Me.cbxVersion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxVersion.FormattingEnabled = True
        Me.cbxVersion.Location = New System.Drawing.Point(77, 2)
        Me.cbxVersion.Name = "cbxVersion"
        Me.cbxVersion.Size = New System.Drawing.Size(153, 21)
        Me.cbxVersion.TabIndex = 1
        '
        'lblVersion
        '
        Me.lblVersion.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblVersion.Location = New System.Drawing.Point(2, 2)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(75, 21)
        Me.lblVersion.TabIndex = 0
        Me.lblVersion.Text = "Version"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'pnlPort
        '
        Me.pnlPort.Controls.Add(Me.cbxPort)
        Me.pnlPort.Controls.Add(Me.lblPort)
        Me.pnlPort.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPort.Location = New System.Drawing.Point(3, 91)
        Me.pnlPort.Name = "pnlPort"
        Me.pnlPort.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlPort.Size = New System.Drawing.Size(232, 25)
        Me.pnlPort.TabIndex = 3
        '
        'cbxPort
        '
        Me.cbxPort.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxPort.FormattingEnabled = True
        Me.cbxPort.Location = New System.Drawing.Point(77, 2)
        Me.cbxPort.Name = "cbxPort"
        Me.cbxPort.Size = New System.Drawing.Size(153, 21)
        Me.cbxPort.TabIndex = 1
        '
        'lblPort
        '
        Me.lblPort.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPort.Location = New System.Drawing.Point(2, 2)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(75, 21)
        Me.lblPort.TabIndex = 0
        Me.lblPort.Text = "Port"
        Me.lblPort.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'pnlUserID
        '
        Me.pnlUserID.Controls.Add(Me.txtUser)
        Me.pnlUserID.Controls.Add(Me.lblUser)
        Me.pnlUserID.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlUserID.Location = New System.Drawing.Point(3, 116)
        Me.pnlUserID.Name = "pnlUserID"
        Me.pnlUserID.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlUserID.Size = New System.Drawing.Size(232, 25)
        Me.pnlUserID.TabIndex = 4
        '
        'txtUser
        '
        Me.txtUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtUser.Location = New System.Drawing.Point(77, 2)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(153, 20)
        Me.txtUser.TabIndex = 1
        '
        'lblUser
        '
        Me.lblUser.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblUser.Location = New System.Drawing.Point(2, 2)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(75, 21)
        Me.lblUser.TabIndex = 0
        Me.lblUser.Text = "User"
        Me.lblUser.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'pnlPass
        '
        Me.pnlPass.Controls.Add(Me.txtPassword)
        Me.pnlPass.Controls.Add(Me.lblPassword)
        Me.pnlPass.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPass.Location = New System.Drawing.Point(3, 141)
        Me.pnlPass.Name = "pnlPass"
        Me.pnlPass.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlPass.Size = New System.Drawing.Size(232, 25)
        Me.pnlPass.TabIndex = 5
        '
        'txtPassword
        '
        Me.txtPassword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPassword.Location = New System.Drawing.Point(77, 2)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(153, 20)
        Me.txtPassword.TabIndex = 1
        '
        'lblPassword
        '
        Me.lblPassword.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPassword.Location = New System.Drawing.Point(2, 2)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(75, 21)
        Me.lblPassword.TabIndex = 0
        Me.lblPassword.Text = "Password"
        Me.lblPassword.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'gbxRouter
        '
        Me.gbxRouter.Controls.Add(Me.pnlPass)
        Me.gbxRouter.Controls.Add(Me.pnlUserID)
        Me.gbxRouter.Controls.Add(Me.pnlPort)
        Me.gbxRouter.Controls.Add(Me.pnlVersion)
        Me.gbxRouter.Controls.Add(Me.pnlModel)
        Me.gbxRouter.Controls.Add(Me.pnlMFG)
        Me.gbxRouter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxRouter.Location = New System.Drawing.Point(2, 2)
        Me.gbxRouter.Name = "gbxRouter"
        Me.gbxRouter.Size = New System.Drawing.Size(238, 168)
        Me.gbxRouter.TabIndex = 0
        Me.gbxRouter.TabStop = False
        '
        'frmRouterDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(242, 197)
        Me.Controls.Add(Me.gbxRouter)
        Me.Controls.Add(Me.pnlButtons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmRouterDialog"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.Text = "Router Configuration"
        Me.pnlButtons.ResumeLayout(False)
        Me.pnlMFG.ResumeLayout(False)
        Me.pnlModel.ResumeLayout(False)
        Me.pnlVersion.ResumeLayout(False)
        Me.pnlPort.ResumeLayout(False)
        Me.pnlUserID.ResumeLayout(False)
        Me.pnlUserID.PerformLayout()
        Me.pnlPass.ResumeLayout(False)
        Me.pnlPass.PerformLayout()
        Me.gbxRouter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblSpacer01 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents pnlMFG As System.Windows.Forms.Panel
    Friend WithEvents pnlModel As System.Windows.Forms.Panel
    Friend WithEvents pnlVersion As System.Windows.Forms.Panel
    Friend WithEvents pnlPort As System.Windows.Forms.Panel
    Friend WithEvents pnlUserID As System.Windows.Forms.Panel
    Friend WithEvents pnlPass As System.Windows.Forms.Panel
    Friend WithEvents gbxRouter As System.Windows.Forms.GroupBox
    Friend WithEvents cbxMFG As System.Windows.Forms.ComboBox
    Friend WithEvents lblManufacturer As System.Windows.Forms.Label
    Friend WithEvents cbxModel As System.Windows.Forms.ComboBox
    Friend WithEvents lblModel As System.Windows.Forms.Label
    Friend WithEvents cbxVersion As System.Windows.Forms.ComboBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents cbxPort As System.Windows.Forms.ComboBox
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
End Class
