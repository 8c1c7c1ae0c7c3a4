<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProbeAdvConfig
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProbeAdvConfig))
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.gbThrottling = New System.Windows.Forms.GroupBox()
        Me.nuProbeComm = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblPortScanTimer = New System.Windows.Forms.Label()
        Me.lblScanTimer = New System.Windows.Forms.Label()
        Me.lblIPScans = New System.Windows.Forms.Label()
        Me.nuPortScans = New System.Windows.Forms.NumericUpDown()
        Me.nuIPScans = New System.Windows.Forms.NumericUpDown()
        Me.nuConcurrentScans = New System.Windows.Forms.NumericUpDown()
        Me.gbDataCollection = New System.Windows.Forms.GroupBox()
        Me.tbCollectionPorts = New System.Windows.Forms.TextBox()
        Me.lblCustomPorts = New System.Windows.Forms.Label()
        Me.cbCollectionMode = New System.Windows.Forms.ComboBox()
        Me.lblCollectionMode = New System.Windows.Forms.Label()
        Me.gbResourceUsage = New System.Windows.Forms.GroupBox()
        Me.lblMax = New System.Windows.Forms.Label()
        Me.lblMin = New System.Windows.Forms.Label()
        Me.tbResourceUsage = New System.Windows.Forms.TrackBar()
        Me.tbResourceUsageToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.gbThrottling.SuspendLayout()
        CType(Me.nuProbeComm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nuPortScans, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nuIPScans, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nuConcurrentScans, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDataCollection.SuspendLayout()
        Me.gbResourceUsage.SuspendLayout()
        CType(Me.tbResourceUsage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(192, 397)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(273, 397)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'gbThrottling
        '
        Me.gbThrottling.Controls.Add(Me.nuProbeComm)
        Me.gbThrottling.Controls.Add(Me.Label1)
        Me.gbThrottling.Controls.Add(Me.lblPortScanTimer)
        Me.gbThrottling.Controls.Add(Me.lblScanTimer)
        Me.gbThrottling.Controls.Add(Me.lblIPScans)
        Me.gbThrottling.Controls.Add(Me.nuPortScans)
        Me.gbThrottling.Controls.Add(Me.nuIPScans)
        Me.gbThrottling.Controls.Add(Me.nuConcurrentScans)
        Me.gbThrottling.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbThrottling.Location = New System.Drawing.Point(12, 17)
        Me.gbThrottling.Name = "gbThrottling"
        Me.gbThrottling.Size = New System.Drawing.Size(336, 144)
        Me.gbThrottling.TabIndex = 3
        Me.gbThrottling.TabStop = False
        Me.gbThrottling.Text = "Discovery/Detection Throttling"
        '
        'nuProbeComm
        '
        Me.nuProbeComm.Location = New System.Drawing.Point(196, 106)
        Me.nuProbeComm.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.nuProbeComm.Minimum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.nuProbeComm.Name = "nuProbeComm"
        Me.nuProbeComm.Size = New System.Drawing.Size(120, 20)
        Me.nuProbeComm.TabIndex = 7
        Me.tbResourceUsageToolTip.SetToolTip(Me.nuProbeComm, "Time in seconds between probe check in")
        Me.nuProbeComm.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 108)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(133, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Probe Check-in Frequency"
        '
        'lblPortScanTimer
        '
        Me.lblPortScanTimer.AutoSize = True
        Me.lblPortScanTimer.Location = New System.Drawing.Point(25, 80)
        Me.lblPortScanTimer.Name = "lblPortScanTimer"
        Me.lblPortScanTimer.Size = New System.Drawing.Size(149, 13)
        Me.lblPortScanTimer.TabIndex = 5
        Me.lblPortScanTimer.Text = "Seconds Between Port Scans"
        '
        'lblScanTimer
        '
        Me.lblScanTimer.AutoSize = True
        Me.lblScanTimer.Location = New System.Drawing.Point(25, 56)
        Me.lblScanTimer.Name = "lblScanTimer"
        Me.lblScanTimer.Size = New System.Drawing.Size(140, 13)
        Me.lblScanTimer.TabIndex = 4
        Me.lblScanTimer.Text = "Seconds Between IP Scans"
        '
        'lblIPScans
        '
        Me.lblIPScans.AutoSize = True
        Me.lblIPScans.Location = New System.Drawing.Point(25, 30)
        Me.lblIPScans.Name = "lblIPScans"
        Me.lblIPScans.Size = New System.Drawing.Size(105, 13)
        Me.lblIPScans.TabIndex = 3
        Me.lblIPScans.Text = "Concurrent IP Scans"
        '
        'nuPortScans
        '
        Me.nuPortScans.Location = New System.Drawing.Point(195, 80)
        Me.nuPortScans.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nuPortScans.Name = "nuPortScans"
        Me.nuPortScans.Size = New System.Drawing.Size(120, 20)
        Me.nuPortScans.TabIndex = 2
        Me.tbResourceUsageToolTip.SetToolTip(Me.nuPortScans, "Interval between scanning individual ports.")
        Me.nuPortScans.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'nuIPScans
        '
        Me.nuIPScans.Location = New System.Drawing.Point(195, 54)
        Me.nuIPScans.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.nuIPScans.Name = "nuIPScans"
        Me.nuIPScans.Size = New System.Drawing.Size(120, 20)
        Me.nuIPScans.TabIndex = 1
        Me.tbResourceUsageToolTip.SetToolTip(Me.nuIPScans, "Interval between IP address scans.")
        '
        'nuConcurrentScans
        '
        Me.nuConcurrentScans.Location = New System.Drawing.Point(195, 28)
        Me.nuConcurrentScans.Name = "nuConcurrentScans"
        Me.nuConcurrentScans.Size = New System.Drawing.Size(120, 20)
        Me.nuConcurrentScans.TabIndex = 0
        Me.tbResourceUsageToolTip.SetToolTip(Me.nuConcurrentScans, "IP addresses to scan at once.")
        '
        'gbDataCollection
        '
        Me.gbDataCollection.Controls.Add(Me.tbCollectionPorts)
        Me.gbDataCollection.Controls.Add(Me.lblCustomPorts)
        Me.gbDataCollection.Controls.Add(Me.cbCollectionMode)
        Me.gbDataCollection.Controls.Add(Me.lblCollectionMode)
        Me.gbDataCollection.Location = New System.Drawing.Point(12, 167)
        Me.gbDataCollection.Name = "gbDataCollection"
        Me.gbDataCollection.Size = New System.Drawing.Size(336, 93)
        Me.gbDataCollection.TabIndex = 4
        Me.gbDataCollection.TabStop = False
        Me.gbDataCollection.Text = "Port Data Collection"
        '
        'tbCollectionPorts
        '
        Me.tbCollectionPorts.Enabled = False
        Me.tbCollectionPorts.Location = New System.Drawing.Point(27, 64)
        Me.tbCollectionPorts.Multiline = True
        Me.tbCollectionPorts.Name = "tbCollectionPorts"
        Me.tbCollectionPorts.Size = New System.Drawing.Size(289, 20)
        Me.tbCollectionPorts.TabIndex = 3
        Me.tbCollectionPorts.Text = "80,443"
        '
        'lblCustomPorts
        '
        Me.lblCustomPorts.AutoSize = True
        Me.lblCustomPorts.Location = New System.Drawing.Point(25, 48)
        Me.lblCustomPorts.Name = "lblCustomPorts"
        Me.lblCustomPorts.Size = New System.Drawing.Size(118, 13)
        Me.lblCustomPorts.TabIndex = 2
        Me.lblCustomPorts.Text = "Custom Collection Ports"
        '
        'cbCollectionMode
        '
        Me.cbCollectionMode.FormattingEnabled = True
        Me.cbCollectionMode.Items.AddRange(New Object() {"<No Collection>", "<Default Ports>", "Custom Ports"})
        Me.cbCollectionMode.Location = New System.Drawing.Point(195, 19)
        Me.cbCollectionMode.Name = "cbCollectionMode"
        Me.cbCollectionMode.Size = New System.Drawing.Size(121, 21)
        Me.cbCollectionMode.TabIndex = 1
        '
        'lblCollectionMode
        '
        Me.lblCollectionMode.AutoSize = True
        Me.lblCollectionMode.Location = New System.Drawing.Point(25, 22)
        Me.lblCollectionMode.Name = "lblCollectionMode"
        Me.lblCollectionMode.Size = New System.Drawing.Size(83, 13)
        Me.lblCollectionMode.TabIndex = 0
        Me.lblCollectionMode.Text = "Collection Mode"
        '
        'gbResourceUsage
        '
        Me.gbResourceUsage.Controls.Add(Me.lblMax)
        Me.gbResourceUsage.Controls.Add(Me.lblMin)
        Me.gbResourceUsage.Controls.Add(Me.tbResourceUsage)
        Me.gbResourceUsage.Location = New System.Drawing.Point(12, 266)
        Me.gbResourceUsage.Name = "gbResourceUsage"
        Me.gbResourceUsage.Size = New System.Drawing.Size(336, 114)
        Me.gbResourceUsage.TabIndex = 5
        Me.gbResourceUsage.TabStop = False
        Me.gbResourceUsage.Text = "Resource Usage"
        '
        'lblMax
        '
        Me.lblMax.AutoSize = True
        Me.lblMax.Location = New System.Drawing.Point(303, 78)
        Me.lblMax.Name = "lblMax"
        Me.lblMax.Size = New System.Drawing.Size(27, 13)
        Me.lblMax.TabIndex = 2
        Me.lblMax.Text = "Max"
        '
        'lblMin
        '
        Me.lblMin.AutoSize = True
        Me.lblMin.Location = New System.Drawing.Point(11, 78)
        Me.lblMin.Name = "lblMin"
        Me.lblMin.Size = New System.Drawing.Size(24, 13)
        Me.lblMin.TabIndex = 1
        Me.lblMin.Text = "Min"
        '
        'tbResourceUsage
        '
        Me.tbResourceUsage.Location = New System.Drawing.Point(12, 30)
        Me.tbResourceUsage.Maximum = 200
        Me.tbResourceUsage.Name = "tbResourceUsage"
        Me.tbResourceUsage.Size = New System.Drawing.Size(318, 45)
        Me.tbResourceUsage.TabIndex = 0
        Me.tbResourceUsage.TabStop = False
        Me.tbResourceUsage.TickFrequency = 10
        '
        'tbResourceUsageToolTip
        '
        '
        'frmProbeAdvConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(360, 426)
        Me.Controls.Add(Me.gbResourceUsage)
        Me.Controls.Add(Me.gbDataCollection)
        Me.Controls.Add(Me.gbThrottling)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProbeAdvConfig"
        Me.Text = "Probe Advanced Configuration"
        Me.gbThrottling.ResumeLayout(False)
        Me.gbThrottling.PerformLayout()
        CType(Me.nuProbeComm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nuPortScans, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nuIPScans, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nuConcurrentScans, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDataCollection.ResumeLayout(False)
        Me.gbDataCollection.PerformLayout()
        Me.gbResourceUsage.ResumeLayout(False)
        Me.gbResourceUsage.PerformLayout()
        CType(Me.tbResourceUsage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSave As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents gbThrottling As GroupBox
    Friend WithEvents lblPortScanTimer As Label
    Friend WithEvents lblScanTimer As Label
    Friend WithEvents lblIPScans As Label
    Friend WithEvents nuPortScans As NumericUpDown
    Friend WithEvents nuIPScans As NumericUpDown
    Friend WithEvents nuConcurrentScans As NumericUpDown
    Friend WithEvents gbDataCollection As GroupBox
    Friend WithEvents tbCollectionPorts As TextBox
    Friend WithEvents lblCustomPorts As Label
    Friend WithEvents cbCollectionMode As ComboBox
    Friend WithEvents lblCollectionMode As Label
    Friend WithEvents gbResourceUsage As GroupBox
    Friend WithEvents lblMax As Label
    Friend WithEvents lblMin As Label
    Friend WithEvents tbResourceUsage As TrackBar
    Friend WithEvents tbResourceUsageToolTip As ToolTip
    Friend WithEvents nuProbeComm As NumericUpDown
    Friend WithEvents Label1 As Label
End Class
