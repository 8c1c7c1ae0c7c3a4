Partial Class frmTemplate
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTemplate))
        Me.LabelPropertyDescription.MaximumSize = New System.Drawing.Size(565, 28)
        Me.LabelPropertyDescription.Name = "LabelPropertyDescription"
        Me.LabelPropertyDescription.Size = New System.Drawing.Size(181, 13)
        Me.LabelPropertyDescription.TabIndex = 9
        Me.LabelPropertyDescription.Text = "This is a description of the property."
        '
        'ButtonManageProperties
        '
        Me.ButtonManageProperties.Location = New System.Drawing.Point(581, 8)
        Me.ButtonManageProperties.Name = "ButtonManageProperties"
        Me.ButtonManageProperties.Size = New System.Drawing.Size(75, 23)
        Me.ButtonManageProperties.TabIndex = 8
        Me.ButtonManageProperties.Text = "Manage..."
        Me.ButtonManageProperties.UseVisualStyleBackColor = True
        '
        'ComboBoxPropertyNames
        '
        Me.ComboBoxPropertyNames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxPropertyNames.FormattingEnabled = True
        Me.ComboBoxPropertyNames.Location = New System.Drawing.Point(52, 10)
        Me.ComboBoxPropertyNames.Name = "ComboBoxPropertyNames"
        Me.ComboBoxPropertyNames.Size = New System.Drawing.Size(523, 21)
        Me.ComboBoxPropertyNames.TabIndex = 7
        '
        'lstProperties
        '
        Me.lstProperties.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lstProperties.ContextMenuStrip = Me.ContextMenuStripProperties
        Me.lstProperties.FullRowSelect = True
        Me.lstProperties.Location = New System.Drawing.Point(12, 93)
        Me.lstProperties.Name = "lstProperties"
        Me.lstProperties.Size = New System.Drawing.Size(644, 131)
        Me.lstProperties.TabIndex = 6
        Me.lstProperties.UseCompatibleStateImageBehavior = False
        Me.lstProperties.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 120
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Value"
        Me.ColumnHeader2.Width = 474
        '
        'ContextMenuStripProperties
        '
        Me.ContextMenuStripProperties.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeletePropertyToolStripMenuItem})
        Me.ContextMenuStripProperties.Name = "ContextMenuStripProperties"
        Me.ContextMenuStripProperties.Size = New System.Drawing.Size(156, 26)
        '
        'DeletePropertyToolStripMenuItem
        '
        Me.DeletePropertyToolStripMenuItem.Name = "DeletePropertyToolStripMenuItem"
        Me.DeletePropertyToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.DeletePropertyToolStripMenuItem.Text = "Delete Property"
        '
        'ButtonClearProperty
        '
        Me.ButtonClearProperty.Location = New System.Drawing.Point(581, 64)
        Me.ButtonClearProperty.Name = "ButtonClearProperty"
        Me.ButtonClearProperty.Size = New System.Drawing.Size(75, 23)
        Me.ButtonClearProperty.TabIndex = 5
        Me.ButtonClearProperty.Text = "Clear"
        Me.ButtonClearProperty.UseVisualStyleBackColor = True
        '
        'ButtonAddProperty
        '
        Me.ButtonAddProperty.Location = New System.Drawing.Point(581, 37)
        Me.ButtonAddProperty.Name = "ButtonAddProperty"
        Me.ButtonAddProperty.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAddProperty.TabIndex = 4
        Me.ButtonAddProperty.Text = "Add"
        Me.ButtonAddProperty.UseVisualStyleBackColor = True
        '
        'TextBoxPropertyValue
        '
        Me.TextBoxPropertyValue.Location = New System.Drawing.Point(52, 37)
        Me.TextBoxPropertyValue.Name = "TextBoxPropertyValue"
        Me.TextBoxPropertyValue.Size = New System.Drawing.Size(523, 21)
        Me.TextBoxPropertyValue.TabIndex = 3
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(9, 40)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(33, 13)
        Me.Label76.TabIndex = 2
        Me.Label76.Text = "Value"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(9, 13)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(34, 13)
        Me.Label75.TabIndex = 0
        Me.Label75.Text = "Name"
        '
        'TabPage13
        '
        Me.TabPage13.Controls.Add(Me.EditAvPolicyLabel)
        Me.TabPage13.Controls.Add(Me.EffectiveTemplatePolicyLabel)
        Me.TabPage13.Controls.Add(Me.AvPolicyComboBox)
        Me.TabPage13.Controls.Add(Me.DeleteAvPolicyButton)
        Me.TabPage13.Controls.Add(Me.EditAvPolicyButton)
        Me.TabPage13.Controls.Add(Me.NewAvPolicyButton)
        Me.TabPage13.Location = New System.Drawing.Point(4, 42)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage13.Size = New System.Drawing.Size(662, 276)
        Me.TabPage13.TabIndex = 13
        Me.TabPage13.Text = "Antivirus Policy"
        Me.TabPage13.UseVisualStyleBackColor = True
        '
        'EditAvPolicyLabel
        '
        Me.EditAvPolicyLabel.AutoSize = True
        Me.EditAvPolicyLabel.Location = New System.Drawing.Point(35, 21)
        Me.EditAvPolicyLabel.Name = "EditAvPolicyLabel"
        Me.EditAvPolicyLabel.Size = New System.Drawing.Size(281, 13)
        Me.EditAvPolicyLabel.TabIndex = 9
        Me.EditAvPolicyLabel.Text = "You can only edit the Antivirus policy on a template level."
        Me.EditAvPolicyLabel.Visible = False
        '
        'EffectiveTemplatePolicyLabel
        '
        Me.EffectiveTemplatePolicyLabel.AutoSize = True
        Me.EffectiveTemplatePolicyLabel.Location = New System.Drawing.Point(32, 84)
        Me.EffectiveTemplatePolicyLabel.Name = "EffectiveTemplatePolicyLabel"
        Me.EffectiveTemplatePolicyLabel.Size = New System.Drawing.Size(44, 13)
        Me.EffectiveTemplatePolicyLabel.TabIndex = 8
        Me.EffectiveTemplatePolicyLabel.Text = "Label77"
        Me.EffectiveTemplatePolicyLabel.Visible = False
        '
        'AvPolicyComboBox
        '
        Me.AvPolicyComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AvPolicyComboBox.FormattingEnabled = True
        Me.AvPolicyComboBox.Location = New System.Drawing.Point(35, 45)
        Me.AvPolicyComboBox.Name = "AvPolicyComboBox"
        Me.AvPolicyComboBox.Size = New System.Drawing.Size(340, 21)
        Me.AvPolicyComboBox.TabIndex = 7
        '
        'DeleteAvPolicyButton
        '
        Me.DeleteAvPolicyButton.Location = New System.Drawing.Point(557, 44)
        Me.DeleteAvPolicyButton.Name = "DeleteAvPolicyButton"
        Me.DeleteAvPolicyButton.Size = New System.Drawing.Size(75, 23)
        Me.DeleteAvPolicyButton.TabIndex = 6
        Me.DeleteAvPolicyButton.Text = "Delete"
        Me.DeleteAvPolicyButton.UseVisualStyleBackColor = True
        '
        'EditAvPolicyButton
        '
        Me.EditAvPolicyButton.Location = New System.Drawing.Point(475, 44)
        Me.EditAvPolicyButton.Name = "EditAvPolicyButton"
        Me.EditAvPolicyButton.Size = New System.Drawing.Size(75, 23)
        Me.EditAvPolicyButton.TabIndex = 5
        Me.EditAvPolicyButton.Text = "Edit..."
        Me.EditAvPolicyButton.UseVisualStyleBackColor = True
        '
        'NewAvPolicyButton
        '
        Me.NewAvPolicyButton.Location = New System.Drawing.Point(392, 44)
        Me.NewAvPolicyButton.Name = "NewAvPolicyButton"
        Me.NewAvPolicyButton.Size = New System.Drawing.Size(75, 23)
        Me.NewAvPolicyButton.TabIndex = 4
        Me.NewAvPolicyButton.Text = "New..."
        Me.NewAvPolicyButton.UseVisualStyleBackColor = True
        '
        'imglistTemplate
        '
        Me.imglistTemplate.ImageStream = CType(resources.GetObject("imglistTemplate.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglistTemplate.TransparentColor = System.Drawing.Color.Transparent
        Me.imglistTemplate.Images.SetKeyName(0, "Schedule.png")
        Me.imglistTemplate.Images.SetKeyName(1, "folder.png")
        Me.imglistTemplate.Images.SetKeyName(2, "AccessModes.png")
        Me.imglistTemplate.Images.SetKeyName(3, "AccessMessages.png")
        Me.imglistTemplate.Images.SetKeyName(4, "Tickets.png")
        Me.imglistTemplate.Images.SetKeyName(5, "rss.png")
        Me.imglistTemplate.Images.SetKeyName(6, "script.png")
        '
        'gbxName
        '
        Me.gbxName.BackColor = System.Drawing.SystemColors.Control
        Me.gbxName.Controls.Add(Me.Panel2)
        Me.gbxName.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbxName.Location = New System.Drawing.Point(5, 5)
        Me.gbxName.Name = "gbxName"
        Me.gbxName.Size = New System.Drawing.Size(670, 41)
        Me.gbxName.TabIndex = 0
        Me.gbxName.TabStop = False
        '
        'frmTemplate
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(680, 416)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.barStatus)
        Me.Controls.Add(Me.gbxName)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmTemplate"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.Text = "Template Config"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        CType(Me.pbxTray, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.Panel24.ResumeLayout(False)
        Me.Panel24.PerformLayout()
        Me.Panel23.ResumeLayout(False)
        Me.Panel23.PerformLayout()
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        Me.tabMain.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.Panel72.ResumeLayout(False)
        Me.Panel72.PerformLayout()
        Me.Panel71.ResumeLayout(False)
        Me.Panel71.PerformLayout()
        Me.Panel63.ResumeLayout(False)
        Me.Panel63.PerformLayout()
        Me.Panel49.ResumeLayout(False)
        Me.Panel49.PerformLayout()
        Me.Panel50.ResumeLayout(False)
        Me.Panel50.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me.Panel69.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel54.ResumeLayout(False)
        Me.Panel56.ResumeLayout(False)
        Me.Panel65.ResumeLayout(False)
        Me.Panel65.PerformLayout()
        Me.Panel64.ResumeLayout(False)
        Me.Panel64.PerformLayout()
        Me.TabPage8.ResumeLayout(False)
        Me.Panel62.ResumeLayout(False)
        Me.Panel62.PerformLayout()
        Me.Panel57.ResumeLayout(False)
        Me.Panel59.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.Panel60.ResumeLayout(False)
        Me.Panel48.ResumeLayout(False)
        Me.Panel48.PerformLayout()
        Me.Panel46.ResumeLayout(False)
        Me.Panel46.PerformLayout()
        Me.Panel47.ResumeLayout(False)
        Me.Panel47.PerformLayout()
        Me.Panel70.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.TabPage9.ResumeLayout(False)
        Me.Panel45.ResumeLayout(False)
        Me.Panel45.PerformLayout()
        Me.Panel35.ResumeLayout(False)
        Me.Panel35.PerformLayout()
        Me.Panel34.ResumeLayout(False)
        Me.Panel34.PerformLayout()
        Me.Panel41.ResumeLayout(False)
        Me.Panel41.PerformLayout()
        Me.Panel36.ResumeLayout(False)
        Me.Panel36.PerformLayout()
        Me.Panel33.ResumeLayout(False)
        Me.Panel33.PerformLayout()
        Me.TabPage11.ResumeLayout(False)
        Me.Panel20.ResumeLayout(False)
        Me.Panel51.ResumeLayout(False)
        Me.Panel29.ResumeLayout(False)
        Me.Panel29.PerformLayout()
        Me.Panel27.ResumeLayout(False)
        Me.Panel27.PerformLayout()
        Me.Panel30.ResumeLayout(False)
        Me.Panel30.PerformLayout()
        Me.TabPage10.ResumeLayout(False)
        Me.Panel52.ResumeLayout(False)
        Me.Panel44.ResumeLayout(False)
        Me.Panel44.PerformLayout()
        Me.Panel43.ResumeLayout(False)
        Me.Panel43.PerformLayout()
        Me.Panel42.ResumeLayout(False)
        Me.Panel42.PerformLayout()
        Me.Panel26.ResumeLayout(False)
        Me.Panel26.PerformLayout()
        Me.TabPage12.ResumeLayout(False)
        Me.Panel66.ResumeLayout(False)
        Me.Panel66.PerformLayout()
        Me.Panel67.ResumeLayout(False)
        Me.Panel67.PerformLayout()
        Me.Panel68.ResumeLayout(False)
        Me.Panel68.PerformLayout()
        Me.Panel53.ResumeLayout(False)
        Me.Panel37.ResumeLayout(False)
        Me.Panel37.PerformLayout()
        Me.Panel32.ResumeLayout(False)
        Me.Panel32.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.Panel38.ResumeLayout(False)
        Me.Panel38.PerformLayout()
        Me.Panel31.ResumeLayout(False)
        Me.Panel31.PerformLayout()
        Me.Panel25.ResumeLayout(False)
        Me.Panel25.PerformLayout()
        Me.Panel39.ResumeLayout(False)
        Me.Panel39.PerformLayout()
        Me.Panel40.ResumeLayout(False)
        Me.Panel40.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPageProperties.ResumeLayout(False)
        Me.TabPageProperties.PerformLayout()
        Me.ContextMenuStripProperties.ResumeLayout(False)
        Me.TabPage13.ResumeLayout(False)
        Me.TabPage13.PerformLayout()
        Me.gbxName.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
