<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgentTracingDialog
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgentTracingDialog))
        Me.gbAgentTracing = New System.Windows.Forms.GroupBox()
        Me.rbLoggingOff = New System.Windows.Forms.RadioButton()
        Me.rbLoggingOn = New System.Windows.Forms.RadioButton()
        Me.llblSetAllLevelsUp = New System.Windows.Forms.LinkLabel()
        Me.llblSetAllLevelsDown = New System.Windows.Forms.LinkLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSendCommand = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgvLoggingParameters = New System.Windows.Forms.DataGridView()
        Me.dgvcSectionID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvcSectionName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvcSectionLevels = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.gbAgentTracing.SuspendLayout()
        CType(Me.dgvLoggingParameters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbAgentTracing
        '
        Me.gbAgentTracing.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbAgentTracing.Controls.Add(Me.rbLoggingOff)
        Me.gbAgentTracing.Controls.Add(Me.rbLoggingOn)
        Me.gbAgentTracing.Location = New System.Drawing.Point(12, 12)
        Me.gbAgentTracing.Name = "gbAgentTracing"
        Me.gbAgentTracing.Size = New System.Drawing.Size(270, 40)
        Me.gbAgentTracing.TabIndex = 18
        Me.gbAgentTracing.TabStop = False
        Me.gbAgentTracing.Text = "Agent Tracing"
        '
        'rbLoggingOff
        '
        Me.rbLoggingOff.AutoSize = True
        Me.rbLoggingOff.Location = New System.Drawing.Point(55, 17)
        Me.rbLoggingOff.Name = "rbLoggingOff"
        Me.rbLoggingOff.Size = New System.Drawing.Size(39, 17)
        Me.rbLoggingOff.TabIndex = 9
        Me.rbLoggingOff.Text = "Off"
        Me.rbLoggingOff.UseVisualStyleBackColor = True
        '
        'rbLoggingOn
        '
        Me.rbLoggingOn.AutoSize = True
        Me.rbLoggingOn.Checked = True
        Me.rbLoggingOn.Location = New System.Drawing.Point(10, 17)
        Me.rbLoggingOn.Name = "rbLoggingOn"
        Me.rbLoggingOn.Size = New System.Drawing.Size(39, 17)
        Me.rbLoggingOn.TabIndex = 9
        Me.rbLoggingOn.TabStop = True
        Me.rbLoggingOn.Text = "On"
        Me.rbLoggingOn.UseVisualStyleBackColor = True
        '
        'llblSetAllLevelsUp
        '
        Me.llblSetAllLevelsUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llblSetAllLevelsUp.AutoSize = True
        Me.llblSetAllLevelsUp.Location = New System.Drawing.Point(262, 55)
        Me.llblSetAllLevelsUp.Name = "llblSetAllLevelsUp"
        Me.llblSetAllLevelsUp.Size = New System.Drawing.Size(21, 13)
        Me.llblSetAllLevelsUp.TabIndex = 16
        Me.llblSetAllLevelsUp.TabStop = True
        Me.llblSetAllLevelsUp.Text = "Up"
        '
        'llblSetAllLevelsDown
        '
        Me.llblSetAllLevelsDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llblSetAllLevelsDown.AutoSize = True
        Me.llblSetAllLevelsDown.Location = New System.Drawing.Point(222, 55)
        Me.llblSetAllLevelsDown.Name = "llblSetAllLevelsDown"
        Me.llblSetAllLevelsDown.Size = New System.Drawing.Size(35, 13)
        Me.llblSetAllLevelsDown.TabIndex = 17
        Me.llblSetAllLevelsDown.TabStop = True
        Me.llblSetAllLevelsDown.Text = "Down"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(161, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "All Levels:"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(12, 317)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(110, 23)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSendCommand
        '
        Me.btnSendCommand.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSendCommand.Location = New System.Drawing.Point(172, 317)
        Me.btnSendCommand.Name = "btnSendCommand"
        Me.btnSendCommand.Size = New System.Drawing.Size(110, 23)
        Me.btnSendCommand.TabIndex = 14
        Me.btnSendCommand.Text = "Send Command"
        Me.btnSendCommand.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Agent Tracing Levels"
        '
        'dgvLoggingParameters
        '
        Me.dgvLoggingParameters.AllowUserToAddRows = False
        Me.dgvLoggingParameters.AllowUserToDeleteRows = False
        Me.dgvLoggingParameters.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgvLoggingParameters.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvLoggingParameters.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvLoggingParameters.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvLoggingParameters.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvLoggingParameters.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLoggingParameters.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvcSectionID, Me.dgvcSectionName, Me.dgvcSectionLevels})
        Me.dgvLoggingParameters.GridColor = System.Drawing.SystemColors.Window
        Me.dgvLoggingParameters.Location = New System.Drawing.Point(12, 71)
        Me.dgvLoggingParameters.Name = "dgvLoggingParameters"
        Me.dgvLoggingParameters.RowHeadersVisible = False
        Me.dgvLoggingParameters.Size = New System.Drawing.Size(270, 240)
        Me.dgvLoggingParameters.TabIndex = 11
        '
        'dgvcSectionID
        '
        Me.dgvcSectionID.DataPropertyName = "SectionID"
        Me.dgvcSectionID.HeaderText = "SectionID"
        Me.dgvcSectionID.Name = "dgvcSectionID"
        Me.dgvcSectionID.ReadOnly = True
        Me.dgvcSectionID.Visible = False
        '
        'dgvcSectionName
        '
        Me.dgvcSectionName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgvcSectionName.DataPropertyName = "SectionName"
        Me.dgvcSectionName.HeaderText = "Section"
        Me.dgvcSectionName.Name = "dgvcSectionName"
        Me.dgvcSectionName.ReadOnly = True
        '
        'dgvcSectionLevels
        '
        Me.dgvcSectionLevels.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgvcSectionLevels.DataPropertyName = "SectionLevels"
        Me.dgvcSectionLevels.HeaderText = "Level"
        Me.dgvcSectionLevels.Name = "dgvcSectionLevels"
        '
        'frmAgentTracingDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(294, 352)
        Me.Controls.Add(Me.gbAgentTracing)
        Me.Controls.Add(Me.llblSetAllLevelsUp)
        Me.Controls.Add(Me.llblSetAllLevelsDown)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSendCommand)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgvLoggingParameters)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAgentTracingDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Agent Tracing Command - EvvaLin Control Center"
        Me.gbAgentTracing.ResumeLayout(False)
        Me.gbAgentTracing.PerformLayout()
        CType(Me.dgvLoggingParameters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbAgentTracing As System.Windows.Forms.GroupBox
    Friend WithEvents rbLoggingOff As System.Windows.Forms.RadioButton
    Friend WithEvents rbLoggingOn As System.Windows.Forms.RadioButton
    Friend WithEvents llblSetAllLevelsUp As System.Windows.Forms.LinkLabel
    Friend WithEvents llblSetAllLevelsDown As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSendCommand As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgvLoggingParameters As System.Windows.Forms.DataGridView
    Friend WithEvents dgvcSectionID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvcSectionName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvcSectionLevels As System.Windows.Forms.DataGridViewComboBoxColumn
End Class
