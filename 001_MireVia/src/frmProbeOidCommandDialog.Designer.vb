<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProbeOidCommandDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProbeOidCommandDialog))
        Me.btnOidSelector = New System.Windows.Forms.Button()
        Me.txtOID = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gbResponseInterpretation = New System.Windows.Forms.GroupBox()
        Me.lblSupportDescription = New System.Windows.Forms.Label()
        Me.txtSupport = New System.Windows.Forms.TextBox()
        Me.Label_ParseSupport = New System.Windows.Forms.Label()
        Me.cbParseAs = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSendCommand = New System.Windows.Forms.Button()
        Me.gbInitializationParameters = New System.Windows.Forms.GroupBox()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbObjectType = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.gbResponseInterpretation.SuspendLayout()
        Me.gbInitializationParameters.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOidSelector
        '
        Me.btnOidSelector.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOidSelector.Location = New System.Drawing.Point(253, 12)
        Me.btnOidSelector.Name = "btnOidSelector"
        Me.btnOidSelector.Size = New System.Drawing.Size(38, 23)
        Me.btnOidSelector.TabIndex = 2
        Me.btnOidSelector.Text = "..."
        Me.btnOidSelector.UseVisualStyleBackColor = True
        '
        'txtOID
        '
        Me.txtOID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOID.Location = New System.Drawing.Point(88, 14)
        Me.txtOID.Name = "txtOID"
        Me.txtOID.Size = New System.Drawing.Size(159, 20)
        Me.txtOID.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Object ID:"
        '
        'gbResponseInterpretation
        '
        Me.gbResponseInterpretation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbResponseInterpretation.Controls.Add(Me.lblSupportDescription)
        Me.gbResponseInterpretation.Controls.Add(Me.txtSupport)
        Me.gbResponseInterpretation.Controls.Add(Me.Label_ParseSupport)
        Me.gbResponseInterpretation.Controls.Add(Me.cbParseAs)
        Me.gbResponseInterpretation.Controls.Add(Me.Label5)
        Me.gbResponseInterpretation.Location = New System.Drawing.Point(12, 127)
        Me.gbResponseInterpretation.Name = "gbResponseInterpretation"
        Me.gbResponseInterpretation.Size = New System.Drawing.Size(285, 130)
        Me.gbResponseInterpretation.TabIndex = 4
        Me.gbResponseInterpretation.TabStop = False
        Me.gbResponseInterpretation.Text = "Response Interpretation"
        '
        'lblSupportDescription
        '
        Me.lblSupportDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSupportDescription.Location = New System.Drawing.Point(76, 71)
        Me.lblSupportDescription.Name = "lblSupportDescription"
        Me.lblSupportDescription.Size = New System.Drawing.Size(203, 56)
        Me.lblSupportDescription.TabIndex = 4
        Me.lblSupportDescription.Text = "If available, the support value is used to index/filter the return value to get t" & _
    "he specified portion that you are trying to access."
        '
        'txtSupport
        '
        Me.txtSupport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSupport.Location = New System.Drawing.Point(76, 48)
        Me.txtSupport.MaxLength = 255
        Me.txtSupport.Name = "txtSupport"
        Me.txtSupport.Size = New System.Drawing.Size(203, 20)
        Me.txtSupport.TabIndex = 3
        '
        'Label_ParseSupport
        '
        Me.Label_ParseSupport.AutoSize = True
        Me.Label_ParseSupport.Location = New System.Drawing.Point(6, 51)
        Me.Label_ParseSupport.Name = "Label_ParseSupport"
        Me.Label_ParseSupport.Size = New System.Drawing.Size(47, 13)
        Me.Label_ParseSupport.TabIndex = 2
        Me.Label_ParseSupport.Text = "Support:"
        '
        'cbParseAs
        '
        Me.cbParseAs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbParseAs.DisplayMember = "Text"
        Me.cbParseAs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbParseAs.FormattingEnabled = True
        Me.cbParseAs.Location = New System.Drawing.Point(76, 21)
        Me.cbParseAs.Name = "cbParseAs"
        Me.cbParseAs.Size = New System.Drawing.Size(203, 21)
        Me.cbParseAs.TabIndex = 1
        Me.cbParseAs.ValueMember = "Tag"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Parse As:"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(12, 271)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(110, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSendCommand
        '
        Me.btnSendCommand.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSendCommand.Location = New System.Drawing.Point(187, 271)
        Me.btnSendCommand.Name = "btnSendCommand"
        Me.btnSendCommand.Size = New System.Drawing.Size(110, 23)
        Me.btnSendCommand.TabIndex = 6
        Me.btnSendCommand.Text = "Send Command"
        Me.btnSendCommand.UseVisualStyleBackColor = True
        '
        'gbInitializationParameters
        '
        Me.gbInitializationParameters.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbInitializationParameters.Controls.Add(Me.txtValue)
        Me.gbInitializationParameters.Controls.Add(Me.Label3)
        Me.gbInitializationParameters.Controls.Add(Me.cbObjectType)
        Me.gbInitializationParameters.Controls.Add(Me.Label4)
        Me.gbInitializationParameters.Location = New System.Drawing.Point(12, 41)
        Me.gbInitializationParameters.Name = "gbInitializationParameters"
        Me.gbInitializationParameters.Size = New System.Drawing.Size(285, 80)
        Me.gbInitializationParameters.TabIndex = 3
        Me.gbInitializationParameters.TabStop = False
        Me.gbInitializationParameters.Text = "Initialization Parameters"
        '
        'txtValue
        '
        Me.txtValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtValue.Location = New System.Drawing.Point(80, 48)
        Me.txtValue.MaxLength = 255
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(199, 20)
        Me.txtValue.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Value:"
        '
        'cbObjectType
        '
        Me.cbObjectType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbObjectType.DisplayMember = "Text"
        Me.cbObjectType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbObjectType.FormattingEnabled = True
        Me.cbObjectType.Location = New System.Drawing.Point(80, 21)
        Me.cbObjectType.Name = "cbObjectType"
        Me.cbObjectType.Size = New System.Drawing.Size(199, 21)
        Me.cbObjectType.TabIndex = 1
        Me.cbObjectType.ValueMember = "Value"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Object Type:"
        '
        'frmProbeOidCommandDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(309, 306)
        Me.Controls.Add(Me.gbInitializationParameters)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSendCommand)
        Me.Controls.Add(Me.gbResponseInterpretation)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnOidSelector)
        Me.Controls.Add(Me.txtOID)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmProbeOidCommandDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Probe Get/Set OID Command - EvvaLin Control Center"
        Me.gbResponseInterpretation.ResumeLayout(False)
        Me.gbResponseInterpretation.PerformLayout()
        Me.gbInitializationParameters.ResumeLayout(False)
        Me.gbInitializationParameters.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOidSelector As System.Windows.Forms.Button
    Friend WithEvents txtOID As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gbResponseInterpretation As System.Windows.Forms.GroupBox
    Friend WithEvents lblSupportDescription As System.Windows.Forms.Label
    Friend WithEvents txtSupport As System.Windows.Forms.TextBox
    Friend WithEvents Label_ParseSupport As System.Windows.Forms.Label
    Friend WithEvents cbParseAs As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSendCommand As System.Windows.Forms.Button
    Friend WithEvents gbInitializationParameters As System.Windows.Forms.GroupBox
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbObjectType As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
