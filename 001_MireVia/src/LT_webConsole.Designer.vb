<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LT_webConsole
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.wbConsole = New System.Windows.Forms.WebBrowser()
        Me.SuspendLayout()
        '
        'wbConsole
        '
        Me.wbConsole.AllowNavigation = False
        Me.wbConsole.AllowWebBrowserDrop = False
        Me.wbConsole.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbConsole.IsWebBrowserContextMenuEnabled = False
        Me.wbConsole.Location = New System.Drawing.Point(0, 0)
        Me.wbConsole.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbConsole.Name = "wbConsole"
        Me.wbConsole.ScriptErrorsSuppressed = True
        Me.wbConsole.Size = New System.Drawing.Size(563, 165)
        Me.wbConsole.TabIndex = 0
        Me.wbConsole.WebBrowserShortcutsEnabled = False
        '
        'LT_webConsole
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.wbConsole)
        Me.Name = "LT_webConsole"
        Me.Size = New System.Drawing.Size(563, 165)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents wbConsole As System.Windows.Forms.WebBrowser
End Class
