<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDaysOfWeek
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
        Me.chkEveryday = New System.Windows.Forms.CheckBox
        Me.chkSaturday = New System.Windows.Forms.CheckBox
        Me.chkFriday = New System.Windows.Forms.CheckBox
        Me.chkThursday = New System.Windows.Forms.CheckBox
        Me.chkWednesday = New System.Windows.Forms.CheckBox
        Me.chkTuesday = New System.Windows.Forms.CheckBox
        Me.chkMonday = New System.Windows.Forms.CheckBox
        Me.chkSunday = New System.Windows.Forms.CheckBox
        Me.pnlDays_Left = New System.Windows.Forms.Panel
        Me.pnlDays_Right = New System.Windows.Forms.Panel
        Me.pnlDays_Left.SuspendLayout()
        Me.pnlDays_Right.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkEveryday
        '
        Me.chkEveryday.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkEveryday.Location = New System.Drawing.Point(0, 51)
        Me.chkEveryday.Name = "chkEveryday"
        Me.chkEveryday.Size = New System.Drawing.Size(79, 17)
        Me.chkEveryday.TabIndex = 7
        Me.chkEveryday.Tag = "127"
        Me.chkEveryday.Text = "Everyday"
        Me.chkEveryday.UseVisualStyleBackColor = True
        '
        'chkSaturday
        '
        Me.chkSaturday.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkSaturday.Location = New System.Drawing.Point(0, 34)
        Me.chkSaturday.Name = "chkSaturday"
        Me.chkSaturday.Size = New System.Drawing.Size(79, 17)
        Me.chkSaturday.TabIndex = 6
        Me.chkSaturday.Tag = "64"
        Me.chkSaturday.Text = "Saturday"
        Me.chkSaturday.UseVisualStyleBackColor = True
        '
        'chkFriday
        '
        Me.chkFriday.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkFriday.Location = New System.Drawing.Point(0, 17)
        Me.chkFriday.Name = "chkFriday"
        Me.chkFriday.Size = New System.Drawing.Size(79, 17)
        Me.chkFriday.TabIndex = 5
        Me.chkFriday.Tag = "32"
        Me.chkFriday.Text = "Friday"
        Me.chkFriday.UseVisualStyleBackColor = True
        '
        'chkThursday
        '
        Me.chkThursday.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkThursday.Location = New System.Drawing.Point(0, 0)
        Me.chkThursday.Name = "chkThursday"
        Me.chkThursday.Size = New System.Drawing.Size(79, 17)
        Me.chkThursday.TabIndex = 4
        Me.chkThursday.Tag = "16"
        Me.chkThursday.Text = "Thursday"
        Me.chkThursday.UseVisualStyleBackColor = True
        '
        'chkWednesday
        '
        Me.chkWednesday.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkWednesday.Location = New System.Drawing.Point(0, 51)
        Me.chkWednesday.Name = "chkWednesday"
        Me.chkWednesday.Size = New System.Drawing.Size(84, 17)
        Me.chkWednesday.TabIndex = 3
        Me.chkWednesday.Tag = "8"
        Me.chkWednesday.Text = "Wednesday"
        Me.chkWednesday.UseVisualStyleBackColor = True
        '
        'chkTuesday
        '
        Me.chkTuesday.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkTuesday.Location = New System.Drawing.Point(0, 34)
        Me.chkTuesday.Name = "chkTuesday"
        Me.chkTuesday.Size = New System.Drawing.Size(84, 17)
        Me.chkTuesday.TabIndex = 2
        Me.chkTuesday.Tag = "4"
        Me.chkTuesday.Text = "Tuesday"
        Me.chkTuesday.UseVisualStyleBackColor = True
        '
        'chkMonday
        '
        Me.chkMonday.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkMonday.Location = New System.Drawing.Point(0, 17)
        Me.chkMonday.Name = "chkMonday"
        Me.chkMonday.Size = New System.Drawing.Size(84, 17)
        Me.chkMonday.TabIndex = 1
        Me.chkMonday.Tag = "2"
        Me.chkMonday.Text = "Monday"
        Me.chkMonday.UseVisualStyleBackColor = True
        '
        'chkSunday
        '
        Me.chkSunday.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkSunday.Location = New System.Drawing.Point(0, 0)
        Me.chkSunday.Name = "chkSunday"
        Me.chkSunday.Size = New System.Drawing.Size(84, 17)
        Me.chkSunday.TabIndex = 0
        Me.chkSunday.Tag = "1"
        Me.chkSunday.Text = "Sunday"
        Me.chkSunday.UseVisualStyleBackColor = True
        '
        'pnlDays_Left
        '
        Me.pnlDays_Left.Controls.Add(Me.chkWednesday)
        Me.pnlDays_Left.Controls.Add(Me.chkTuesday)
        Me.pnlDays_Left.Controls.Add(Me.chkMonday)
        Me.pnlDays_Left.Controls.Add(Me.chkSunday)
        Me.pnlDays_Left.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlDays_Left.Location = New System.Drawing.Point(2, 2)
        Me.pnlDays_Left.Name = "pnlDays_Left"
        Me.pnlDays_Left.Size = New System.Drawing.Size(84, 69)
        Me.pnlDays_Left.TabIndex = 8
        '
        'pnlDays_Right
        '
        Me.pnlDays_Right.Controls.Add(Me.chkEveryday)
        Me.pnlDays_Right.Controls.Add(Me.chkSaturday)
        Me.pnlDays_Right.Controls.Add(Me.chkFriday)
        Me.pnlDays_Right.Controls.Add(Me.chkThursday)
        Me.pnlDays_Right.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDays_Right.Location = New System.Drawing.Point(86, 2)
        Me.pnlDays_Right.Name = "pnlDays_Right"
        Me.pnlDays_Right.Size = New System.Drawing.Size(79, 69)
        Me.pnlDays_Right.TabIndex = 9
        '
        'ucDaysOfWeek
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Controls.Add(Me.pnlDays_Right)
        Me.Controls.Add(Me.pnlDays_Left)
        Me.Name = "ucDaysOfWeek"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.Size = New System.Drawing.Size(167, 73)
        Me.pnlDays_Left.ResumeLayout(False)
        Me.pnlDays_Right.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkSunday As System.Windows.Forms.CheckBox
    Friend WithEvents chkSaturday As System.Windows.Forms.CheckBox
    Friend WithEvents chkFriday As System.Windows.Forms.CheckBox
    Friend WithEvents chkThursday As System.Windows.Forms.CheckBox
    Friend WithEvents chkWednesday As System.Windows.Forms.CheckBox
    Friend WithEvents chkTuesday As System.Windows.Forms.CheckBox
    Friend WithEvents chkMonday As System.Windows.Forms.CheckBox
    Friend WithEvents chkEveryday As System.Windows.Forms.CheckBox
    Friend WithEvents pnlDays_Left As System.Windows.Forms.Panel
    Friend WithEvents pnlDays_Right As System.Windows.Forms.Panel

End Class
