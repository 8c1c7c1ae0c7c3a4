Partial Class frmConsole
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents tmrCommand As System.Windows.Forms.Timer

    Friend WithEvents ltConsole As LT_webConsole

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents txtInput As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsole))
        Me.txtInput = New System.Windows.Forms.TextBox
        Me.tmrCommand = New System.Windows.Forms.Timer(Me.components)
        Me.ltConsole = New LT_webConsole
        Me.SuspendLayout()
        '
        'txtInput
        '
        Me.txtInput.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtInput.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtInput.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtInput.Location = New System.Drawing.Point(2, 116)
        Me.txtInput.Name = "txtInput"
        Me.txtInput.ReadOnly = True
        Me.txtInput.Size = New System.Drawing.Size(546, 20)
        Me.txtInput.TabIndex = 1
        Me.txtInput.Visible = False
        '
        'tmrCommand
        '
        Me.tmrCommand.Interval = 5000
        '
        'ltConsole
        '
        Me.ltConsole.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ltConsole.Location = New System.Drawing.Point(2, 5)
        Me.ltConsole.Name = "ltConsole"
        Me.ltConsole.ShowTimeStamp = True
        Me.ltConsole.Size = New System.Drawing.Size(546, 111)
        Me.ltConsole.TabIndex = 2
        '
        'frmConsole
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(550, 141)
        Me.ControlBox = False
        Me.Controls.Add(Me.ltConsole)
        Me.Controls.Add(Me.txtInput)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConsole"
        Me.Padding = New System.Windows.Forms.Padding(2, 5, 2, 5)
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Status"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuConsole As System.Windows.Forms.ContextMenu
End Class
