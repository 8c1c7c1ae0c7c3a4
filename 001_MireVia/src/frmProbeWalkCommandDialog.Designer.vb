<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProbeWalkCommandDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProbeWalkCommandDialog))
        Me.chkResultsLimit = New System.Windows.Forms.CheckBox()
        Me.chkStartingOID = New System.Windows.Forms.CheckBox()
        Me.pbSnmpWalkProgress = New System.Windows.Forms.ProgressBar()
        Me.btnSendCommand = New System.Windows.Forms.Button()
        Me.btnOidSelector = New System.Windows.Forms.Button()
        Me.txtStartOID = New System.Windows.Forms.TextBox()
        Me.txtCommandResults = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.nudResultsLimit = New System.Windows.Forms.NumericUpDown()
        Me.bgwSnmpWalkCommand = New System.ComponentModel.BackgroundWorker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDeviceName = New System.Windows.Forms.TextBox()
        CType(Me.nudResultsLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkResultsLimit
        '
        Me.chkResultsLimit.AutoSize = True
        Me.chkResultsLimit.Location = New System.Drawing.Point(12, 69)
        Me.chkResultsLimit.Name = "chkResultsLimit"
        Me.chkResultsLimit.Size = New System.Drawing.Size(88, 17)
        Me.chkResultsLimit.TabIndex = 5
        Me.chkResultsLimit.Text = "Results Limit:"
        Me.chkResultsLimit.UseVisualStyleBackColor = True
        '
        'chkStartingOID
        '
        Me.chkStartingOID.AutoSize = True
        Me.chkStartingOID.Location = New System.Drawing.Point(12, 42)
        Me.chkStartingOID.Name = "chkStartingOID"
        Me.chkStartingOID.Size = New System.Drawing.Size(87, 17)
        Me.chkStartingOID.TabIndex = 2
        Me.chkStartingOID.Text = "Starting OID:"
        Me.chkStartingOID.UseVisualStyleBackColor = True
        '
        'pbSnmpWalkProgress
        '
        Me.pbSnmpWalkProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbSnmpWalkProgress.Location = New System.Drawing.Point(121, 189)
        Me.pbSnmpWalkProgress.Name = "pbSnmpWalkProgress"
        Me.pbSnmpWalkProgress.Size = New System.Drawing.Size(133, 23)
        Me.pbSnmpWalkProgress.TabIndex = 10
        Me.pbSnmpWalkProgress.Visible = False
        '
        'btnSendCommand
        '
        Me.btnSendCommand.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSendCommand.Location = New System.Drawing.Point(260, 189)
        Me.btnSendCommand.Name = "btnSendCommand"
        Me.btnSendCommand.Size = New System.Drawing.Size(103, 23)
        Me.btnSendCommand.TabIndex = 11
        Me.btnSendCommand.Text = "Send Command"
        Me.btnSendCommand.UseVisualStyleBackColor = True
        '
        'btnOidSelector
        '
        Me.btnOidSelector.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOidSelector.Enabled = False
        Me.btnOidSelector.Location = New System.Drawing.Point(325, 38)
        Me.btnOidSelector.Name = "btnOidSelector"
        Me.btnOidSelector.Size = New System.Drawing.Size(38, 23)
        Me.btnOidSelector.TabIndex = 4
        Me.btnOidSelector.Text = "..."
        Me.btnOidSelector.UseVisualStyleBackColor = True
        '
        'txtStartOID
        '
        Me.txtStartOID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStartOID.Enabled = False
        Me.txtStartOID.Location = New System.Drawing.Point(111, 40)
        Me.txtStartOID.Name = "txtStartOID"
        Me.txtStartOID.Size = New System.Drawing.Size(208, 20)
        Me.txtStartOID.TabIndex = 3
        '
        'txtCommandResults
        '
        Me.txtCommandResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCommandResults.Location = New System.Drawing.Point(111, 96)
        Me.txtCommandResults.Multiline = True
        Me.txtCommandResults.Name = "txtCommandResults"
        Me.txtCommandResults.ReadOnly = True
        Me.txtCommandResults.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCommandResults.Size = New System.Drawing.Size(252, 87)
        Me.txtCommandResults.TabIndex = 8
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(9, 99)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(95, 13)
        Me.Label43.TabIndex = 7
        Me.Label43.Text = "Command Results:"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(12, 189)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(103, 23)
        Me.btnClose.TabIndex = 9
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'nudResultsLimit
        '
        Me.nudResultsLimit.Enabled = False
        Me.nudResultsLimit.Location = New System.Drawing.Point(111, 68)
        Me.nudResultsLimit.Maximum = New Decimal(New Integer() {6000, 0, 0, 0})
        Me.nudResultsLimit.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudResultsLimit.Name = "nudResultsLimit"
        Me.nudResultsLimit.Size = New System.Drawing.Size(73, 20)
        Me.nudResultsLimit.TabIndex = 6
        Me.nudResultsLimit.Value = New Decimal(New Integer() {400, 0, 0, 0})
        '
        'bgwSnmpWalkCommand
        '
        Me.bgwSnmpWalkCommand.WorkerReportsProgress = True
        Me.bgwSnmpWalkCommand.WorkerSupportsCancellation = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Device Name:"
        '
        'txtDeviceName
        '
        Me.txtDeviceName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDeviceName.Enabled = False
        Me.txtDeviceName.Location = New System.Drawing.Point(111, 12)
        Me.txtDeviceName.Name = "txtDeviceName"
        Me.txtDeviceName.ReadOnly = True
        Me.txtDeviceName.Size = New System.Drawing.Size(208, 20)
        Me.txtDeviceName.TabIndex = 1
        '
        'frmProbeWalkCommandDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(375, 224)
        Me.Controls.Add(Me.nudResultsLimit)
        Me.Controls.Add(Me.chkResultsLimit)
        Me.Controls.Add(Me.chkStartingOID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.pbSnmpWalkProgress)
        Me.Controls.Add(Me.txtCommandResults)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSendCommand)
        Me.Controls.Add(Me.txtDeviceName)
        Me.Controls.Add(Me.txtStartOID)
        Me.Controls.Add(Me.btnOidSelector)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(320, 220)
        Me.Name = "frmProbeWalkCommandDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "SNMP Walk Command - Northwind Control Center"
        CType(Me.nudResultsLimit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkResultsLimit As System.Windows.Forms.CheckBox
    Friend WithEvents chkStartingOID As System.Windows.Forms.CheckBox
    Friend WithEvents pbSnmpWalkProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents btnSendCommand As System.Windows.Forms.Button
    Friend WithEvents btnOidSelector As System.Windows.Forms.Button
    Friend WithEvents txtStartOID As System.Windows.Forms.TextBox
    Friend WithEvents txtCommandResults As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents nudResultsLimit As System.Windows.Forms.NumericUpDown
    Friend WithEvents bgwSnmpWalkCommand As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDeviceName As System.Windows.Forms.TextBox
End Class
