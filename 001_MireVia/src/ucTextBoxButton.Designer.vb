<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTextBoxButton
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
        Me.TextBoxText = New System.Windows.Forms.TextBox()
        Me.ButtonMore = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TextBoxText
        '
        Me.TextBoxText.AllowDrop = True
        Me.TextBoxText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxText.Location = New System.Drawing.Point(4, 3)
        Me.TextBoxText.Multiline = True
        Me.TextBoxText.Name = "TextBoxText"
        Me.TextBoxText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxText.Size = New System.Drawing.Size(367, 37)
        Me.TextBoxText.TabIndex = 0
        '
        'ButtonMore
        '
        Me.ButtonMore.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonMore.Location = New System.Drawing.Point(377, 3)
        Me.ButtonMore.Name = "ButtonMore"
        Me.ButtonMore.Size = New System.Drawing.Size(34, 37)
        Me.ButtonMore.TabIndex = 1
        Me.ButtonMore.Text = "..."
        Me.ButtonMore.UseVisualStyleBackColor = True
        '
        'ucTextBoxButton
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ButtonMore)
        Me.Controls.Add(Me.TextBoxText)
        Me.Name = "ucTextBoxButton"
        Me.Size = New System.Drawing.Size(414, 47)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonMore As System.Windows.Forms.Button
    Public WithEvents TextBoxText As System.Windows.Forms.TextBox
End Class
