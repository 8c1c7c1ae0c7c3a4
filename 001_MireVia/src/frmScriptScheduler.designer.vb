Partial Class frmScriptScheduler
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlSchedule_Bottom As Panel
    Friend WithEvents Button4 As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents btnOk As Button
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents txtParam As TextBox
    Friend WithEvents lblParam As Label
    Friend WithEvents UcScriptSchedule1 As MireVia.ucScriptSchedule
    Friend WithEvents cmxGroups As ContextMenu
    'NOTE: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmScriptScheduler))
        Me.cmxGroups = New System.Windows.Forms.ContextMenu()
        Me.pnlSchedule_Bottom = New System.Windows.Forms.Panel()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtParam = New System.Windows.Forms.TextBox()
        Me.lblParam = New System.Windows.Forms.Label()
        Me.UcScriptSchedule1 = New MireVia.ucScriptSchedule()
        Me.pnlSchedule_Bottom.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlSchedule_Bottom
        '
        Me.pnlSchedule_Bottom.Controls.Add(Me.Button4)
        Me.pnlSchedule_Bottom.Controls.Add(Me.Label5)
        Me.pnlSchedule_Bottom.Controls.Add(Me.btnOk)
        Me.pnlSchedule_Bottom.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSchedule_Bottom.Location = New System.Drawing.Point(0, 464)
        Me.pnlSchedule_Bottom.Name = "pnlSchedule_Bottom"
        Me.pnlSchedule_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlSchedule_Bottom.Size = New System.Drawing.Size(482, 31)
        Me.pnlSchedule_Bottom.TabIndex = 32
        '
        'Button4
        '
        Me.Button4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button4.Location = New System.Drawing.Point(312, 5)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 21)
        Me.Button4.TabIndex = 11
        Me.Button4.Text = "Cancel"
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label5.Location = New System.Drawing.Point(387, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(10, 21)
        Me.Label5.TabIndex = 12
        '
        'btnOk
        '
        Me.btnOk.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOk.Location = New System.Drawing.Point(397, 5)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 21)
        Me.btnOk.TabIndex = 5
        Me.btnOk.Text = "OK"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtParam)
        Me.GroupBox4.Controls.Add(Me.lblParam)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox4.Location = New System.Drawing.Point(0, 332)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.GroupBox4.Size = New System.Drawing.Size(482, 123)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Parameters"
        '
        'txtParam
        '
        Me.txtParam.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtParam.Location = New System.Drawing.Point(3, 27)
        Me.txtParam.Name = "txtParam"
        Me.txtParam.Size = New System.Drawing.Size(476, 21)
        Me.txtParam.TabIndex = 19
        Me.txtParam.Visible = False
        '
        'lblParam
        '
        Me.lblParam.AutoSize = True
        Me.lblParam.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblParam.Location = New System.Drawing.Point(3, 14)
        Me.lblParam.Name = "lblParam"
        Me.lblParam.Size = New System.Drawing.Size(62, 13)
        Me.lblParam.TabIndex = 18
        Me.lblParam.Text = "Parameters"
        Me.lblParam.Visible = False
        '
        'UcScriptSchedule1
        '
        Me.UcScriptSchedule1.ClientScript = False
        Me.UcScriptSchedule1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UcScriptSchedule1.Location = New System.Drawing.Point(0, 0)
        Me.UcScriptSchedule1.Name = "UcScriptSchedule1"
        Me.UcScriptSchedule1.Size = New System.Drawing.Size(482, 332)
        Me.UcScriptSchedule1.StandAlone = False
        Me.UcScriptSchedule1.TabIndex = 33
        '
        'frmScriptScheduler
        '
        Me.AccessibleName = ""
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(482, 506)
        Me.Controls.Add(Me.pnlSchedule_Bottom)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.UcScriptSchedule1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmScriptScheduler"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Script Scheduler"
        Me.pnlSchedule_Bottom.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
