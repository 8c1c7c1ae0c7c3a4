<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdvancedMonitorOptionsDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AdvancedMonitorOptionsDialog))
        Me.MoveUpBtn = New System.Windows.Forms.Button()
        Me.MoveDownBtn = New System.Windows.Forms.Button()
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.InstructLabel = New System.Windows.Forms.Label()
        Me.SaveBtn = New System.Windows.Forms.Button()
        Me.DeleteBtn = New System.Windows.Forms.Button()
        Me.LanguageValuesDV = New System.Windows.Forms.DataGridView()
        Me.CultureCodeHeader = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.OverrideValue1Header = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OverrideValue2Header = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OverrideValue3Header = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.LanguageValuesDV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MoveUpBtn
        '
        Me.MoveUpBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.MoveUpBtn.Enabled = True
        Me.MoveUpBtn.Location = New System.Drawing.Point(93, 260)
        Me.MoveUpBtn.Name = "MoveUpBtn"
        Me.MoveUpBtn.Size = New System.Drawing.Size(75, 23)
        Me.MoveUpBtn.TabIndex = 22
        Me.MoveUpBtn.Text = "Move Up"
        Me.MoveUpBtn.UseVisualStyleBackColor = True
        '
        'MoveDownBtn
        '
        Me.MoveDownBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.MoveDownBtn.Enabled = True
        Me.MoveDownBtn.Location = New System.Drawing.Point(12, 260)
        Me.MoveDownBtn.Name = "MoveDownBtn"
        Me.MoveDownBtn.Size = New System.Drawing.Size(75, 23)
        Me.MoveDownBtn.TabIndex = 21
        Me.MoveDownBtn.Text = "Move Down"
        Me.MoveDownBtn.UseVisualStyleBackColor = True
        '
        'CancelBtn
        '
        Me.CancelBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelBtn.Location = New System.Drawing.Point(513, 260)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(75, 23)
        Me.CancelBtn.TabIndex = 20
        Me.CancelBtn.Text = "Cancel"
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'InstructLabel
        '
        Me.InstructLabel.AutoSize = True
        Me.InstructLabel.Location = New System.Drawing.Point(12, 16)
        Me.InstructLabel.Name = "InstructLabel"
        Me.InstructLabel.Size = New System.Drawing.Size(39, 13)
        Me.InstructLabel.TabIndex = 19
        Me.InstructLabel.Text = "Label1"
        '
        'SaveBtn
        '
        Me.SaveBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveBtn.Location = New System.Drawing.Point(675, 260)
        Me.SaveBtn.Name = "SaveBtn"
        Me.SaveBtn.Size = New System.Drawing.Size(75, 23)
        Me.SaveBtn.TabIndex = 18
        Me.SaveBtn.Text = "Save"
        Me.SaveBtn.UseVisualStyleBackColor = True
        '
        'DeleteBtn
        '
        Me.DeleteBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DeleteBtn.Location = New System.Drawing.Point(594, 260)
        Me.DeleteBtn.Name = "DeleteBtn"
        Me.DeleteBtn.Size = New System.Drawing.Size(75, 23)
        Me.DeleteBtn.TabIndex = 17
        Me.DeleteBtn.Text = "Delete"
        Me.DeleteBtn.UseVisualStyleBackColor = True
        '
        'LanguageValuesDV
        '
        Me.LanguageValuesDV.AllowDrop = True
        Me.LanguageValuesDV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LanguageValuesDV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LanguageValuesDV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CultureCodeHeader, Me.OverrideValue1Header, Me.OverrideValue2Header, Me.OverrideValue3Header})
        Me.LanguageValuesDV.Location = New System.Drawing.Point(12, 42)
        Me.LanguageValuesDV.Name = "LanguageValuesDV"
        Me.LanguageValuesDV.Size = New System.Drawing.Size(738, 212)
        Me.LanguageValuesDV.TabIndex = 16
        '
        'CultureCodeHeader
        '
        Me.CultureCodeHeader.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.CultureCodeHeader.HeaderText = "Language Code"
        Me.CultureCodeHeader.Items.AddRange(New Object() {"Czech", "Danish", "Dutch", "English", "French", "German", "Greek", "Italian", "Polish", "Russian", "Spanish", "Swedish"})
        Me.CultureCodeHeader.MinimumWidth = 10
        Me.CultureCodeHeader.Name = "CultureCodeHeader"
        '
        'OverrideValue1Header
        '
        Me.OverrideValue1Header.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.OverrideValue1Header.HeaderText = "Compare Value"
        Me.OverrideValue1Header.Name = "OverrideValue1Header"
        '
        'OverrideValue2Header
        '
        Me.OverrideValue2Header.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.OverrideValue2Header.HeaderText = "Warning State"
        Me.OverrideValue2Header.Name = "OverrideValue2Header"
        '
        'OverrideValue3Header
        '
        Me.OverrideValue3Header.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.OverrideValue3Header.HeaderText = "Error State"
        Me.OverrideValue3Header.Name = "OverrideValue3Header"
        '
        'AdvancedMonitorOptionsDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(762, 299)
        Me.Controls.Add(Me.MoveUpBtn)
        Me.Controls.Add(Me.MoveDownBtn)
        Me.Controls.Add(Me.CancelBtn)
        Me.Controls.Add(Me.InstructLabel)
        Me.Controls.Add(Me.SaveBtn)
        Me.Controls.Add(Me.DeleteBtn)
        Me.Controls.Add(Me.LanguageValuesDV)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "AdvancedMonitorOptionsDialog"
        Me.Text = "Language Overrides"
        CType(Me.LanguageValuesDV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MoveUpBtn As Button
    Friend WithEvents MoveDownBtn As Button
    Friend WithEvents CancelBtn As Button
    Friend WithEvents InstructLabel As Label
    Friend WithEvents SaveBtn As Button
    Friend WithEvents DeleteBtn As Button
    Friend WithEvents LanguageValuesDV As DataGridView
    Friend WithEvents CultureCodeHeader As DataGridViewComboBoxColumn
    Friend WithEvents OverrideValue1Header As DataGridViewTextBoxColumn
    Friend WithEvents OverrideValue2Header As DataGridViewTextBoxColumn
    Friend WithEvents OverrideValue3Header As DataGridViewTextBoxColumn
End Class
