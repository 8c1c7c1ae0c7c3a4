<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LT_ClientSummary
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
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.meterClient = New LT_StrengthMeter()
        Me.btnExpand = New System.Windows.Forms.Button()
        Me.pnlClientData = New System.Windows.Forms.Panel()
        Me.lstItemData = New System.Windows.Forms.ListView()
        Me.lstClientData = New System.Windows.Forms.ListView()
        Me.colItem = New System.Windows.Forms.ColumnHeader()
        Me.colData1 = New System.Windows.Forms.ColumnHeader()
        Me.colData2 = New System.Windows.Forms.ColumnHeader()
        Me.colData3 = New System.Windows.Forms.ColumnHeader()
        Me.colData4 = New System.Windows.Forms.ColumnHeader()
        Me.pnlHeader.SuspendLayout()
        Me.pnlClientData.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlHeader
        '
        Me.pnlHeader.Controls.Add(Me.meterClient)
        Me.pnlHeader.Controls.Add(Me.btnExpand)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlHeader.Size = New System.Drawing.Size(250, 24)
        Me.pnlHeader.TabIndex = 0
        '
        'meterClient
        '
        Me.meterClient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.meterClient.Location = New System.Drawing.Point(23, 1)
        Me.meterClient.Name = "meterClient"
        Me.meterClient.Size = New System.Drawing.Size(226, 22)
        Me.meterClient.TabIndex = 1
        '
        'btnExpand
        '
        Me.btnExpand.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnExpand.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExpand.FlatAppearance.BorderSize = 0
        Me.btnExpand.Location = New System.Drawing.Point(1, 1)
        Me.btnExpand.Name = "btnExpand"
        Me.btnExpand.Size = New System.Drawing.Size(22, 22)
        Me.btnExpand.TabIndex = 0
        Me.btnExpand.Text = "+"
        Me.btnExpand.UseVisualStyleBackColor = True
        '
        'pnlClientData
        '
        Me.pnlClientData.Controls.Add(Me.lstItemData)
        Me.pnlClientData.Controls.Add(Me.lstClientData)
        Me.pnlClientData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlClientData.Location = New System.Drawing.Point(0, 24)
        Me.pnlClientData.Name = "pnlClientData"
        Me.pnlClientData.Size = New System.Drawing.Size(250, 300)
        Me.pnlClientData.TabIndex = 1
        Me.pnlClientData.Visible = False
        '
        'lstItemData
        '
        Me.lstItemData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstItemData.FullRowSelect = True
        Me.lstItemData.HideSelection = False
        Me.lstItemData.Location = New System.Drawing.Point(0, 150)
        Me.lstItemData.MultiSelect = False
        Me.lstItemData.Name = "lstItemData"
        Me.lstItemData.Size = New System.Drawing.Size(250, 150)
        Me.lstItemData.TabIndex = 1
        Me.lstItemData.UseCompatibleStateImageBehavior = False
        Me.lstItemData.View = System.Windows.Forms.View.Details
        Me.lstItemData.Visible = False
        '
        'lstClientData
        '
        Me.lstClientData.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colItem, Me.colData1, Me.colData2, Me.colData3, Me.colData4})
        Me.lstClientData.Dock = System.Windows.Forms.DockStyle.Top
        Me.lstClientData.FullRowSelect = True
        Me.lstClientData.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstClientData.HideSelection = False
        Me.lstClientData.Location = New System.Drawing.Point(0, 0)
        Me.lstClientData.MultiSelect = False
        Me.lstClientData.Name = "lstClientData"
        Me.lstClientData.Size = New System.Drawing.Size(250, 150)
        Me.lstClientData.TabIndex = 0
        Me.lstClientData.UseCompatibleStateImageBehavior = False
        Me.lstClientData.View = System.Windows.Forms.View.Details
        '
        'colItem
        '
        Me.colItem.Width = 150
        '
        'colData1
        '
        Me.colData1.Width = 100
        '
        'colData2
        '
        Me.colData2.Width = 80
        '
        'colData3
        '
        Me.colData3.Width = 60
        '
        'colData4
        '
        Me.colData4.Width = 110
        '
        'LT_ClientSummary
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.pnlClientData)
        Me.Controls.Add(Me.pnlHeader)
        Me.Name = "LT_ClientSummary"
        Me.Size = New System.Drawing.Size(250, 24)
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlClientData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents meterClient As LT_StrengthMeter
    Friend WithEvents btnExpand As System.Windows.Forms.Button
    Friend WithEvents pnlClientData As System.Windows.Forms.Panel
    Friend WithEvents lstClientData As System.Windows.Forms.ListView
    Friend WithEvents lstItemData As System.Windows.Forms.ListView
    Friend WithEvents colItem As System.Windows.Forms.ColumnHeader
    Friend WithEvents colData1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colData2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colData3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colData4 As System.Windows.Forms.ColumnHeader
End Class
