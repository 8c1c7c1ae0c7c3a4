<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucQuestionEditor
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
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblBody = New System.Windows.Forms.Label()
        Me.txtBody = New System.Windows.Forms.TextBox()
        Me.lblImageURL = New System.Windows.Forms.Label()
        Me.txtImageURL = New System.Windows.Forms.TextBox()
        Me.lblType = New System.Windows.Forms.Label()
        Me.cbxType = New System.Windows.Forms.ComboBox()
        Me.lblTypeData = New System.Windows.Forms.Label()
        Me.txtTypeData = New System.Windows.Forms.TextBox()
        Me.pnlButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.tlpMain.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 2
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Controls.Add(Me.lblName, 0, 0)
        Me.tlpMain.Controls.Add(Me.txtName, 1, 0)
        Me.tlpMain.Controls.Add(Me.lblBody, 0, 1)
        Me.tlpMain.Controls.Add(Me.txtBody, 1, 1)
        Me.tlpMain.Controls.Add(Me.lblImageURL, 0, 2)
        Me.tlpMain.Controls.Add(Me.txtImageURL, 1, 2)
        Me.tlpMain.Controls.Add(Me.lblType, 0, 3)
        Me.tlpMain.Controls.Add(Me.cbxType, 1, 3)
        Me.tlpMain.Controls.Add(Me.lblTypeData, 0, 4)
        Me.tlpMain.Controls.Add(Me.txtTypeData, 1, 4)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 5
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpMain.Size = New System.Drawing.Size(360, 220)
        Me.tlpMain.TabIndex = 0
        '
        'lblName
        '
        Me.lblName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblName.Name = "lblName"
        Me.lblName.Text = "Name:"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtName
        '
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtName.Name = "txtName"
        Me.txtName.TabIndex = 0
        '
        'lblBody
        '
        Me.lblBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblBody.Name = "lblBody"
        Me.lblBody.Text = "Question:"
        '
        'txtBody
        '
        Me.txtBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBody.Multiline = True
        Me.txtBody.Name = "txtBody"
        Me.txtBody.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBody.TabIndex = 1
        '
        'lblImageURL
        '
        Me.lblImageURL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblImageURL.Name = "lblImageURL"
        Me.lblImageURL.Text = "Image URL:"
        Me.lblImageURL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtImageURL
        '
        Me.txtImageURL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtImageURL.Name = "txtImageURL"
        Me.txtImageURL.TabIndex = 2
        '
        'lblType
        '
        Me.lblType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblType.Name = "lblType"
        Me.lblType.Text = "Answer Type:"
        Me.lblType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxType
        '
        Me.cbxType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxType.Name = "cbxType"
        Me.cbxType.TabIndex = 3
        '
        'lblTypeData
        '
        Me.lblTypeData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTypeData.Name = "lblTypeData"
        Me.lblTypeData.Text = "Options (a|b~v):"
        Me.lblTypeData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTypeData
        '
        Me.txtTypeData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTypeData.Name = "txtTypeData"
        Me.txtTypeData.TabIndex = 4
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.btnCancel)
        Me.pnlButtons.Controls.Add(Me.btnSave)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.pnlButtons.Location = New System.Drawing.Point(0, 220)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(360, 30)
        Me.pnlButtons.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Enabled = False
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'ucQuestionEditor
        '
        Me.Controls.Add(Me.tlpMain)
        Me.Controls.Add(Me.pnlButtons)
        Me.Name = "ucQuestionEditor"
        Me.Size = New System.Drawing.Size(360, 250)
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.pnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblBody As System.Windows.Forms.Label
    Friend WithEvents txtBody As System.Windows.Forms.TextBox
    Friend WithEvents lblImageURL As System.Windows.Forms.Label
    Friend WithEvents txtImageURL As System.Windows.Forms.TextBox
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents cbxType As System.Windows.Forms.ComboBox
    Friend WithEvents lblTypeData As System.Windows.Forms.Label
    Friend WithEvents txtTypeData As System.Windows.Forms.TextBox
    Friend WithEvents pnlButtons As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
End Class
