<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucAlert_ExtraProperties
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
        Me.AlertTemplate = New System.Windows.Forms.GroupBox()
        Me.custom_email = New System.Windows.Forms.Panel()
        Me.gbEmailFail = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtMessageFailure = New System.Windows.Forms.TextBox()
        Me.txtSubjectFailure = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.gbEmailSuccess = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtMessageSuccess = New System.Windows.Forms.TextBox()
        Me.txtSubjectSuccess = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.email_info = New System.Windows.Forms.Panel()
        Me.Radio = New System.Windows.Forms.RadioButton()
        Me.Unit91 = New System.Windows.Forms.RadioButton()
        Me.category_info = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbxAlertStyle = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbxTicketCategory = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbxAutoFixAction = New System.Windows.Forms.ComboBox()
        Me.cbxReportCategory = New System.Windows.Forms.ComboBox()
        Me.AlertTemplate.SuspendLayout()
        Me.custom_email.SuspendLayout()
        Me.gbEmailFail.SuspendLayout()
        Me.gbEmailSuccess.SuspendLayout()
        Me.email_info.SuspendLayout()
        Me.category_info.SuspendLayout()
        Me.SuspendLayout()
        '
        'AlertTemplate
        '
        Me.AlertTemplate.AutoSize = True
        Me.AlertTemplate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AlertTemplate.Controls.Add(Me.custom_email)
        Me.AlertTemplate.Controls.Add(Me.category_info)
        Me.AlertTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlertTemplate.Location = New System.Drawing.Point(0, 0)
        Me.AlertTemplate.Name = "AlertTemplate"
        Me.AlertTemplate.Size = New System.Drawing.Size(500, 458)
        Me.AlertTemplate.TabIndex = 0
        Me.AlertTemplate.TabStop = False
        Me.AlertTemplate.Text = "Additional Alerting Properties"
        '
        'custom_email
        '
        Me.custom_email.Controls.Add(Me.gbEmailFail)
        Me.custom_email.Controls.Add(Me.gbEmailSuccess)
        Me.custom_email.Controls.Add(Me.email_info)
        Me.custom_email.Dock = System.Windows.Forms.DockStyle.Top
        Me.custom_email.Location = New System.Drawing.Point(3, 100)
        Me.custom_email.Name = "custom_email"
        Me.custom_email.Size = New System.Drawing.Size(494, 363)
        Me.custom_email.TabIndex = 14
        '
        'gbEmailFail
        '
        Me.gbEmailFail.Controls.Add(Me.Label5)
        Me.gbEmailFail.Controls.Add(Me.txtMessageFailure)
        Me.gbEmailFail.Controls.Add(Me.txtSubjectFailure)
        Me.gbEmailFail.Controls.Add(Me.Label6)
        Me.gbEmailFail.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbEmailFail.Location = New System.Drawing.Point(0, 189)
        Me.gbEmailFail.Name = "gbEmailFail"
        Me.gbEmailFail.Size = New System.Drawing.Size(494, 165)
        Me.gbEmailFail.TabIndex = 11
        Me.gbEmailFail.TabStop = False
        Me.gbEmailFail.Text = "Custom Alert Email: Failure"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Message:"
        '
        'txtMessageFailure
        '
        Me.txtMessageFailure.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMessageFailure.Location = New System.Drawing.Point(6, 71)
        Me.txtMessageFailure.Multiline = True
        Me.txtMessageFailure.Name = "txtMessageFailure"
        Me.txtMessageFailure.Size = New System.Drawing.Size(482, 88)
        Me.txtMessageFailure.TabIndex = 10
        '
        'txtSubjectFailure
        '
        Me.txtSubjectFailure.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSubjectFailure.Location = New System.Drawing.Point(6, 32)
        Me.txtSubjectFailure.Name = "txtSubjectFailure"
        Me.txtSubjectFailure.Size = New System.Drawing.Size(482, 20)
        Me.txtSubjectFailure.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(46, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Subject:"
        '
        'gbEmailSuccess
        '
        Me.gbEmailSuccess.Controls.Add(Me.Label7)
        Me.gbEmailSuccess.Controls.Add(Me.txtMessageSuccess)
        Me.gbEmailSuccess.Controls.Add(Me.txtSubjectSuccess)
        Me.gbEmailSuccess.Controls.Add(Me.Label8)
        Me.gbEmailSuccess.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbEmailSuccess.Location = New System.Drawing.Point(0, 24)
        Me.gbEmailSuccess.Name = "gbEmailSuccess"
        Me.gbEmailSuccess.Size = New System.Drawing.Size(494, 165)
        Me.gbEmailSuccess.TabIndex = 13
        Me.gbEmailSuccess.TabStop = False
        Me.gbEmailSuccess.Text = "Custom Alert Email: Success"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 55)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Message:"
        '
        'txtMessageSuccess
        '
        Me.txtMessageSuccess.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMessageSuccess.Location = New System.Drawing.Point(6, 71)
        Me.txtMessageSuccess.Multiline = True
        Me.txtMessageSuccess.Name = "txtMessageSuccess"
        Me.txtMessageSuccess.Size = New System.Drawing.Size(482, 88)
        Me.txtMessageSuccess.TabIndex = 8
        '
        'txtSubjectSuccess
        '
        Me.txtSubjectSuccess.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSubjectSuccess.Location = New System.Drawing.Point(6, 32)
        Me.txtSubjectSuccess.Name = "txtSubjectSuccess"
        Me.txtSubjectSuccess.Size = New System.Drawing.Size(482, 20)
        Me.txtSubjectSuccess.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Subject:"
        '
        'email_info
        '
        Me.email_info.Controls.Add(Me.Radio)
        Me.email_info.Controls.Add(Me.Unit91)
        Me.email_info.Dock = System.Windows.Forms.DockStyle.Top
        Me.email_info.Location = New System.Drawing.Point(0, 0)
        Me.email_info.Name = "email_info"
        Me.email_info.Size = New System.Drawing.Size(494, 24)
        Me.email_info.TabIndex = 12
        '
        'Radio
        '
        Me.Radio.AutoSize = True
        Me.Radio.Location = New System.Drawing.Point(168, 3)
        Me.Radio.Name = "Radio"
        Me.Radio.Size = New System.Drawing.Size(149, 17)
        Me.Radio.TabIndex = 6
        Me.Radio.TabStop = True
        Me.Radio.Text = "Custom Email Alert: Failure"
        Me.Radio.UseVisualStyleBackColor = True
        '
        'Unit91
        '
        Me.Unit91.AutoSize = True
        Me.Unit91.Location = New System.Drawing.Point(3, 3)
        Me.Unit91.Name = "Unit91"
        Me.Unit91.Size = New System.Drawing.Size(159, 17)
        Me.Unit91.TabIndex = 5
        Me.Unit91.TabStop = True
        Me.Unit91.Text = "Custom Email Alert: Success"
        Me.Unit91.UseVisualStyleBackColor = True
        '
        'category_info
        '
        Me.category_info.Controls.Add(Me.Label1)
        Me.category_info.Controls.Add(Me.Label4)
        Me.category_info.Controls.Add(Me.cbxAlertStyle)
        Me.category_info.Controls.Add(Me.Label3)
        Me.category_info.Controls.Add(Me.cbxTicketCategory)
        Me.category_info.Controls.Add(Me.Label2)
        Me.category_info.Controls.Add(Me.cbxAutoFixAction)
        Me.category_info.Controls.Add(Me.cbxReportCategory)
        Me.category_info.Dock = System.Windows.Forms.DockStyle.Top
        Me.category_info.Location = New System.Drawing.Point(3, 16)
        Me.category_info.Name = "category_info"
        Me.category_info.Size = New System.Drawing.Size(494, 84)
        Me.category_info.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Alert Style:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(120, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Report Category:"
        '
        'cbxAlertStyle
        '
        Me.cbxAlertStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAlertStyle.FormattingEnabled = True
        Me.cbxAlertStyle.Location = New System.Drawing.Point(6, 16)
        Me.cbxAlertStyle.Name = "cbxAlertStyle"
        Me.cbxAlertStyle.Size = New System.Drawing.Size(111, 21)
        Me.cbxAlertStyle.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Script To Run:"
        '
        'cbxTicketCategory
        '
        Me.cbxTicketCategory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxTicketCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTicketCategory.FormattingEnabled = True
        Me.cbxTicketCategory.Location = New System.Drawing.Point(310, 16)
        Me.cbxTicketCategory.Name = "cbxTicketCategory"
        Me.cbxTicketCategory.Size = New System.Drawing.Size(181, 21)
        Me.cbxTicketCategory.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(307, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Ticket Category:"
        '
        'cbxAutoFixAction
        '
        Me.cbxAutoFixAction.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxAutoFixAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAutoFixAction.FormattingEnabled = True
        Me.cbxAutoFixAction.Location = New System.Drawing.Point(6, 56)
        Me.cbxAutoFixAction.Name = "cbxAutoFixAction"
        Me.cbxAutoFixAction.Size = New System.Drawing.Size(485, 21)
        Me.cbxAutoFixAction.TabIndex = 4
        '
        'cbxReportCategory
        '
        Me.cbxReportCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxReportCategory.FormattingEnabled = True
        Me.cbxReportCategory.Location = New System.Drawing.Point(123, 16)
        Me.cbxReportCategory.Name = "cbxReportCategory"
        Me.cbxReportCategory.Size = New System.Drawing.Size(181, 21)
        Me.cbxReportCategory.TabIndex = 2
        '
        'ucAlert_ExtraProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Controls.Add(Me.AlertTemplate)
        Me.Name = "ucAlert_ExtraProperties"
        Me.Size = New System.Drawing.Size(500, 458)
        Me.AlertTemplate.ResumeLayout(False)
        Me.custom_email.ResumeLayout(False)
        Me.gbEmailFail.ResumeLayout(False)
        Me.gbEmailFail.PerformLayout()
        Me.gbEmailSuccess.ResumeLayout(False)
        Me.gbEmailSuccess.PerformLayout()
        Me.email_info.ResumeLayout(False)
        Me.email_info.PerformLayout()
        Me.category_info.ResumeLayout(False)
        Me.category_info.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AlertTemplate As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbxReportCategory As System.Windows.Forms.ComboBox
    Friend WithEvents cbxAutoFixAction As System.Windows.Forms.ComboBox
    Friend WithEvents cbxTicketCategory As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbxAlertStyle As System.Windows.Forms.ComboBox
    Friend WithEvents gbEmailFail As System.Windows.Forms.GroupBox
    Friend WithEvents txtMessageFailure As System.Windows.Forms.TextBox
    Friend WithEvents txtSubjectFailure As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents gbEmailSuccess As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtMessageSuccess As System.Windows.Forms.TextBox
    Friend WithEvents txtSubjectSuccess As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents email_info As System.Windows.Forms.Panel
    Friend WithEvents Radio As System.Windows.Forms.RadioButton
    Friend WithEvents Unit91 As System.Windows.Forms.RadioButton
    Friend WithEvents category_info As System.Windows.Forms.Panel
    Friend WithEvents custom_email As System.Windows.Forms.Panel

End Class
