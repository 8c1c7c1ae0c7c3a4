<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDataviewOptions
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
        Me.pnlType = New System.Windows.Forms.Panel()
        Me.cbxType = New System.Windows.Forms.ComboBox()
        Me.lblType = New System.Windows.Forms.Label()
        Me.pnlTypeID = New System.Windows.Forms.Panel()
        Me.cbxTypeID = New System.Windows.Forms.ComboBox()
        Me.lblTypeID = New System.Windows.Forms.Label()
        Me.pnlExtraWhere = New System.Windows.Forms.Panel()
        Me.txtExtraWhere = New System.Windows.Forms.TextBox()
        Me.lblExtraWhere = New System.Windows.Forms.Label()
        Me.pnlExtraWhereOnly = New System.Windows.Forms.Panel()
        Me.chkExtraWhereOnly = New System.Windows.Forms.CheckBox()
        Me.pnlViewID = New System.Windows.Forms.Panel()
        Me.cbxViewID = New System.Windows.Forms.ComboBox()
        Me.lblDataView = New System.Windows.Forms.Label()
        Me.pnlType.SuspendLayout()
        Me.pnlTypeID.SuspendLayout()
        Me.pnlExtraWhere.SuspendLayout()
        Me.pnlExtraWhereOnly.SuspendLayout()
        Me.pnlViewID.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlType
        '
        Me.pnlType.Controls.Add(Me.cbxType)
        Me.pnlType.Controls.Add(Me.lblType)
        Me.pnlType.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlType.Location = New System.Drawing.Point(0, 25)
        Me.pnlType.Name = "pnlType"
        Me.pnlType.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlType.Size = New System.Drawing.Size(351, 25)
        Me.pnlType.TabIndex = 1
        '
        'cbxType
        '
        Me.cbxType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxType.FormattingEnabled = True
        Me.cbxType.Items.AddRange(New Object() {"Nothing (No Limit)", "Client", "Location", "Agent", "Group"})
        Me.cbxType.Location = New System.Drawing.Point(122, 2)
        Me.cbxType.Name = "cbxType"
        Me.cbxType.Size = New System.Drawing.Size(227, 21)
        Me.cbxType.TabIndex = 1
        '
        'lblType
        '
        Me.lblType.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblType.Location = New System.Drawing.Point(2, 2)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(120, 21)
        Me.lblType.TabIndex = 0
        Me.lblType.Text = "Limit by"
        Me.lblType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlTypeID
        '
        Me.pnlTypeID.Controls.Add(Me.cbxTypeID)
        Me.pnlTypeID.Controls.Add(Me.lblTypeID)
        Me.pnlTypeID.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTypeID.Location = New System.Drawing.Point(0, 50)
        Me.pnlTypeID.Name = "pnlTypeID"
        Me.pnlTypeID.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlTypeID.Size = New System.Drawing.Size(351, 25)
        Me.pnlTypeID.TabIndex = 2
        '
        'cbxTypeID
        '
        Me.cbxTypeID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxTypeID.FormattingEnabled = True
        Me.cbxTypeID.Location = New System.Drawing.Point(122, 2)
        Me.cbxTypeID.Name = "cbxTypeID"
        Me.cbxTypeID.Size = New System.Drawing.Size(227, 21)
        Me.cbxTypeID.TabIndex = 1
        '
        'lblTypeID
        '
        Me.lblTypeID.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblTypeID.Location = New System.Drawing.Point(2, 2)
        Me.lblTypeID.Name = "lblTypeID"
        Me.lblTypeID.Size = New System.Drawing.Size(120, 21)
        Me.lblTypeID.TabIndex = 0
        Me.lblTypeID.Text = "Which %ITEM%?"
        Me.lblTypeID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlExtraWhere
        '
        Me.pnlExtraWhere.Controls.Add(Me.txtExtraWhere)
        Me.pnlExtraWhere.Controls.Add(Me.lblExtraWhere)
        Me.pnlExtraWhere.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlExtraWhere.Location = New System.Drawing.Point(0, 75)
        Me.pnlExtraWhere.Name = "pnlExtraWhere"
        Me.pnlExtraWhere.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlExtraWhere.Size = New System.Drawing.Size(351, 97)
        Me.pnlExtraWhere.TabIndex = 3
        '
        'txtExtraWhere
        '
        Me.txtExtraWhere.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtExtraWhere.Location = New System.Drawing.Point(2, 23)
        Me.txtExtraWhere.Multiline = True
        Me.txtExtraWhere.Name = "txtExtraWhere"
        Me.txtExtraWhere.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtExtraWhere.Size = New System.Drawing.Size(347, 72)
        Me.txtExtraWhere.TabIndex = 1
        '
        'lblExtraWhere
        '
        Me.lblExtraWhere.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblExtraWhere.Location = New System.Drawing.Point(2, 2)
        Me.lblExtraWhere.Name = "lblExtraWhere"
        Me.lblExtraWhere.Size = New System.Drawing.Size(347, 21)
        Me.lblExtraWhere.TabIndex = 0
        Me.lblExtraWhere.Text = "Extra Where"
        Me.lblExtraWhere.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlExtraWhereOnly
        '
        Me.pnlExtraWhereOnly.Controls.Add(Me.chkExtraWhereOnly)
        Me.pnlExtraWhereOnly.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlExtraWhereOnly.Location = New System.Drawing.Point(0, 172)
        Me.pnlExtraWhereOnly.Name = "pnlExtraWhereOnly"
        Me.pnlExtraWhereOnly.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlExtraWhereOnly.Size = New System.Drawing.Size(351, 25)
        Me.pnlExtraWhereOnly.TabIndex = 4
        '
        'chkExtraWhereOnly
        '
        Me.chkExtraWhereOnly.AutoSize = True
        Me.chkExtraWhereOnly.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkExtraWhereOnly.Location = New System.Drawing.Point(2, 2)
        Me.chkExtraWhereOnly.Name = "chkExtraWhereOnly"
        Me.chkExtraWhereOnly.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.chkExtraWhereOnly.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkExtraWhereOnly.Size = New System.Drawing.Size(347, 21)
        Me.chkExtraWhereOnly.TabIndex = 0
        Me.chkExtraWhereOnly.Text = "Only use the Extra Where"
        Me.chkExtraWhereOnly.UseVisualStyleBackColor = True
        '
        'pnlViewID
        '
        Me.pnlViewID.Controls.Add(Me.cbxViewID)
        Me.pnlViewID.Controls.Add(Me.lblDataView)
        Me.pnlViewID.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlViewID.Location = New System.Drawing.Point(0, 0)
        Me.pnlViewID.Name = "pnlViewID"
        Me.pnlViewID.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlViewID.Size = New System.Drawing.Size(351, 25)
        Me.pnlViewID.TabIndex = 0
        '
        'cbxViewID
        '
        Me.cbxViewID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxViewID.FormattingEnabled = True
        Me.cbxViewID.Location = New System.Drawing.Point(122, 2)
        Me.cbxViewID.Name = "cbxViewID"
        Me.cbxViewID.Size = New System.Drawing.Size(227, 21)
        Me.cbxViewID.TabIndex = 1
        '
        'lblDataView
        '
        Me.lblDataView.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblDataView.Location = New System.Drawing.Point(2, 2)
        Me.lblDataView.Name = "lblDataView"
        Me.lblDataView.Size = New System.Drawing.Size(120, 21)
        Me.lblDataView.TabIndex = 0
        Me.lblDataView.Text = "Select a Dataview"
        Me.lblDataView.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ucDataviewOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlExtraWhere)
        Me.Controls.Add(Me.pnlExtraWhereOnly)
        Me.Controls.Add(Me.pnlTypeID)
        Me.Controls.Add(Me.pnlType)
        Me.Controls.Add(Me.pnlViewID)
        Me.Name = "ucDataviewOptions"
        Me.Size = New System.Drawing.Size(351, 197)
        Me.pnlType.ResumeLayout(False)
        Me.pnlTypeID.ResumeLayout(False)
        Me.pnlExtraWhere.ResumeLayout(False)
        Me.pnlExtraWhere.PerformLayout()
        Me.pnlExtraWhereOnly.ResumeLayout(False)
        Me.pnlExtraWhereOnly.PerformLayout()
        Me.pnlViewID.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlType As System.Windows.Forms.Panel
    Friend WithEvents pnlTypeID As System.Windows.Forms.Panel
    Friend WithEvents pnlExtraWhere As System.Windows.Forms.Panel
    Friend WithEvents pnlExtraWhereOnly As System.Windows.Forms.Panel
    Friend WithEvents cbxType As System.Windows.Forms.ComboBox
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents cbxTypeID As System.Windows.Forms.ComboBox
    Friend WithEvents lblTypeID As System.Windows.Forms.Label
    Friend WithEvents txtExtraWhere As System.Windows.Forms.TextBox
    Friend WithEvents lblExtraWhere As System.Windows.Forms.Label
    Friend WithEvents chkExtraWhereOnly As System.Windows.Forms.CheckBox
    Friend WithEvents pnlViewID As System.Windows.Forms.Panel
    Friend WithEvents cbxViewID As System.Windows.Forms.ComboBox
    Friend WithEvents lblDataView As System.Windows.Forms.Label

End Class
