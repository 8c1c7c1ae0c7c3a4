<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucComparerData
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
        Me.GroupBoxStateConditions = New System.Windows.Forms.GroupBox()
        Me.ConditionTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxNormalValue = New System.Windows.Forms.TextBox()
        Me.TextBoxWarningValue = New System.Windows.Forms.TextBox()
        Me.TextBoxErrorValue = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBoxNormalState = New System.Windows.Forms.ComboBox()
        Me.ComboBoxWarningState = New System.Windows.Forms.ComboBox()
        Me.ComboBoxErrorState = New System.Windows.Forms.ComboBox()
        Me.txtDataIN = New System.Windows.Forms.TextBox()
        Me.OuterTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelHelperText = New System.Windows.Forms.Label()
        Me.GroupBoxStateConditions.SuspendLayout()
        Me.ConditionTableLayoutPanel.SuspendLayout()
        Me.OuterTableLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxStateConditions
        '
        Me.GroupBoxStateConditions.Controls.Add(Me.ConditionTableLayoutPanel)
        Me.GroupBoxStateConditions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxStateConditions.Location = New System.Drawing.Point(3, 3)
        Me.GroupBoxStateConditions.Name = "GroupBoxStateConditions"
        Me.GroupBoxStateConditions.Size = New System.Drawing.Size(230, 95)
        Me.GroupBoxStateConditions.TabIndex = 0
        Me.GroupBoxStateConditions.TabStop = False
        Me.GroupBoxStateConditions.Text = "State Conditions"
        '
        'ConditionTableLayoutPanel
        '
        Me.ConditionTableLayoutPanel.ColumnCount = 3
        Me.ConditionTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ConditionTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.ConditionTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 65.0!))
        Me.ConditionTableLayoutPanel.Controls.Add(Me.Label2, 0, 2)
        Me.ConditionTableLayoutPanel.Controls.Add(Me.TextBoxNormalValue, 2, 0)
        Me.ConditionTableLayoutPanel.Controls.Add(Me.TextBoxWarningValue, 2, 1)
        Me.ConditionTableLayoutPanel.Controls.Add(Me.TextBoxErrorValue, 2, 2)
        Me.ConditionTableLayoutPanel.Controls.Add(Me.Label4, 0, 1)
        Me.ConditionTableLayoutPanel.Controls.Add(Me.Label1, 0, 0)
        Me.ConditionTableLayoutPanel.Controls.Add(Me.ComboBoxNormalState, 1, 0)
        Me.ConditionTableLayoutPanel.Controls.Add(Me.ComboBoxWarningState, 1, 1)
        Me.ConditionTableLayoutPanel.Controls.Add(Me.ComboBoxErrorState, 1, 2)
        Me.ConditionTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ConditionTableLayoutPanel.Location = New System.Drawing.Point(3, 16)
        Me.ConditionTableLayoutPanel.Name = "ConditionTableLayoutPanel"
        Me.ConditionTableLayoutPanel.RowCount = 3
        Me.ConditionTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.ConditionTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.ConditionTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.ConditionTableLayoutPanel.Size = New System.Drawing.Size(224, 76)
        Me.ConditionTableLayoutPanel.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Location = New System.Drawing.Point(3, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 26)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Error State:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxNormalValue
        '
        Me.TextBoxNormalValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxNormalValue.Location = New System.Drawing.Point(136, 3)
        Me.TextBoxNormalValue.Name = "TextBoxNormalValue"
        Me.TextBoxNormalValue.Size = New System.Drawing.Size(85, 20)
        Me.TextBoxNormalValue.TabIndex = 8
        '
        'TextBoxWarningValue
        '
        Me.TextBoxWarningValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxWarningValue.Location = New System.Drawing.Point(136, 28)
        Me.TextBoxWarningValue.Name = "TextBoxWarningValue"
        Me.TextBoxWarningValue.Size = New System.Drawing.Size(85, 20)
        Me.TextBoxWarningValue.TabIndex = 9
        '
        'TextBoxErrorValue
        '
        Me.TextBoxErrorValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxErrorValue.Location = New System.Drawing.Point(136, 53)
        Me.TextBoxErrorValue.Name = "TextBoxErrorValue"
        Me.TextBoxErrorValue.Size = New System.Drawing.Size(85, 20)
        Me.TextBoxErrorValue.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Location = New System.Drawing.Point(3, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 25)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Warning State:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Normal State:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBoxNormalState
        '
        Me.ComboBoxNormalState.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxNormalState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxNormalState.FormattingEnabled = True
        Me.ComboBoxNormalState.Location = New System.Drawing.Point(87, 3)
        Me.ComboBoxNormalState.Name = "ComboBoxNormalState"
        Me.ComboBoxNormalState.Size = New System.Drawing.Size(43, 21)
        Me.ComboBoxNormalState.TabIndex = 5
        '
        'ComboBoxWarningState
        '
        Me.ComboBoxWarningState.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxWarningState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxWarningState.FormattingEnabled = True
        Me.ComboBoxWarningState.Location = New System.Drawing.Point(87, 28)
        Me.ComboBoxWarningState.Name = "ComboBoxWarningState"
        Me.ComboBoxWarningState.Size = New System.Drawing.Size(43, 21)
        Me.ComboBoxWarningState.TabIndex = 6
        '
        'ComboBoxErrorState
        '
        Me.ComboBoxErrorState.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxErrorState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxErrorState.FormattingEnabled = True
        Me.ComboBoxErrorState.Location = New System.Drawing.Point(87, 53)
        Me.ComboBoxErrorState.Name = "ComboBoxErrorState"
        Me.ComboBoxErrorState.Size = New System.Drawing.Size(43, 21)
        Me.ComboBoxErrorState.TabIndex = 7
        '
        'txtDataIN
        '
        Me.txtDataIN.BackColor = System.Drawing.Color.White
        Me.txtDataIN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDataIN.Location = New System.Drawing.Point(239, 3)
        Me.txtDataIN.Multiline = True
        Me.txtDataIN.Name = "txtDataIN"
        Me.txtDataIN.ReadOnly = True
        Me.txtDataIN.Size = New System.Drawing.Size(9, 95)
        Me.txtDataIN.TabIndex = 11
        '
        'OuterTableLayoutPanel
        '
        Me.OuterTableLayoutPanel.ColumnCount = 3
        Me.OuterTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 93.7811!))
        Me.OuterTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 6.218905!))
        Me.OuterTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.OuterTableLayoutPanel.Controls.Add(Me.GroupBoxStateConditions, 0, 0)
        Me.OuterTableLayoutPanel.Controls.Add(Me.txtDataIN, 1, 0)
        Me.OuterTableLayoutPanel.Controls.Add(Me.LabelHelperText, 2, 0)
        Me.OuterTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OuterTableLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.OuterTableLayoutPanel.Name = "OuterTableLayoutPanel"
        Me.OuterTableLayoutPanel.RowCount = 1
        Me.OuterTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.OuterTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 101.0!))
        Me.OuterTableLayoutPanel.Size = New System.Drawing.Size(274, 101)
        Me.OuterTableLayoutPanel.TabIndex = 12
        '
        'LabelHelperText
        '
        Me.LabelHelperText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelHelperText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHelperText.Location = New System.Drawing.Point(254, 0)
        Me.LabelHelperText.Name = "LabelHelperText"
        Me.LabelHelperText.Padding = New System.Windows.Forms.Padding(3)
        Me.LabelHelperText.Size = New System.Drawing.Size(17, 101)
        Me.LabelHelperText.TabIndex = 12
        Me.LabelHelperText.Text = "Label3"
        '
        'ucComparerData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.OuterTableLayoutPanel)
        Me.Name = "ucComparerData"
        Me.Size = New System.Drawing.Size(274, 101)
        Me.GroupBoxStateConditions.ResumeLayout(False)
        Me.ConditionTableLayoutPanel.ResumeLayout(False)
        Me.ConditionTableLayoutPanel.PerformLayout()
        Me.OuterTableLayoutPanel.ResumeLayout(False)
        Me.OuterTableLayoutPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxStateConditions As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxErrorValue As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxWarningValue As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxNormalValue As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxErrorState As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxWarningState As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxNormalState As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDataIN As System.Windows.Forms.TextBox
    Friend WithEvents ConditionTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OuterTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelHelperText As System.Windows.Forms.Label

End Class
