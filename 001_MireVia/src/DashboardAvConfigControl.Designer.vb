<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DashboardAvConfigControl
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.SolutionSpecificGroupBox = New DevExpress.XtraEditors.GroupControl()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.AvSolutionComboBox = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.AVControlPanel = New System.Windows.Forms.Panel()
        Me.NoAvPluginLabel = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.SaveButton = New DevExpress.XtraEditors.SimpleButton()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel16.SuspendLayout()
        CType(Me.SolutionSpecificGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel15.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.AvSolutionComboBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AVControlPanel.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.Panel16)
        Me.Panel1.Controls.Add(Me.Panel15)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 68)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(257, 308)
        Me.Panel1.TabIndex = 1
        '
        'Panel16
        '
        Me.Panel16.AutoScroll = True
        Me.Panel16.Controls.Add(Me.SolutionSpecificGroupBox)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel16.Location = New System.Drawing.Point(0, 52)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(257, 256)
        Me.Panel16.TabIndex = 5
        '
        'SolutionSpecificGroupBox
        '
        Me.SolutionSpecificGroupBox.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SolutionSpecificGroupBox.AppearanceCaption.Options.UseFont = True
        Me.SolutionSpecificGroupBox.AutoSize = True
        Me.SolutionSpecificGroupBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.SolutionSpecificGroupBox.Location = New System.Drawing.Point(0, 0)
        Me.SolutionSpecificGroupBox.Name = "SolutionSpecificGroupBox"
        Me.SolutionSpecificGroupBox.Size = New System.Drawing.Size(257, 23)
        Me.SolutionSpecificGroupBox.TabIndex = 3
        Me.SolutionSpecificGroupBox.Text = "Solution Specific Settings"
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.GroupControl1)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(0, 0)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(257, 52)
        Me.Panel15.TabIndex = 4
        '
        'GroupControl1
        '
        Me.GroupControl1.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.Controls.Add(Me.AvSolutionComboBox)
        Me.GroupControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl1.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(257, 52)
        Me.GroupControl1.TabIndex = 1
        Me.GroupControl1.Text = "Antivirus Solution"
        '
        'AvSolutionComboBox
        '
        Me.AvSolutionComboBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.AvSolutionComboBox.Location = New System.Drawing.Point(2, 21)
        Me.AvSolutionComboBox.Name = "AvSolutionComboBox"
        Me.AvSolutionComboBox.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AvSolutionComboBox.Properties.Appearance.Options.UseFont = True
        Me.AvSolutionComboBox.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AvSolutionComboBox.Properties.AppearanceDropDown.Options.UseFont = True
        Me.AvSolutionComboBox.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.AvSolutionComboBox.Properties.DropDownItemHeight = 40
        Me.AvSolutionComboBox.Size = New System.Drawing.Size(253, 26)
        Me.AvSolutionComboBox.TabIndex = 0
        '
        'AVControlPanel
        '
        Me.AVControlPanel.Controls.Add(Me.NoAvPluginLabel)
        Me.AVControlPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AVControlPanel.Location = New System.Drawing.Point(257, 68)
        Me.AVControlPanel.Name = "AVControlPanel"
        Me.AVControlPanel.Size = New System.Drawing.Size(339, 308)
        Me.AVControlPanel.TabIndex = 3
        '
        'NoAvPluginLabel
        '
        Me.NoAvPluginLabel.AutoSize = True
        Me.NoAvPluginLabel.Location = New System.Drawing.Point(35, 27)
        Me.NoAvPluginLabel.Name = "NoAvPluginLabel"
        Me.NoAvPluginLabel.Size = New System.Drawing.Size(39, 13)
        Me.NoAvPluginLabel.TabIndex = 0
        Me.NoAvPluginLabel.Text = "Label1"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 376)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(596, 39)
        Me.Panel2.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.SaveButton)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(497, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(99, 39)
        Me.Panel3.TabIndex = 0
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(14, 8)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(75, 23)
        Me.SaveButton.TabIndex = 0
        Me.SaveButton.Text = "Save"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(596, 68)
        Me.Panel4.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(354, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Use this screen to configure the default Antivirus template for your system."
        '
        'DashboardAvConfigControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.AVControlPanel)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel4)
        Me.Name = "DashboardAvConfigControl"
        Me.Size = New System.Drawing.Size(596, 415)
        Me.Panel1.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        CType(Me.SolutionSpecificGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel15.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.AvSolutionComboBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AVControlPanel.ResumeLayout(False)
        Me.AVControlPanel.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents SolutionSpecificGroupBox As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents AvSolutionComboBox As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents AVControlPanel As System.Windows.Forms.Panel
    Friend WithEvents NoAvPluginLabel As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents SaveButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
