<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearch
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gbxInput As System.Windows.Forms.GroupBox
    Friend WithEvents pnlInput As System.Windows.Forms.Panel
    Friend WithEvents cbxFrom As System.Windows.Forms.ComboBox
    Friend WithEvents gbxOutput As System.Windows.Forms.GroupBox
    Friend WithEvents pnlOutput As System.Windows.Forms.Panel
    Friend WithEvents txtSQL As System.Windows.Forms.TextBox
    Friend WithEvents pnlInput_Top As System.Windows.Forms.Panel
    Friend WithEvents pnlInput_Bottom As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents btnFAdd As System.Windows.Forms.Button
    Friend WithEvents btnFRemove As System.Windows.Forms.Button
    Friend WithEvents pnlInput_Mid As System.Windows.Forms.Panel
    Friend WithEvents btnWAdd As System.Windows.Forms.Button
    Friend WithEvents btnWRemove As System.Windows.Forms.Button
    Friend WithEvents cbxWhere As System.Windows.Forms.ComboBox
    Friend WithEvents lstOutput As System.Windows.Forms.ListView

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSearch))
        Me.gbxInput = New System.Windows.Forms.GroupBox
        Me.pnlInput = New System.Windows.Forms.Panel
        Me.pnlInput_Bottom = New System.Windows.Forms.Panel
        Me.txtSQL = New System.Windows.Forms.TextBox
        Me.pnlInput_Mid = New System.Windows.Forms.Panel
        Me.cbxWhere = New System.Windows.Forms.ComboBox
        Me.btnWAdd = New System.Windows.Forms.Button
        Me.btnWRemove = New System.Windows.Forms.Button
        Me.pnlInput_Top = New System.Windows.Forms.Panel
        Me.cbxFrom = New System.Windows.Forms.ComboBox
        Me.btnFAdd = New System.Windows.Forms.Button
        Me.btnFRemove = New System.Windows.Forms.Button
        Me.gbxOutput = New System.Windows.Forms.GroupBox
        Me.pnlOutput = New System.Windows.Forms.Panel
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.lstOutput = New System.Windows.Forms.ListView
        Me.gbxInput.SuspendLayout()
        Me.pnlInput.SuspendLayout()
        Me.pnlInput_Bottom.SuspendLayout()
        Me.pnlInput_Mid.SuspendLayout()
        Me.pnlInput_Top.SuspendLayout()
        Me.gbxOutput.SuspendLayout()
        Me.pnlOutput.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbxInput
        '
        Me.gbxInput.Controls.Add(Me.pnlInput)
        Me.gbxInput.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbxInput.Location = New System.Drawing.Point(5, 5)
        Me.gbxInput.Name = "gbxInput"
        Me.gbxInput.Size = New System.Drawing.Size(400, 151)
        Me.gbxInput.TabIndex = 0
        Me.gbxInput.TabStop = False
        Me.gbxInput.Text = "Input"
        '
        'pnlInput
        '
        Me.pnlInput.Controls.Add(Me.pnlInput_Bottom)
        Me.pnlInput.Controls.Add(Me.pnlInput_Mid)
        Me.pnlInput.Controls.Add(Me.pnlInput_Top)
        Me.pnlInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlInput.DockPadding.All = 5
        Me.pnlInput.Location = New System.Drawing.Point(3, 16)
        Me.pnlInput.Name = "pnlInput"
        Me.pnlInput.Size = New System.Drawing.Size(394, 132)
        Me.pnlInput.TabIndex = 0
        '
        'pnlInput_Bottom
        '
        Me.pnlInput_Bottom.Controls.Add(Me.txtSQL)
        Me.pnlInput_Bottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlInput_Bottom.DockPadding.All = 5
        Me.pnlInput_Bottom.Location = New System.Drawing.Point(5, 67)
        Me.pnlInput_Bottom.Name = "pnlInput_Bottom"
        Me.pnlInput_Bottom.Size = New System.Drawing.Size(384, 60)
        Me.pnlInput_Bottom.TabIndex = 1
        '
        'txtSQL
        '
        Me.txtSQL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSQL.Location = New System.Drawing.Point(5, 5)
        Me.txtSQL.Multiline = True
        Me.txtSQL.Name = "txtSQL"
        Me.txtSQL.Size = New System.Drawing.Size(374, 50)
        Me.txtSQL.TabIndex = 3
        Me.txtSQL.Text = ""
        '
        'pnlInput_Mid
        '
        Me.pnlInput_Mid.Controls.Add(Me.cbxWhere)
        Me.pnlInput_Mid.Controls.Add(Me.btnWAdd)
        Me.pnlInput_Mid.Controls.Add(Me.btnWRemove)
        Me.pnlInput_Mid.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlInput_Mid.DockPadding.All = 5
        Me.pnlInput_Mid.Location = New System.Drawing.Point(5, 36)
        Me.pnlInput_Mid.Name = "pnlInput_Mid"
        Me.pnlInput_Mid.Size = New System.Drawing.Size(384, 31)
        Me.pnlInput_Mid.TabIndex = 2
        '
        'cbxWhere
        '
        Me.cbxWhere.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxWhere.Location = New System.Drawing.Point(5, 5)
        Me.cbxWhere.Name = "cbxWhere"
        Me.cbxWhere.Size = New System.Drawing.Size(224, 21)
        Me.cbxWhere.TabIndex = 0
        Me.cbxWhere.Text = "Fields"
        '
        'btnWAdd
        '
        Me.btnWAdd.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnWAdd.Location = New System.Drawing.Point(229, 5)
        Me.btnWAdd.Name = "btnWAdd"
        Me.btnWAdd.Size = New System.Drawing.Size(75, 21)
        Me.btnWAdd.TabIndex = 1
        Me.btnWAdd.Text = "Add"
        '
        'btnWRemove
        '
        Me.btnWRemove.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnWRemove.Location = New System.Drawing.Point(304, 5)
        Me.btnWRemove.Name = "btnWRemove"
        Me.btnWRemove.Size = New System.Drawing.Size(75, 21)
        Me.btnWRemove.TabIndex = 2
        Me.btnWRemove.Text = "Remove"
        '
        'pnlInput_Top
        '
        Me.pnlInput_Top.Controls.Add(Me.cbxFrom)
        Me.pnlInput_Top.Controls.Add(Me.btnFAdd)
        Me.pnlInput_Top.Controls.Add(Me.btnFRemove)
        Me.pnlInput_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlInput_Top.DockPadding.All = 5
        Me.pnlInput_Top.Location = New System.Drawing.Point(5, 5)
        Me.pnlInput_Top.Name = "pnlInput_Top"
        Me.pnlInput_Top.Size = New System.Drawing.Size(384, 31)
        Me.pnlInput_Top.TabIndex = 0
        '
        'cbxFrom
        '
        Me.cbxFrom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxFrom.Location = New System.Drawing.Point(5, 5)
        Me.cbxFrom.Name = "cbxFrom"
        Me.cbxFrom.Size = New System.Drawing.Size(224, 21)
        Me.cbxFrom.TabIndex = 0
        Me.cbxFrom.Text = "Tables"
        '
        'btnFAdd
        '
        Me.btnFAdd.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnFAdd.Location = New System.Drawing.Point(229, 5)
        Me.btnFAdd.Name = "btnFAdd"
        Me.btnFAdd.Size = New System.Drawing.Size(75, 21)
        Me.btnFAdd.TabIndex = 1
        Me.btnFAdd.Text = "Add"
        '
        'btnFRemove
        '
        Me.btnFRemove.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnFRemove.Location = New System.Drawing.Point(304, 5)
        Me.btnFRemove.Name = "btnFRemove"
        Me.btnFRemove.Size = New System.Drawing.Size(75, 21)
        Me.btnFRemove.TabIndex = 2
        Me.btnFRemove.Text = "Remove"
        '
        'gbxOutput
        '
        Me.gbxOutput.Controls.Add(Me.pnlOutput)
        Me.gbxOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxOutput.Location = New System.Drawing.Point(5, 161)
        Me.gbxOutput.Name = "gbxOutput"
        Me.gbxOutput.Size = New System.Drawing.Size(400, 185)
        Me.gbxOutput.TabIndex = 2
        Me.gbxOutput.TabStop = False
        Me.gbxOutput.Text = "Output"
        '
        'pnlOutput
        '
        Me.pnlOutput.Controls.Add(Me.lstOutput)
        Me.pnlOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOutput.DockPadding.All = 5
        Me.pnlOutput.Location = New System.Drawing.Point(3, 16)
        Me.pnlOutput.Name = "pnlOutput"
        Me.pnlOutput.Size = New System.Drawing.Size(394, 166)
        Me.pnlOutput.TabIndex = 2
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(5, 156)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(400, 5)
        Me.Splitter1.TabIndex = 3
        Me.Splitter1.TabStop = False
        '
        'lstOutput
        '
        Me.lstOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstOutput.Location = New System.Drawing.Point(5, 5)
        Me.lstOutput.Name = "lstOutput"
        Me.lstOutput.Size = New System.Drawing.Size(384, 156)
        Me.lstOutput.TabIndex = 0
        Me.lstOutput.View = System.Windows.Forms.View.Details
        '
        'frmSearch
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(410, 351)
        Me.Controls.Add(Me.gbxOutput)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.gbxInput)
        Me.DockPadding.All = 5
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSearch"
        Me.Text = "Search"
        Me.gbxInput.ResumeLayout(False)
        Me.pnlInput.ResumeLayout(False)
        Me.pnlInput_Bottom.ResumeLayout(False)
        Me.pnlInput_Mid.ResumeLayout(False)
        Me.pnlInput_Top.ResumeLayout(False)
        Me.gbxOutput.ResumeLayout(False)
        Me.pnlOutput.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
