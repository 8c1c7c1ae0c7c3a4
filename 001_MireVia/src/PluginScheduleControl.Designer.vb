<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PluginScheduleControl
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
        Me.Label56z = New System.Windows.Forms.Label()
        Me.HourRepeatComboBox = New System.Windows.Forms.ComboBox()
        Me.Label57z = New System.Windows.Forms.Label()
        Me.TimePicker = New System.Windows.Forms.DateTimePicker()
        Me.Label58z = New System.Windows.Forms.Label()
        Me.DayComboBox = New System.Windows.Forms.ComboBox()
        Me.ScheduleNameLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label56z
        '
        Me.Label56z.Location = New System.Drawing.Point(603, 0)
        Me.Label56z.Name = "Label56z"
        Me.Label56z.Size = New System.Drawing.Size(40, 21)
        Me.Label56z.TabIndex = 9
        Me.Label56z.Text = "Hours"
        Me.Label56z.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HourRepeatComboBox
        '
        Me.HourRepeatComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HourRepeatComboBox.ItemHeight = 13
        Me.HourRepeatComboBox.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24"})
        Me.HourRepeatComboBox.Location = New System.Drawing.Point(565, 0)
        Me.HourRepeatComboBox.Name = "HourRepeatComboBox"
        Me.HourRepeatComboBox.Size = New System.Drawing.Size(38, 21)
        Me.HourRepeatComboBox.TabIndex = 2
        Me.HourRepeatComboBox.Tag = ""
        '
        'Label57z
        '
        Me.Label57z.Location = New System.Drawing.Point(494, 0)
        Me.Label57z.Name = "Label57z"
        Me.Label57z.Size = New System.Drawing.Size(71, 21)
        Me.Label57z.TabIndex = 8
        Me.Label57z.Text = "repeat every"
        Me.Label57z.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TimePicker
        '
        Me.TimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.TimePicker.Location = New System.Drawing.Point(401, 0)
        Me.TimePicker.Name = "TimePicker"
        Me.TimePicker.ShowUpDown = True
        Me.TimePicker.Size = New System.Drawing.Size(93, 20)
        Me.TimePicker.TabIndex = 1
        Me.TimePicker.Tag = ""
        Me.TimePicker.Value = New Date(2007, 12, 15, 17, 13, 20, 673)
        '
        'Label58z
        '
        Me.Label58z.Location = New System.Drawing.Point(377, 0)
        Me.Label58z.Name = "Label58z"
        Me.Label58z.Size = New System.Drawing.Size(24, 21)
        Me.Label58z.TabIndex = 7
        Me.Label58z.Text = "at"
        Me.Label58z.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DayComboBox
        '
        Me.DayComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DayComboBox.ItemHeight = 13
        Me.DayComboBox.Items.AddRange(New Object() {"Everyday", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.DayComboBox.Location = New System.Drawing.Point(286, 0)
        Me.DayComboBox.Name = "DayComboBox"
        Me.DayComboBox.Size = New System.Drawing.Size(91, 21)
        Me.DayComboBox.TabIndex = 0
        Me.DayComboBox.Tag = ""
        '
        'ScheduleNameLabel
        '
        Me.ScheduleNameLabel.Location = New System.Drawing.Point(0, 1)
        Me.ScheduleNameLabel.Name = "ScheduleNameLabel"
        Me.ScheduleNameLabel.Size = New System.Drawing.Size(155, 21)
        Me.ScheduleNameLabel.TabIndex = 0
        Me.ScheduleNameLabel.Text = "ScheduleName"
        Me.ScheduleNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PluginScheduleControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label56z)
        Me.Controls.Add(Me.HourRepeatComboBox)
        Me.Controls.Add(Me.ScheduleNameLabel)
        Me.Controls.Add(Me.Label57z)
        Me.Controls.Add(Me.DayComboBox)
        Me.Controls.Add(Me.Label58z)
        Me.Controls.Add(Me.TimePicker)
        Me.Name = "PluginScheduleControl"
        Me.Size = New System.Drawing.Size(679, 26)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label56z As System.Windows.Forms.Label
    Friend WithEvents HourRepeatComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label57z As System.Windows.Forms.Label
    Friend WithEvents TimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label58z As System.Windows.Forms.Label
    Friend WithEvents DayComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ScheduleNameLabel As System.Windows.Forms.Label

End Class
