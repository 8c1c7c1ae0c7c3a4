Imports System.Drawing.Drawing2D
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QuadeLia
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
    Friend WithEvents LtGraph As MireVia.DalteVo
    Friend WithEvents gbxLegend As System.Windows.Forms.GroupBox
    Friend WithEvents pnlLegend As System.Windows.Forms.Panel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LtGraph = New MireVia.DalteVo()
        Me.gbxLegend = New System.Windows.Forms.GroupBox()
        Me.pnlLegend = New System.Windows.Forms.Panel()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.gbxLegend.SuspendLayout()
        Me.SuspendLayout()
        '
        'LtGraph
        '
        Me.LtGraph.Dock = System.Windows.Forms.DockStyle.Top
        Me.LtGraph.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LtGraph.Location = New System.Drawing.Point(0, 16)
        Me.LtGraph.Mode = MireVia.DalteVo.GraphType.PieChart
        Me.LtGraph.Name = "LtGraph"
        Me.LtGraph.Size = New System.Drawing.Size(167, 80)
        Me.LtGraph.TabIndex = 0
        '
        'gbxLegend
        '
        Me.gbxLegend.Controls.Add(Me.pnlLegend)
        Me.gbxLegend.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxLegend.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxLegend.Location = New System.Drawing.Point(0, 96)
        Me.gbxLegend.Name = "gbxLegend"
        Me.gbxLegend.Size = New System.Drawing.Size(167, 97)
        Me.gbxLegend.TabIndex = 1
        Me.gbxLegend.TabStop = False
        Me.gbxLegend.Text = "Legend"
        '
        'pnlLegend
        '
        Me.pnlLegend.AutoScroll = True
        Me.pnlLegend.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLegend.Location = New System.Drawing.Point(3, 17)
        Me.pnlLegend.Name = "pnlLegend"
        Me.pnlLegend.Size = New System.Drawing.Size(161, 77)
        Me.pnlLegend.TabIndex = 0
        '
        'lblHeader
        '
        Me.lblHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(167, 16)
        Me.lblHeader.TabIndex = 2
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'QuadeLia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gbxLegend)
        Me.Controls.Add(Me.LtGraph)
        Me.Controls.Add(Me.lblHeader)
        Me.Name = "QuadeLia"
        Me.Size = New System.Drawing.Size(167, 193)
        Me.gbxLegend.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblHeader As System.Windows.Forms.Label

End Class
