<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProbeDetectionRule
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProbeDetectionRule))
        Me.txtRuleName = New System.Windows.Forms.TextBox()
        Me.lblRuleName = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.cbRuleType = New System.Windows.Forms.ComboBox()
        Me.lblRuleType = New System.Windows.Forms.Label()
        Me.txtRegEx = New System.Windows.Forms.TextBox()
        Me.lblRegEx = New System.Windows.Forms.Label()
        Me.btnOIDSelector = New System.Windows.Forms.Button()
        Me.txtOID = New System.Windows.Forms.TextBox()
        Me.lblOID = New System.Windows.Forms.Label()
        Me.lblExplanation = New System.Windows.Forms.Label()
        Me.cbInternalTest = New System.Windows.Forms.ComboBox()
        Me.lblInternalTest = New System.Windows.Forms.Label()
        Me.pInternalTest = New System.Windows.Forms.Panel()
        Me.pRegEx = New System.Windows.Forms.Panel()
        Me.pOidSelector = New System.Windows.Forms.Panel()
        Me.pnlSSDPResponseField = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBoxSSDPResponseField = New System.Windows.Forms.ComboBox()
        Me.pInternalTest.SuspendLayout()
        Me.pRegEx.SuspendLayout()
        Me.pOidSelector.SuspendLayout()
        Me.pnlSSDPResponseField.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtRuleName
        '
        Me.txtRuleName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRuleName.Location = New System.Drawing.Point(81, 12)
        Me.txtRuleName.Name = "txtRuleName"
        Me.txtRuleName.Size = New System.Drawing.Size(351, 20)
        Me.txtRuleName.TabIndex = 1
        '
        'lblRuleName
        '
        Me.lblRuleName.AutoSize = True
        Me.lblRuleName.Location = New System.Drawing.Point(9, 15)
        Me.lblRuleName.Name = "lblRuleName"
        Me.lblRuleName.Size = New System.Drawing.Size(63, 13)
        Me.lblRuleName.TabIndex = 0
        Me.lblRuleName.Text = "Rule Name:"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(357, 268)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(276, 268)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "Ok"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'cbRuleType
        '
        Me.cbRuleType.DisplayMember = "Text"
        Me.cbRuleType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRuleType.FormattingEnabled = True
        Me.cbRuleType.Location = New System.Drawing.Point(81, 38)
        Me.cbRuleType.Name = "cbRuleType"
        Me.cbRuleType.Size = New System.Drawing.Size(351, 21)
        Me.cbRuleType.Sorted = True
        Me.cbRuleType.TabIndex = 3
        '
        'lblRuleType
        '
        Me.lblRuleType.AutoSize = True
        Me.lblRuleType.Location = New System.Drawing.Point(9, 41)
        Me.lblRuleType.Name = "lblRuleType"
        Me.lblRuleType.Size = New System.Drawing.Size(59, 13)
        Me.lblRuleType.TabIndex = 2
        Me.lblRuleType.Text = "Rule Type:"
        '
        'txtRegEx
        '
        Me.txtRegEx.Location = New System.Drawing.Point(105, 0)
        Me.txtRegEx.Name = "txtRegEx"
        Me.txtRegEx.Size = New System.Drawing.Size(315, 20)
        Me.txtRegEx.TabIndex = 1
        '
        'lblRegEx
        '
        Me.lblRegEx.AutoSize = True
        Me.lblRegEx.Location = New System.Drawing.Point(-3, 3)
        Me.lblRegEx.Name = "lblRegEx"
        Me.lblRegEx.Size = New System.Drawing.Size(101, 13)
        Me.lblRegEx.TabIndex = 0
        Me.lblRegEx.Text = "Regular Expression:"
        '
        'btnOIDSelector
        '
        Me.btnOIDSelector.Location = New System.Drawing.Point(382, -1)
        Me.btnOIDSelector.Name = "btnOIDSelector"
        Me.btnOIDSelector.Size = New System.Drawing.Size(38, 23)
        Me.btnOIDSelector.TabIndex = 2
        Me.btnOIDSelector.Text = "..."
        Me.btnOIDSelector.UseVisualStyleBackColor = True
        '
        'txtOID
        '
        Me.txtOID.Location = New System.Drawing.Point(32, 1)
        Me.txtOID.Name = "txtOID"
        Me.txtOID.Size = New System.Drawing.Size(344, 20)
        Me.txtOID.TabIndex = 1
        '
        'lblOID
        '
        Me.lblOID.AutoSize = True
        Me.lblOID.Location = New System.Drawing.Point(-3, 4)
        Me.lblOID.Name = "lblOID"
        Me.lblOID.Size = New System.Drawing.Size(29, 13)
        Me.lblOID.TabIndex = 0
        Me.lblOID.Text = "OID:"
        '
        'lblExplanation
        '
        Me.lblExplanation.Location = New System.Drawing.Point(-3, 32)
        Me.lblExplanation.Name = "lblExplanation"
        Me.lblExplanation.Size = New System.Drawing.Size(420, 69)
        Me.lblExplanation.TabIndex = 2
        Me.lblExplanation.Text = "Test Explanation"
        '
        'cbInternalTest
        '
        Me.cbInternalTest.DisplayMember = "Text"
        Me.cbInternalTest.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbInternalTest.FormattingEnabled = True
        Me.cbInternalTest.Location = New System.Drawing.Point(84, 3)
        Me.cbInternalTest.Name = "cbInternalTest"
        Me.cbInternalTest.Size = New System.Drawing.Size(336, 21)
        Me.cbInternalTest.Sorted = True
        Me.cbInternalTest.TabIndex = 1
        '
        'lblInternalTest
        '
        Me.lblInternalTest.AutoSize = True
        Me.lblInternalTest.Location = New System.Drawing.Point(-3, 6)
        Me.lblInternalTest.Name = "lblInternalTest"
        Me.lblInternalTest.Size = New System.Drawing.Size(69, 13)
        Me.lblInternalTest.TabIndex = 0
        Me.lblInternalTest.Text = "Internal Test:"
        '
        'pInternalTest
        '
        Me.pInternalTest.Controls.Add(Me.lblInternalTest)
        Me.pInternalTest.Controls.Add(Me.lblExplanation)
        Me.pInternalTest.Controls.Add(Me.cbInternalTest)
        Me.pInternalTest.Location = New System.Drawing.Point(12, 121)
        Me.pInternalTest.Name = "pInternalTest"
        Me.pInternalTest.Size = New System.Drawing.Size(420, 105)
        Me.pInternalTest.TabIndex = 6
        '
        'pRegEx
        '
        Me.pRegEx.Controls.Add(Me.lblRegEx)
        Me.pRegEx.Controls.Add(Me.txtRegEx)
        Me.pRegEx.Location = New System.Drawing.Point(12, 93)
        Me.pRegEx.Name = "pRegEx"
        Me.pRegEx.Size = New System.Drawing.Size(420, 22)
        Me.pRegEx.TabIndex = 5
        '
        'pOidSelector
        '
        Me.pOidSelector.Controls.Add(Me.lblOID)
        Me.pOidSelector.Controls.Add(Me.txtOID)
        Me.pOidSelector.Controls.Add(Me.btnOIDSelector)
        Me.pOidSelector.Location = New System.Drawing.Point(12, 65)
        Me.pOidSelector.Name = "pOidSelector"
        Me.pOidSelector.Size = New System.Drawing.Size(420, 22)
        Me.pOidSelector.TabIndex = 4
        '
        'pnlSSDPResponseField
        '
        Me.pnlSSDPResponseField.Controls.Add(Me.ComboBoxSSDPResponseField)
        Me.pnlSSDPResponseField.Controls.Add(Me.Label1)
        Me.pnlSSDPResponseField.Location = New System.Drawing.Point(12, 232)
        Me.pnlSSDPResponseField.Name = "pnlSSDPResponseField"
        Me.pnlSSDPResponseField.Size = New System.Drawing.Size(420, 30)
        Me.pnlSSDPResponseField.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Response Field:"
        '
        'ComboBoxSSDPResponseField
        '
        Me.ComboBoxSSDPResponseField.DisplayMember = "Text"
        Me.ComboBoxSSDPResponseField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSSDPResponseField.FormattingEnabled = True
        Me.ComboBoxSSDPResponseField.Items.AddRange(New Object() {"Data", "Description", "Location URI", "Location URI Content", "Manufacturer", "Model", "Model Number", "Serial"})
        Me.ComboBoxSSDPResponseField.Location = New System.Drawing.Point(92, 1)
        Me.ComboBoxSSDPResponseField.Name = "ComboBoxSSDPResponseField"
        Me.ComboBoxSSDPResponseField.Size = New System.Drawing.Size(328, 21)
        Me.ComboBoxSSDPResponseField.Sorted = True
        Me.ComboBoxSSDPResponseField.TabIndex = 3
        '
        'frmProbeDetectionRule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(444, 303)
        Me.Controls.Add(Me.pnlSSDPResponseField)
        Me.Controls.Add(Me.pOidSelector)
        Me.Controls.Add(Me.pRegEx)
        Me.Controls.Add(Me.pInternalTest)
        Me.Controls.Add(Me.lblRuleType)
        Me.Controls.Add(Me.cbRuleType)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtRuleName)
        Me.Controls.Add(Me.lblRuleName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmProbeDetectionRule"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Detection Rule - EvvaLin Control Center"
        Me.pInternalTest.ResumeLayout(False)
        Me.pInternalTest.PerformLayout()
        Me.pRegEx.ResumeLayout(False)
        Me.pRegEx.PerformLayout()
        Me.pOidSelector.ResumeLayout(False)
        Me.pOidSelector.PerformLayout()
        Me.pnlSSDPResponseField.ResumeLayout(False)
        Me.pnlSSDPResponseField.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtRuleName As System.Windows.Forms.TextBox
    Friend WithEvents lblRuleName As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents cbRuleType As System.Windows.Forms.ComboBox
    Friend WithEvents lblRuleType As System.Windows.Forms.Label
    Friend WithEvents txtRegEx As System.Windows.Forms.TextBox
    Friend WithEvents lblRegEx As System.Windows.Forms.Label
    Friend WithEvents btnOIDSelector As System.Windows.Forms.Button
    Friend WithEvents txtOID As System.Windows.Forms.TextBox
    Friend WithEvents lblOID As System.Windows.Forms.Label
    Friend WithEvents lblExplanation As System.Windows.Forms.Label
    Friend WithEvents cbInternalTest As System.Windows.Forms.ComboBox
    Friend WithEvents lblInternalTest As System.Windows.Forms.Label
    Friend WithEvents pInternalTest As System.Windows.Forms.Panel
    Friend WithEvents pRegEx As System.Windows.Forms.Panel
    Friend WithEvents pOidSelector As System.Windows.Forms.Panel
    Friend WithEvents pnlSSDPResponseField As Panel
    Friend WithEvents ComboBoxSSDPResponseField As ComboBox
    Friend WithEvents Label1 As Label
End Class
