<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProbeTracingCommandDialog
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProbeTracingCommandDialog))
        Me.dgvLoggingParameters = New System.Windows.Forms.DataGridView()
        Me.dgvcSectionID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvcSectionName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvcSectionLevels = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSendCommand = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.ttFormTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.llblSetAllLevelsUp = New System.Windows.Forms.LinkLabel()
        Me.llblSetAllLevelsDown = New System.Windows.Forms.LinkLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rbLoggingOn = New System.Windows.Forms.RadioButton()
        Me.rbLoggingOff = New System.Windows.Forms.RadioButton()
        Me.gbProbeTracing = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbLogFileSize = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        CType(Me.dgvLoggingParameters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbProbeTracing.SuspendLayout()
        Me.SuspendLayout()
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
        Me.dgvLoggingParameters.Size = New System.Drawing.Size(301, 227)
        Me.dgvLoggingParameters.TabIndex = 5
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
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(106, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Probe Tracing Levels"
        '
        'btnSendCommand
        '
        Me.btnSendCommand.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSendCommand.Location = New System.Drawing.Point(203, 369)
        Me.btnSendCommand.Name = "btnSendCommand"
        Me.btnSendCommand.Size = New System.Drawing.Size(110, 23)
        Me.btnSendCommand.TabIndex = 7
        Me.btnSendCommand.Text = "Send Command"
        Me.btnSendCommand.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(12, 369)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(110, 23)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'llblSetAllLevelsUp
        '
        Me.llblSetAllLevelsUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llblSetAllLevelsUp.AutoSize = True
        Me.llblSetAllLevelsUp.Location = New System.Drawing.Point(293, 55)
        Me.llblSetAllLevelsUp.Name = "llblSetAllLevelsUp"
        Me.llblSetAllLevelsUp.Size = New System.Drawing.Size(20, 13)
        Me.llblSetAllLevelsUp.TabIndex = 4
        Me.llblSetAllLevelsUp.TabStop = True
        Me.llblSetAllLevelsUp.Text = "Up"
        '
        'llblSetAllLevelsDown
        '
        Me.llblSetAllLevelsDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llblSetAllLevelsDown.AutoSize = True
        Me.llblSetAllLevelsDown.Location = New System.Drawing.Point(253, 55)
        Me.llblSetAllLevelsDown.Name = "llblSetAllLevelsDown"
        Me.llblSetAllLevelsDown.Size = New System.Drawing.Size(34, 13)
        Me.llblSetAllLevelsDown.TabIndex = 3
        Me.llblSetAllLevelsDown.TabStop = True
        Me.llblSetAllLevelsDown.Text = "Down"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(192, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "All Levels:"
        '
        'rbLoggingOn
        '
        Me.rbLoggingOn.AutoSize = True
        Me.rbLoggingOn.Checked = True
        Me.rbLoggingOn.Location = New System.Drawing.Point(10, 17)
        Me.rbLoggingOn.Name = "rbLoggingOn"
        Me.rbLoggingOn.Size = New System.Drawing.Size(39, 17)
        Me.rbLoggingOn.TabIndex = 0
        Me.rbLoggingOn.TabStop = True
        Me.rbLoggingOn.Text = "On"
        Me.rbLoggingOn.UseVisualStyleBackColor = True
        '
        'rbLoggingOff
        '
        Me.rbLoggingOff.AutoSize = True
        Me.rbLoggingOff.Location = New System.Drawing.Point(55, 17)
        Me.rbLoggingOff.Name = "rbLoggingOff"
        Me.rbLoggingOff.Size = New System.Drawing.Size(41, 17)
        Me.rbLoggingOff.TabIndex = 1
        Me.rbLoggingOff.Text = "Off"
        Me.rbLoggingOff.UseVisualStyleBackColor = True
        '
        'gbProbeTracing
        '
        Me.gbProbeTracing.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbProbeTracing.Controls.Add(Me.rbLoggingOff)
        Me.gbProbeTracing.Controls.Add(Me.rbLoggingOn)
        Me.gbProbeTracing.Location = New System.Drawing.Point(12, 12)
        Me.gbProbeTracing.Name = "gbProbeTracing"
        Me.gbProbeTracing.Size = New System.Drawing.Size(301, 40)
        Me.gbProbeTracing.TabIndex = 0
        Me.gbProbeTracing.TabStop = False
        Me.gbProbeTracing.Text = "Probe Tracing"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 307)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Max File Size"
        '
        'cmbLogFileSize
        '
        Me.cmbLogFileSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbLogFileSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLogFileSize.FormattingEnabled = True
        Me.cmbLogFileSize.Items.AddRange(New Object() {"", "100K", "500K", "1M", "2M", "3M", "5M", "10M", "100M", "500M", "1GB"})
        Me.cmbLogFileSize.Location = New System.Drawing.Point(87, 304)
        Me.cmbLogFileSize.Name = "cmbLogFileSize"
        Me.cmbLogFileSize.Size = New System.Drawing.Size(101, 21)
        Me.cmbLogFileSize.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(13, 338)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(286, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Note: Settings above may not reflect current Probe state."
        '
        'frmProbeTracingCommandDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(325, 404)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbLogFileSize)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.gbProbeTracing)
        Me.Controls.Add(Me.llblSetAllLevelsUp)
        Me.Controls.Add(Me.llblSetAllLevelsDown)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSendCommand)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgvLoggingParameters)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProbeTracingCommandDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Probe Tracing Command - EvvaLin Control Center"
        CType(Me.dgvLoggingParameters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbProbeTracing.ResumeLayout(False)
        Me.gbProbeTracing.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvLoggingParameters As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSendCommand As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ttFormTips As System.Windows.Forms.ToolTip
    Friend WithEvents llblSetAllLevelsUp As System.Windows.Forms.LinkLabel
    Friend WithEvents llblSetAllLevelsDown As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rbLoggingOn As System.Windows.Forms.RadioButton
    Friend WithEvents rbLoggingOff As System.Windows.Forms.RadioButton
    Friend WithEvents dgvcSectionID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvcSectionName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvcSectionLevels As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents gbProbeTracing As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cmbLogFileSize As ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
