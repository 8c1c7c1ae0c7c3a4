Partial Class frmRegEditDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblTextValueName As System.Windows.Forms.Label
    Friend WithEvents lblTextValueData As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents pnlStringData As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rbHex As System.Windows.Forms.RadioButton
    Friend WithEvents rbDec As System.Windows.Forms.RadioButton
    Friend WithEvents pnlBase As System.Windows.Forms.Panel
    Friend WithEvents grpBase As System.Windows.Forms.GroupBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblTextValueName = New System.Windows.Forms.Label()
        Me.lblTextValueData = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.lblError = New System.Windows.Forms.Label()
        Me.pnlBase = New System.Windows.Forms.Panel()
        Me.pnlStringData = New System.Windows.Forms.Panel()
        Me.grpBase = New System.Windows.Forms.GroupBox()
        Me.rbDec = New System.Windows.Forms.RadioButton()
        Me.rbHex = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlMain.SuspendLayout()
        Me.pnlBase.SuspendLayout()
        Me.pnlStringData.SuspendLayout()
        Me.grpBase.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(61, 10)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 21)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(143, 10)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 21)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'lblTextValueName
        '
        Me.lblTextValueName.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTextValueName.Location = New System.Drawing.Point(0, 0)
        Me.lblTextValueName.Name = "lblTextValueName"
        Me.lblTextValueName.Size = New System.Drawing.Size(295, 23)
        Me.lblTextValueName.TabIndex = 0
        Me.lblTextValueName.Text = "Value name:"
        Me.lblTextValueName.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblTextValueData
        '
        Me.lblTextValueData.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTextValueData.Location = New System.Drawing.Point(0, 0)
        Me.lblTextValueData.Name = "lblTextValueData"
        Me.lblTextValueData.Size = New System.Drawing.Size(141, 23)
        Me.lblTextValueData.TabIndex = 1
        Me.lblTextValueData.Text = "Value data:"
        Me.lblTextValueData.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'txtName
        '
        Me.txtName.BackColor = System.Drawing.SystemColors.Control
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtName.Location = New System.Drawing.Point(0, 23)
        Me.txtName.Name = "txtName"
        Me.txtName.ReadOnly = True
        Me.txtName.Size = New System.Drawing.Size(295, 20)
        Me.txtName.TabIndex = 0
        '
        'txtValue
        '
        Me.txtValue.BackColor = System.Drawing.SystemColors.Control
        Me.txtValue.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtValue.Location = New System.Drawing.Point(0, 23)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.ReadOnly = True
        Me.txtValue.Size = New System.Drawing.Size(141, 20)
        Me.txtValue.TabIndex = 0
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.lblError)
        Me.pnlMain.Controls.Add(Me.pnlBase)
        Me.pnlMain.Controls.Add(Me.txtName)
        Me.pnlMain.Controls.Add(Me.lblTextValueName)
        Me.pnlMain.Controls.Add(Me.Panel2)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlMain.Location = New System.Drawing.Point(10, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(295, 233)
        Me.pnlMain.TabIndex = 0
        '
        'lblError
        '
        Me.lblError.AutoSize = True
        Me.lblError.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(7, 172)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(38, 13)
        Me.lblError.TabIndex = 3
        Me.lblError.Text = "Error:"
        '
        'pnlBase
        '
        Me.pnlBase.Controls.Add(Me.pnlStringData)
        Me.pnlBase.Controls.Add(Me.grpBase)
        Me.pnlBase.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBase.Location = New System.Drawing.Point(0, 43)
        Me.pnlBase.Name = "pnlBase"
        Me.pnlBase.Size = New System.Drawing.Size(295, 78)
        Me.pnlBase.TabIndex = 1
        '
        'pnlStringData
        '
        Me.pnlStringData.Controls.Add(Me.txtValue)
        Me.pnlStringData.Controls.Add(Me.lblTextValueData)
        Me.pnlStringData.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlStringData.Location = New System.Drawing.Point(0, 0)
        Me.pnlStringData.Name = "pnlStringData"
        Me.pnlStringData.Size = New System.Drawing.Size(141, 78)
        Me.pnlStringData.TabIndex = 0
        '
        'grpBase
        '
        Me.grpBase.Controls.Add(Me.rbDec)
        Me.grpBase.Controls.Add(Me.rbHex)
        Me.grpBase.Dock = System.Windows.Forms.DockStyle.Right
        Me.grpBase.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpBase.Location = New System.Drawing.Point(148, 0)
        Me.grpBase.Name = "grpBase"
        Me.grpBase.Size = New System.Drawing.Size(147, 78)
        Me.grpBase.TabIndex = 1
        Me.grpBase.TabStop = False
        Me.grpBase.Text = "Base"
        '
        'rbDec
        '
        Me.rbDec.Checked = True
        Me.rbDec.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbDec.Location = New System.Drawing.Point(20, 48)
        Me.rbDec.Name = "rbDec"
        Me.rbDec.Size = New System.Drawing.Size(88, 24)
        Me.rbDec.TabIndex = 1
        Me.rbDec.TabStop = True
        Me.rbDec.Text = "&Decimal"
        '
        'rbHex
        '
        Me.rbHex.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbHex.Location = New System.Drawing.Point(20, 20)
        Me.rbHex.Name = "rbHex"
        Me.rbHex.Size = New System.Drawing.Size(104, 24)
        Me.rbHex.TabIndex = 0
        Me.rbHex.Text = "&Hexadecimal"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 191)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(295, 42)
        Me.Panel2.TabIndex = 2
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnOK)
        Me.Panel3.Controls.Add(Me.btnCancel)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(76, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(219, 42)
        Me.Panel3.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(10, 233)
        Me.Label3.TabIndex = 0
        '
        'frmRegEditDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(314, 233)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.Label3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegEditDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TopMost = True
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.pnlBase.ResumeLayout(False)
        Me.pnlStringData.ResumeLayout(False)
        Me.pnlStringData.PerformLayout()
        Me.grpBase.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
