<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDistributedApps
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDistributedApps))
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.boxAppLocater = New System.Windows.Forms.GroupBox()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.pnlRegFile2 = New System.Windows.Forms.Panel()
        Me.txtRegFile = New System.Windows.Forms.TextBox()
        Me.pnlRegFile = New System.Windows.Forms.Panel()
        Me.lblRegFile = New System.Windows.Forms.Label()
        Me.btnRegFile = New System.Windows.Forms.Button()
        Me.pnlUnInstall = New System.Windows.Forms.Panel()
        Me.txtUnInstall = New System.Windows.Forms.TextBox()
        Me.lblUnInstall = New System.Windows.Forms.Label()
        Me.pnlPostInstall = New System.Windows.Forms.Panel()
        Me.txtPostInstall = New System.Windows.Forms.TextBox()
        Me.lblPostInstall = New System.Windows.Forms.Label()
        Me.pnlCmdArgs = New System.Windows.Forms.Panel()
        Me.lblCmdArgs = New System.Windows.Forms.Label()
        Me.txtCmdArgs = New System.Windows.Forms.TextBox()
        Me.pnlFileBrowse = New System.Windows.Forms.Panel()
        Me.txtFileBrowse = New System.Windows.Forms.TextBox()
        Me.btnFileBrowse = New System.Windows.Forms.Button()
        Me.lblFileBrowse = New System.Windows.Forms.Label()
        Me.pnlInfo = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnAddNew = New System.Windows.Forms.Button()
        Me.pnlTop.SuspendLayout()
        Me.boxAppLocater.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.pnlRegFile2.SuspendLayout()
        Me.pnlRegFile.SuspendLayout()
        Me.pnlUnInstall.SuspendLayout()
        Me.pnlPostInstall.SuspendLayout()
        Me.pnlCmdArgs.SuspendLayout()
        Me.pnlFileBrowse.SuspendLayout()
        Me.pnlInfo.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.AutoScroll = True
        Me.pnlTop.BackColor = System.Drawing.SystemColors.Control
        Me.pnlTop.Controls.Add(Me.boxAppLocater)
        Me.pnlTop.Controls.Add(Me.pnlButtons)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(4, 4)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlTop.Size = New System.Drawing.Size(535, 463)
        Me.pnlTop.TabIndex = 0
        '
        'boxAppLocater
        '
        Me.boxAppLocater.Controls.Add(Me.pnlBottom)
        Me.boxAppLocater.Controls.Add(Me.pnlUnInstall)
        Me.boxAppLocater.Controls.Add(Me.pnlPostInstall)
        Me.boxAppLocater.Controls.Add(Me.pnlCmdArgs)
        Me.boxAppLocater.Controls.Add(Me.pnlFileBrowse)
        Me.boxAppLocater.Controls.Add(Me.pnlInfo)
        Me.boxAppLocater.Dock = System.Windows.Forms.DockStyle.Fill
        Me.boxAppLocater.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.boxAppLocater.Location = New System.Drawing.Point(5, 5)
        Me.boxAppLocater.Name = "boxAppLocater"
        Me.boxAppLocater.Size = New System.Drawing.Size(525, 422)
        Me.boxAppLocater.TabIndex = 0
        Me.boxAppLocater.TabStop = False
        Me.boxAppLocater.Text = "Tool && Tweak Settings"
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.Control
        Me.pnlBottom.Controls.Add(Me.pnlRegFile2)
        Me.pnlBottom.Controls.Add(Me.pnlRegFile)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBottom.Location = New System.Drawing.Point(3, 259)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlBottom.Size = New System.Drawing.Size(519, 160)
        Me.pnlBottom.TabIndex = 5
        '
        'pnlRegFile2
        '
        Me.pnlRegFile2.Controls.Add(Me.txtRegFile)
        Me.pnlRegFile2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlRegFile2.Location = New System.Drawing.Point(5, 31)
        Me.pnlRegFile2.Name = "pnlRegFile2"
        Me.pnlRegFile2.Size = New System.Drawing.Size(509, 124)
        Me.pnlRegFile2.TabIndex = 9
        '
        'txtRegFile
        '
        Me.txtRegFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtRegFile.Location = New System.Drawing.Point(0, 0)
        Me.txtRegFile.Multiline = True
        Me.txtRegFile.Name = "txtRegFile"
        Me.txtRegFile.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRegFile.Size = New System.Drawing.Size(509, 124)
        Me.txtRegFile.TabIndex = 0
        '
        'pnlRegFile
        '
        Me.pnlRegFile.Controls.Add(Me.lblRegFile)
        Me.pnlRegFile.Controls.Add(Me.btnRegFile)
        Me.pnlRegFile.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlRegFile.Location = New System.Drawing.Point(5, 5)
        Me.pnlRegFile.Name = "pnlRegFile"
        Me.pnlRegFile.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.pnlRegFile.Size = New System.Drawing.Size(509, 26)
        Me.pnlRegFile.TabIndex = 8
        '
        'lblRegFile
        '
        Me.lblRegFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRegFile.Location = New System.Drawing.Point(0, 0)
        Me.lblRegFile.Name = "lblRegFile"
        Me.lblRegFile.Size = New System.Drawing.Size(401, 21)
        Me.lblRegFile.TabIndex = 0
        Me.lblRegFile.Text = "Browse for the Registry File to include."
        Me.lblRegFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnRegFile
        '
        Me.btnRegFile.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnRegFile.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRegFile.Location = New System.Drawing.Point(401, 0)
        Me.btnRegFile.Name = "btnRegFile"
        Me.btnRegFile.Size = New System.Drawing.Size(108, 21)
        Me.btnRegFile.TabIndex = 0
        Me.btnRegFile.Text = "Browse for File"
        '
        'pnlUnInstall
        '
        Me.pnlUnInstall.Controls.Add(Me.txtUnInstall)
        Me.pnlUnInstall.Controls.Add(Me.lblUnInstall)
        Me.pnlUnInstall.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlUnInstall.Location = New System.Drawing.Point(3, 211)
        Me.pnlUnInstall.Name = "pnlUnInstall"
        Me.pnlUnInstall.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlUnInstall.Size = New System.Drawing.Size(519, 48)
        Me.pnlUnInstall.TabIndex = 4
        '
        'txtUnInstall
        '
        Me.txtUnInstall.BackColor = System.Drawing.SystemColors.Window
        Me.txtUnInstall.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtUnInstall.Location = New System.Drawing.Point(5, 23)
        Me.txtUnInstall.Name = "txtUnInstall"
        Me.txtUnInstall.Size = New System.Drawing.Size(509, 20)
        Me.txtUnInstall.TabIndex = 0
        '
        'lblUnInstall
        '
        Me.lblUnInstall.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblUnInstall.Location = New System.Drawing.Point(5, 5)
        Me.lblUnInstall.Name = "lblUnInstall"
        Me.lblUnInstall.Size = New System.Drawing.Size(509, 18)
        Me.lblUnInstall.TabIndex = 0
        Me.lblUnInstall.Text = "Enter an Uninstall Command including Parameters."
        '
        'pnlPostInstall
        '
        Me.pnlPostInstall.Controls.Add(Me.txtPostInstall)
        Me.pnlPostInstall.Controls.Add(Me.lblPostInstall)
        Me.pnlPostInstall.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPostInstall.Location = New System.Drawing.Point(3, 163)
        Me.pnlPostInstall.Name = "pnlPostInstall"
        Me.pnlPostInstall.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlPostInstall.Size = New System.Drawing.Size(519, 48)
        Me.pnlPostInstall.TabIndex = 3
        '
        'txtPostInstall
        '
        Me.txtPostInstall.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtPostInstall.Location = New System.Drawing.Point(5, 23)
        Me.txtPostInstall.Name = "txtPostInstall"
        Me.txtPostInstall.Size = New System.Drawing.Size(509, 20)
        Me.txtPostInstall.TabIndex = 0
        '
        'lblPostInstall
        '
        Me.lblPostInstall.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblPostInstall.Location = New System.Drawing.Point(5, 5)
        Me.lblPostInstall.Name = "lblPostInstall"
        Me.lblPostInstall.Size = New System.Drawing.Size(509, 18)
        Me.lblPostInstall.TabIndex = 0
        Me.lblPostInstall.Text = "Post Install ( Another Command to Run on the Command Line )"
        '
        'pnlCmdArgs
        '
        Me.pnlCmdArgs.BackColor = System.Drawing.SystemColors.Control
        Me.pnlCmdArgs.Controls.Add(Me.lblCmdArgs)
        Me.pnlCmdArgs.Controls.Add(Me.txtCmdArgs)
        Me.pnlCmdArgs.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCmdArgs.Location = New System.Drawing.Point(3, 115)
        Me.pnlCmdArgs.Name = "pnlCmdArgs"
        Me.pnlCmdArgs.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlCmdArgs.Size = New System.Drawing.Size(519, 48)
        Me.pnlCmdArgs.TabIndex = 2
        '
        'lblCmdArgs
        '
        Me.lblCmdArgs.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblCmdArgs.Location = New System.Drawing.Point(5, 5)
        Me.lblCmdArgs.Name = "lblCmdArgs"
        Me.lblCmdArgs.Size = New System.Drawing.Size(399, 18)
        Me.lblCmdArgs.TabIndex = 0
        Me.lblCmdArgs.Text = "Enter any command line arguments you wish to use with above file."
        '
        'txtCmdArgs
        '
        Me.txtCmdArgs.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtCmdArgs.Location = New System.Drawing.Point(5, 23)
        Me.txtCmdArgs.Name = "txtCmdArgs"
        Me.txtCmdArgs.Size = New System.Drawing.Size(509, 20)
        Me.txtCmdArgs.TabIndex = 0
        '
        'pnlFileBrowse
        '
        Me.pnlFileBrowse.Controls.Add(Me.txtFileBrowse)
        Me.pnlFileBrowse.Controls.Add(Me.btnFileBrowse)
        Me.pnlFileBrowse.Controls.Add(Me.lblFileBrowse)
        Me.pnlFileBrowse.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFileBrowse.Location = New System.Drawing.Point(3, 66)
        Me.pnlFileBrowse.Name = "pnlFileBrowse"
        Me.pnlFileBrowse.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlFileBrowse.Size = New System.Drawing.Size(519, 49)
        Me.pnlFileBrowse.TabIndex = 1
        '
        'txtFileBrowse
        '
        Me.txtFileBrowse.BackColor = System.Drawing.Color.White
        Me.txtFileBrowse.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFileBrowse.Location = New System.Drawing.Point(5, 23)
        Me.txtFileBrowse.Name = "txtFileBrowse"
        Me.txtFileBrowse.Size = New System.Drawing.Size(401, 20)
        Me.txtFileBrowse.TabIndex = 0
        '
        'btnFileBrowse
        '
        Me.btnFileBrowse.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnFileBrowse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnFileBrowse.Location = New System.Drawing.Point(406, 23)
        Me.btnFileBrowse.Name = "btnFileBrowse"
        Me.btnFileBrowse.Size = New System.Drawing.Size(108, 21)
        Me.btnFileBrowse.TabIndex = 1
        Me.btnFileBrowse.Text = "Browse for File"
        '
        'lblFileBrowse
        '
        Me.lblFileBrowse.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblFileBrowse.Location = New System.Drawing.Point(5, 5)
        Me.lblFileBrowse.Name = "lblFileBrowse"
        Me.lblFileBrowse.Size = New System.Drawing.Size(509, 18)
        Me.lblFileBrowse.TabIndex = 0
        Me.lblFileBrowse.Text = "Enter the full path including the Setup filename to download and execute. (Optional)"
        '
        'pnlInfo
        '
        Me.pnlInfo.Controls.Add(Me.Panel1)
        Me.pnlInfo.Controls.Add(Me.Panel2)
        Me.pnlInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlInfo.Location = New System.Drawing.Point(3, 16)
        Me.pnlInfo.Name = "pnlInfo"
        Me.pnlInfo.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlInfo.Size = New System.Drawing.Size(519, 50)
        Me.pnlInfo.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtDescription)
        Me.Panel1.Controls.Add(Me.lblDescription)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(248, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(1)
        Me.Panel1.Size = New System.Drawing.Size(266, 40)
        Me.Panel1.TabIndex = 1
        '
        'txtDescription
        '
        Me.txtDescription.BackColor = System.Drawing.Color.MistyRose
        Me.txtDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDescription.Location = New System.Drawing.Point(76, 1)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(189, 38)
        Me.txtDescription.TabIndex = 0
        '
        'lblDescription
        '
        Me.lblDescription.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblDescription.Location = New System.Drawing.Point(1, 1)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(75, 38)
        Me.lblDescription.TabIndex = 0
        Me.lblDescription.Text = "Enter a Description  >"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtName)
        Me.Panel2.Controls.Add(Me.lblName)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(5, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(1, 1, 5, 1)
        Me.Panel2.Size = New System.Drawing.Size(243, 40)
        Me.Panel2.TabIndex = 0
        '
        'txtName
        '
        Me.txtName.BackColor = System.Drawing.Color.MistyRose
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtName.Location = New System.Drawing.Point(1, 19)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(237, 20)
        Me.txtName.TabIndex = 0
        '
        'lblName
        '
        Me.lblName.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblName.Location = New System.Drawing.Point(1, 1)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(237, 18)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Enter a name to display"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.btnExport)
        Me.pnlButtons.Controls.Add(Me.Label2)
        Me.pnlButtons.Controls.Add(Me.btnCancel)
        Me.pnlButtons.Controls.Add(Me.Label1)
        Me.pnlButtons.Controls.Add(Me.btnAddNew)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Location = New System.Drawing.Point(5, 427)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlButtons.Size = New System.Drawing.Size(525, 31)
        Me.pnlButtons.TabIndex = 1
        '
        'btnExport
        '
        Me.btnExport.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnExport.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnExport.Location = New System.Drawing.Point(285, 5)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(75, 21)
        Me.btnExport.TabIndex = 0
        Me.btnExport.Text = "Export"
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label2.Location = New System.Drawing.Point(360, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(5, 21)
        Me.Label2.TabIndex = 4
        '
        'btnCancel
        '
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(365, 5)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 21)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label1.Location = New System.Drawing.Point(440, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(5, 21)
        Me.Label1.TabIndex = 2
        '
        'btnAddNew
        '
        Me.btnAddNew.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAddNew.Enabled = False
        Me.btnAddNew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAddNew.Location = New System.Drawing.Point(445, 5)
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.Size = New System.Drawing.Size(75, 21)
        Me.btnAddNew.TabIndex = 2
        Me.btnAddNew.Text = "Add New"
        '
        'frmDistributedApps
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Gray
        Me.ClientSize = New System.Drawing.Size(543, 471)
        Me.Controls.Add(Me.pnlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDistributedApps"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.Text = "Tools and Tweaks"
        Me.pnlTop.ResumeLayout(False)
        Me.boxAppLocater.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlRegFile2.ResumeLayout(False)
        Me.pnlRegFile2.PerformLayout()
        Me.pnlRegFile.ResumeLayout(False)
        Me.pnlUnInstall.ResumeLayout(False)
        Me.pnlUnInstall.PerformLayout()
        Me.pnlPostInstall.ResumeLayout(False)
        Me.pnlPostInstall.PerformLayout()
        Me.pnlCmdArgs.ResumeLayout(False)
        Me.pnlCmdArgs.PerformLayout()
        Me.pnlFileBrowse.ResumeLayout(False)
        Me.pnlFileBrowse.PerformLayout()
        Me.pnlInfo.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents boxAppLocater As System.Windows.Forms.GroupBox
    Friend WithEvents txtCmdArgs As System.Windows.Forms.TextBox
    Friend WithEvents txtFileBrowse As System.Windows.Forms.TextBox
    Friend WithEvents lblFileBrowse As System.Windows.Forms.Label
    Friend WithEvents lblCmdArgs As System.Windows.Forms.Label
    Friend WithEvents pnlFileBrowse As System.Windows.Forms.Panel
    Friend WithEvents pnlCmdArgs As System.Windows.Forms.Panel
    Friend WithEvents pnlPostInstall As System.Windows.Forms.Panel
    Friend WithEvents txtPostInstall As System.Windows.Forms.TextBox
    Friend WithEvents lblPostInstall As System.Windows.Forms.Label
    Friend WithEvents btnFileBrowse As System.Windows.Forms.Button
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents btnAddNew As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents pnlInfo As System.Windows.Forms.Panel
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents pnlUnInstall As System.Windows.Forms.Panel
    Friend WithEvents lblUnInstall As System.Windows.Forms.Label
    Friend WithEvents txtUnInstall As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlRegFile2 As System.Windows.Forms.Panel
    Friend WithEvents txtRegFile As System.Windows.Forms.TextBox
    Friend WithEvents pnlRegFile As System.Windows.Forms.Panel
    Friend WithEvents lblRegFile As System.Windows.Forms.Label
    Friend WithEvents btnRegFile As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
