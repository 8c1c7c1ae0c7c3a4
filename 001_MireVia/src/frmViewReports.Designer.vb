Partial Class frmViewReports

    'Form overrides dispose to clean up the component list.

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Button1 As System.Windows.Forms.Button

    Friend WithEvents lstScripts As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmViewReports))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lstScripts = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(5, 186)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(154, 21)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Run Report"
        '
        'lstScripts
        '
        Me.lstScripts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lstScripts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstScripts.FullRowSelect = True
        Me.lstScripts.Location = New System.Drawing.Point(5, 5)
        Me.lstScripts.MultiSelect = False
        Me.lstScripts.Name = "lstScripts"
        Me.lstScripts.Size = New System.Drawing.Size(154, 181)
        Me.lstScripts.TabIndex = 2
        Me.lstScripts.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Report"
        Me.ColumnHeader1.Width = 150
        '
        'frmViewReports
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(164, 212)
        Me.Controls.Add(Me.lstScripts)
        Me.Controls.Add(Me.Button1)
        Me.DockPadding.All = 5
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmViewReports"
        Me.Text = "Reports"
        Me.ResumeLayout(False)

    End Sub

End Class
