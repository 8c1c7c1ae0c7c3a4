<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManagedServiceCatalogForm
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
        Dim ComponentResourceManager As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ManagedServiceCatalogForm))
        Me.ServiceCatalogControl = New MireVia.ManagedServiceCatalogControl
        Me.SuspendLayout()
        '
        'ServiceCatalogControl
        '
        Me.ServiceCatalogControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ServiceCatalogControl.Location = New System.Drawing.Point(0, 0)
        Me.ServiceCatalogControl.MinimumSize = New System.Drawing.Size(750, 400)
        Me.ServiceCatalogControl.Name = "ServiceCatalogControl"
        Me.ServiceCatalogControl.Size = New System.Drawing.Size(751, 402)
        Me.ServiceCatalogControl.TabIndex = 0
        '
        'ManagedServiceCatalogForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(751, 402)
        Me.Controls.Add(Me.ServiceCatalogControl)
        Me.MinimumSize = New System.Drawing.Size(767, 440)
        Me.Name = "ManagedServiceCatalogForm"
        Me.Text = "Managed Service Catalog"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ServiceCatalogControl As ManagedServiceCatalogControl
End Class
