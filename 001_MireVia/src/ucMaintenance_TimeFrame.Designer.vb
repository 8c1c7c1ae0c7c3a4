<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucMaintenance_TimeFrame
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.lblDaysInfo = New System.Windows.Forms.Label()
        Me.pnlTimeFrame = New System.Windows.Forms.Panel()
        Me.pnlHours = New System.Windows.Forms.Panel()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.txtDuration = New System.Windows.Forms.TextBox()
        Me.lblDurationInfo = New System.Windows.Forms.Label()
        Me.dtpStartTime = New System.Windows.Forms.DateTimePicker()
        Me.lblTimeInfo = New System.Windows.Forms.Label()
        Me.lstMode = New System.Windows.Forms.ListBox()
        Me.lblModeInfo = New System.Windows.Forms.Label()
        Me.pnlDays = New System.Windows.Forms.Panel()
        Me.UcDaysOfWeek1 = New MireVia.ucDaysOfWeek()
        Me.pnlControl = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.pnlTimeFrame.SuspendLayout()
        Me.pnlHours.SuspendLayout()
        Me.pnlDays.SuspendLayout()
        Me.pnlControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDaysInfo
        '
        Me.lblDaysInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDaysInfo.Location = New System.Drawing.Point(2, 2)
        Me.lblDaysInfo.Name = "lblDaysInfo"
        Me.lblDaysInfo.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.lblDaysInfo.Size = New System.Drawing.Size(186, 30)
        Me.lblDaysInfo.TabIndex = 1
        Me.lblDaysInfo.Text = "Select the Day(s) of the week for the Time Frame."
        '
        'pnlTimeFrame
        '
        Me.pnlTimeFrame.Controls.Add(Me.pnlHours)
        Me.pnlTimeFrame.Controls.Add(Me.lblDurationInfo)
        Me.pnlTimeFrame.Controls.Add(Me.dtpStartTime)
        Me.pnlTimeFrame.Controls.Add(Me.lblTimeInfo)
        Me.pnlTimeFrame.Controls.Add(Me.lstMode)
        Me.pnlTimeFrame.Controls.Add(Me.lblModeInfo)
        Me.pnlTimeFrame.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTimeFrame.Location = New System.Drawing.Point(0, 109)
        Me.pnlTimeFrame.Name = "pnlTimeFrame"
        Me.pnlTimeFrame.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlTimeFrame.Size = New System.Drawing.Size(190, 190)
        Me.pnlTimeFrame.TabIndex = 4
        '
        'pnlHours
        '
        Me.pnlHours.Controls.Add(Me.txtValue)
        Me.pnlHours.Controls.Add(Me.txtDuration)
        Me.pnlHours.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHours.Location = New System.Drawing.Point(2, 163)
        Me.pnlHours.Name = "pnlHours"
        Me.pnlHours.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.pnlHours.Size = New System.Drawing.Size(186, 25)
        Me.pnlHours.TabIndex = 6
        '
        'txtValue
        '
        Me.txtValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtValue.Location = New System.Drawing.Point(0, 2)
        Me.txtValue.MaxLength = 5
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(186, 20)
        Me.txtValue.TabIndex = 8
        Me.txtValue.Text = "1"
        Me.txtValue.Visible = False
        '
        'txtDuration
        '
        Me.txtDuration.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDuration.Location = New System.Drawing.Point(0, 2)
        Me.txtDuration.MaxLength = 5
        Me.txtDuration.Name = "txtDuration"
        Me.txtDuration.Size = New System.Drawing.Size(186, 20)
        Me.txtDuration.TabIndex = 5
        Me.txtDuration.Text = "60"
        '
        'lblDurationInfo
        '
        Me.lblDurationInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDurationInfo.Location = New System.Drawing.Point(2, 131)
        Me.lblDurationInfo.Name = "lblDurationInfo"
        Me.lblDurationInfo.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.lblDurationInfo.Size = New System.Drawing.Size(186, 32)
        Me.lblDurationInfo.TabIndex = 4
        Me.lblDurationInfo.Text = "Enter, in Minutes, how long to ignore the selected items."
        Me.lblDurationInfo.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'dtpStartTime
        '
        Me.dtpStartTime.CustomFormat = "hh:mm tt"
        Me.dtpStartTime.Dock = System.Windows.Forms.DockStyle.Top
        Me.dtpStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStartTime.Location = New System.Drawing.Point(2, 111)
        Me.dtpStartTime.Name = "dtpStartTime"
        Me.dtpStartTime.ShowUpDown = True
        Me.dtpStartTime.Size = New System.Drawing.Size(186, 20)
        Me.dtpStartTime.TabIndex = 3
        '
        'lblTimeInfo
        '
        Me.lblTimeInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTimeInfo.Location = New System.Drawing.Point(2, 79)
        Me.lblTimeInfo.Name = "lblTimeInfo"
        Me.lblTimeInfo.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.lblTimeInfo.Size = New System.Drawing.Size(186, 32)
        Me.lblTimeInfo.TabIndex = 0
        Me.lblTimeInfo.Text = "Select the time to start ignoring the selected items."
        Me.lblTimeInfo.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lstMode
        '
        Me.lstMode.Dock = System.Windows.Forms.DockStyle.Top
        Me.lstMode.FormattingEnabled = True
        Me.lstMode.IntegralHeight = False
        Me.lstMode.Items.AddRange(New Object() {"Alerts", "Scripts", "Everything"})
        Me.lstMode.Location = New System.Drawing.Point(2, 34)
        Me.lstMode.Name = "lstMode"
        Me.lstMode.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstMode.Size = New System.Drawing.Size(186, 45)
        Me.lstMode.TabIndex = 0
        '
        'lblModeInfo
        '
        Me.lblModeInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblModeInfo.Location = New System.Drawing.Point(2, 2)
        Me.lblModeInfo.Name = "lblModeInfo"
        Me.lblModeInfo.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.lblModeInfo.Size = New System.Drawing.Size(186, 32)
        Me.lblModeInfo.TabIndex = 2
        Me.lblModeInfo.Text = "Choose what to ignore during this Time Frame."
        Me.lblModeInfo.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'pnlDays
        '
        Me.pnlDays.Controls.Add(Me.UcDaysOfWeek1)
        Me.pnlDays.Controls.Add(Me.lblDaysInfo)
        Me.pnlDays.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDays.Location = New System.Drawing.Point(0, 0)
        Me.pnlDays.Name = "pnlDays"
        Me.pnlDays.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlDays.Size = New System.Drawing.Size(190, 109)
        Me.pnlDays.TabIndex = 5
        '
        'UcDaysOfWeek1
        '
        Me.UcDaysOfWeek1.AutoScroll = True
        Me.UcDaysOfWeek1.Days = 0
        Me.UcDaysOfWeek1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcDaysOfWeek1.Location = New System.Drawing.Point(2, 32)
        Me.UcDaysOfWeek1.Name = "UcDaysOfWeek1"
        Me.UcDaysOfWeek1.Padding = New System.Windows.Forms.Padding(2)
        Me.UcDaysOfWeek1.Size = New System.Drawing.Size(186, 75)
        Me.UcDaysOfWeek1.TabIndex = 0
        '
        'pnlControl
        '
        Me.pnlControl.Controls.Add(Me.btnCancel)
        Me.pnlControl.Controls.Add(Me.Label1)
        Me.pnlControl.Controls.Add(Me.btnSave)
        Me.pnlControl.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlControl.Location = New System.Drawing.Point(0, 299)
        Me.pnlControl.Name = "pnlControl"
        Me.pnlControl.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlControl.Size = New System.Drawing.Size(190, 25)
        Me.pnlControl.TabIndex = 6
        '
        'btnCancel
        '
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancel.Location = New System.Drawing.Point(33, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 21)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label1.Location = New System.Drawing.Point(108, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(5, 21)
        Me.Label1.TabIndex = 2
        '
        'btnSave
        '
        Me.btnSave.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSave.Location = New System.Drawing.Point(113, 2)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 21)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'ucMaintenance_TimeFrame
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlTimeFrame)
        Me.Controls.Add(Me.pnlDays)
        Me.Controls.Add(Me.pnlControl)
        Me.Name = "ucMaintenance_TimeFrame"
        Me.Size = New System.Drawing.Size(190, 324)
        Me.pnlTimeFrame.ResumeLayout(False)
        Me.pnlHours.ResumeLayout(False)
        Me.pnlHours.PerformLayout()
        Me.pnlDays.ResumeLayout(False)
        Me.pnlControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcDaysOfWeek1 As MireVia.ucDaysOfWeek
    Friend WithEvents lblDaysInfo As System.Windows.Forms.Label
    Friend WithEvents pnlTimeFrame As System.Windows.Forms.Panel
    Friend WithEvents lblTimeInfo As System.Windows.Forms.Label
    Friend WithEvents dtpStartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblModeInfo As System.Windows.Forms.Label
    Friend WithEvents pnlDays As System.Windows.Forms.Panel
    Friend WithEvents txtDuration As System.Windows.Forms.TextBox
    Friend WithEvents lblDurationInfo As System.Windows.Forms.Label
    Friend WithEvents lstMode As System.Windows.Forms.ListBox
    Friend WithEvents pnlControl As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents pnlHours As System.Windows.Forms.Panel
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
End Class
