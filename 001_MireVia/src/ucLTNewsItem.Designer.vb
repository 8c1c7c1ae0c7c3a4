<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucLTNewsItem
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If _expandButtonPath IsNot Nothing Then _expandButtonPath.Dispose()
                If _expandButtonInflatedPath IsNot Nothing Then _expandButtonInflatedPath.Dispose()
                If _arrowPath IsNot Nothing Then _arrowPath.Dispose()
                If _fadeTimer IsNot Nothing Then _fadeTimer.Dispose()
                If components IsNot Nothing Then
                    components.Dispose()
                End If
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
        Me.pbNewsImage = New System.Windows.Forms.PictureBox()
        Me.txtNewsTitle = New System.Windows.Forms.TextBox()
        Me.txtNewsSummary = New System.Windows.Forms.TextBox()
        Me.txtNewsPostDate = New System.Windows.Forms.TextBox()
        CType(Me.pbNewsImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbNewsImage
        '
        Me.pbNewsImage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbNewsImage.Location = New System.Drawing.Point(32, 10)
        Me.pbNewsImage.Name = "pbNewsImage"
        Me.pbNewsImage.Size = New System.Drawing.Size(60, 80)
        Me.pbNewsImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbNewsImage.TabIndex = 1
        Me.pbNewsImage.TabStop = False
        '
        'txtNewsTitle
        '
        Me.txtNewsTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNewsTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.txtNewsTitle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNewsTitle.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewsTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.txtNewsTitle.Location = New System.Drawing.Point(99, 10)
        Me.txtNewsTitle.Name = "txtNewsTitle"
        Me.txtNewsTitle.ReadOnly = True
        Me.txtNewsTitle.Size = New System.Drawing.Size(248, 15)
        Me.txtNewsTitle.TabIndex = 2
        Me.txtNewsTitle.TabStop = False
        '
        'txtNewsSummary
        '
        Me.txtNewsSummary.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNewsSummary.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.txtNewsSummary.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNewsSummary.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewsSummary.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.txtNewsSummary.Location = New System.Drawing.Point(97, 29)
        Me.txtNewsSummary.Multiline = True
        Me.txtNewsSummary.Name = "txtNewsSummary"
        Me.txtNewsSummary.ReadOnly = True
        Me.txtNewsSummary.Size = New System.Drawing.Size(250, 45)
        Me.txtNewsSummary.TabIndex = 3
        Me.txtNewsSummary.TabStop = False
        '
        'txtNewsPostDate
        '
        Me.txtNewsPostDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNewsPostDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.txtNewsPostDate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNewsPostDate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewsPostDate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtNewsPostDate.Location = New System.Drawing.Point(99, 77)
        Me.txtNewsPostDate.Name = "txtNewsPostDate"
        Me.txtNewsPostDate.ReadOnly = True
        Me.txtNewsPostDate.Size = New System.Drawing.Size(248, 14)
        Me.txtNewsPostDate.TabIndex = 4
        Me.txtNewsPostDate.TabStop = False
        '
        'ucLTNewsItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.Controls.Add(Me.txtNewsPostDate)
        Me.Controls.Add(Me.txtNewsSummary)
        Me.Controls.Add(Me.txtNewsTitle)
        Me.Controls.Add(Me.pbNewsImage)
        Me.DoubleBuffered = True
        Me.Name = "ucLTNewsItem"
        Me.Size = New System.Drawing.Size(350, 100)
        CType(Me.pbNewsImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbNewsImage As System.Windows.Forms.PictureBox
    Friend WithEvents txtNewsTitle As System.Windows.Forms.TextBox
    Friend WithEvents txtNewsSummary As System.Windows.Forms.TextBox
    Friend WithEvents txtNewsPostDate As System.Windows.Forms.TextBox

End Class
