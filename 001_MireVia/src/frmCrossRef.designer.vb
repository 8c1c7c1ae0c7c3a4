Partial Class frmCrossRef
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

    Friend WithEvents lstCrossRef As System.Windows.Forms.ListView
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmCrossRef))
        Me.lstCrossRef = New System.Windows.Forms.ListView
        Me.SuspendLayout()
        '
        'lstCrossRef
        '
        Me.lstCrossRef.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstCrossRef.FullRowSelect = True
        Me.lstCrossRef.Location = New System.Drawing.Point(0, 0)
        Me.lstCrossRef.Name = "lstCrossRef"
        Me.lstCrossRef.Size = New System.Drawing.Size(529, 267)
        Me.lstCrossRef.TabIndex = 0
        Me.lstCrossRef.View = System.Windows.Forms.View.Details
        '
        'frmCrossRef
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(529, 267)
        Me.Controls.Add(Me.lstCrossRef)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCrossRef"
        Me.Text = "Cross Reference"
        Me.ResumeLayout(False)

    End Sub

End Class
