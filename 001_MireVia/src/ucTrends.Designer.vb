<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTrends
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
        Me.components = New System.ComponentModel.Container()
        Dim PointSeriesLabel1 As DevExpress.XtraCharts.PointSeriesLabel = New DevExpress.XtraCharts.PointSeriesLabel()
        Dim AreaSeriesView1 As DevExpress.XtraCharts.AreaSeriesView = New DevExpress.XtraCharts.AreaSeriesView()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.Chart1 = New DevExpress.XtraCharts.ChartControl()
        Me.pbxGraph = New System.Windows.Forms.PictureBox()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lstTrends = New System.Windows.Forms.ListView()
        Me.ColumnHeader44 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader46 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader47 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader45 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader48 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader49 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader50 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader52 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader51 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmsTrend = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsTrend = New System.Windows.Forms.ToolStrip()
        Me.btnNewTrend = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnViewTrend = New System.Windows.Forms.ToolStripButton()
        Me.btnLoadTrend = New System.Windows.Forms.ToolStripButton()
        Me.cbxTrends = New System.Windows.Forms.ToolStripComboBox()
        Me.btnDeleteTrend = New System.Windows.Forms.ToolStripButton()
        Me.btnSaveTrend = New System.Windows.Forms.ToolStripButton()
        Me.txtTrend = New System.Windows.Forms.ToolStripTextBox()
        Me.lblTrendName = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.pnlWhen = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel43 = New System.Windows.Forms.Panel()
        Me.pnlDate = New System.Windows.Forms.Panel()
        Me.cbxDateToUse = New System.Windows.Forms.ComboBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Panel44 = New System.Windows.Forms.Panel()
        Me.lblTrendcolor = New MireVia.Legend()
        Me.chkShowValue = New System.Windows.Forms.CheckBox()
        Me.pnlWhere = New System.Windows.Forms.Panel()
        Me.txtWhere = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.pnlOperator = New System.Windows.Forms.Panel()
        Me.cbxOper = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.pnlMethod = New System.Windows.Forms.Panel()
        Me.cbxMethod = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Panel35 = New System.Windows.Forms.Panel()
        Me.Panel37 = New System.Windows.Forms.Panel()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.chkSimpleMode = New System.Windows.Forms.CheckBox()
        Me.Pnl2Field = New System.Windows.Forms.Panel()
        Me.cbx2Field = New System.Windows.Forms.ComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.cbxField = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Panel36 = New System.Windows.Forms.Panel()
        Me.txtTrendName = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.cbxWhat = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.Panel57 = New System.Windows.Forms.Panel()
        Me.chkNormalize = New System.Windows.Forms.CheckBox()
        Me.chkMaxCaps = New System.Windows.Forms.CheckBox()
        Me.Panel45 = New System.Windows.Forms.Panel()
        Me.cbxFreq = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Panel33 = New System.Windows.Forms.Panel()
        Me.dtpTo = New System.Windows.Forms.DateTimePicker()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.dtpFrom = New System.Windows.Forms.DateTimePicker()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.pnlMain.SuspendLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(PointSeriesLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(AreaSeriesView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        Me.cmsTrend.SuspendLayout()
        Me.tsTrend.SuspendLayout()
        Me.pnlWhen.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel43.SuspendLayout()
        Me.pnlDate.SuspendLayout()
        Me.Panel44.SuspendLayout()
        Me.pnlWhere.SuspendLayout()
        Me.pnlOperator.SuspendLayout()
        Me.pnlMethod.SuspendLayout()
        Me.Panel35.SuspendLayout()
        Me.Panel37.SuspendLayout()
        Me.Pnl2Field.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.Panel36.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.Panel57.SuspendLayout()
        Me.Panel45.SuspendLayout()
        Me.Panel33.SuspendLayout()
        Me.Panel32.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.Chart1)
        Me.pnlMain.Controls.Add(Me.pbxGraph)
        Me.pnlMain.Controls.Add(Me.Splitter2)
        Me.pnlMain.Controls.Add(Me.pnlBottom)
        Me.pnlMain.Controls.Add(Me.Label26)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(823, 506)
        Me.pnlMain.TabIndex = 2
        '
        'Chart1
        '
        Me.Chart1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Chart1.Location = New System.Drawing.Point(0, 65)
        Me.Chart1.Name = "Chart1"
        Me.Chart1.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        PointSeriesLabel1.LineVisible = True
        Me.Chart1.SeriesTemplate.Label = PointSeriesLabel1
        AreaSeriesView1.Transparency = CType(CType(0, Byte), Byte)
        Me.Chart1.SeriesTemplate.View = AreaSeriesView1
        Me.Chart1.Size = New System.Drawing.Size(823, 146)
        Me.Chart1.TabIndex = 4
        '
        'pbxGraph
        '
        Me.pbxGraph.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxGraph.Dock = System.Windows.Forms.DockStyle.Top
        Me.pbxGraph.Location = New System.Drawing.Point(0, 23)
        Me.pbxGraph.Name = "pbxGraph"
        Me.pbxGraph.Size = New System.Drawing.Size(823, 42)
        Me.pbxGraph.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbxGraph.TabIndex = 0
        Me.pbxGraph.TabStop = False
        Me.pbxGraph.Visible = False
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter2.Location = New System.Drawing.Point(0, 211)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(823, 3)
        Me.Splitter2.TabIndex = 3
        Me.Splitter2.TabStop = False
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.lstTrends)
        Me.pnlBottom.Controls.Add(Me.tsTrend)
        Me.pnlBottom.Controls.Add(Me.pnlWhen)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 214)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(823, 292)
        Me.pnlBottom.TabIndex = 2
        '
        'lstTrends
        '
        Me.lstTrends.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader44, Me.ColumnHeader46, Me.ColumnHeader47, Me.ColumnHeader45, Me.ColumnHeader48, Me.ColumnHeader49, Me.ColumnHeader50, Me.ColumnHeader52, Me.ColumnHeader51})
        Me.lstTrends.ContextMenuStrip = Me.cmsTrend
        Me.lstTrends.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTrends.FullRowSelect = True
        Me.lstTrends.Location = New System.Drawing.Point(0, 0)
        Me.lstTrends.Name = "lstTrends"
        Me.lstTrends.Size = New System.Drawing.Size(823, 117)
        Me.lstTrends.TabIndex = 0
        Me.lstTrends.UseCompatibleStateImageBehavior = False
        Me.lstTrends.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader44
        '
        Me.ColumnHeader44.Text = "Trend"
        '
        'ColumnHeader46
        '
        Me.ColumnHeader46.Text = "Table"
        '
        'ColumnHeader47
        '
        Me.ColumnHeader47.Text = "Selection"
        '
        'ColumnHeader45
        '
        Me.ColumnHeader45.Text = "Date"
        '
        'ColumnHeader48
        '
        Me.ColumnHeader48.Text = "Item"
        '
        'ColumnHeader49
        '
        Me.ColumnHeader49.Text = "SubItem"
        '
        'ColumnHeader50
        '
        Me.ColumnHeader50.Text = "Where"
        '
        'ColumnHeader52
        '
        Me.ColumnHeader52.Text = "Show Values"
        Me.ColumnHeader52.Width = 139
        '
        'ColumnHeader51
        '
        Me.ColumnHeader51.Text = "Simple"
        '
        'cmsTrend
        '
        Me.cmsTrend.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditToolStripMenuItem, Me.DeleteToolStripMenuItem})
        Me.cmsTrend.Name = "cmsTrend"
        Me.cmsTrend.Size = New System.Drawing.Size(108, 48)
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.Enabled = False
        Me.EditToolStripMenuItem.Image = My.Resources.Resources.Trend_Edit
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Enabled = False
        Me.DeleteToolStripMenuItem.Image = My.Resources.Resources.Delete_002
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'tsTrend
        '
        Me.tsTrend.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsTrend.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsTrend.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNewTrend, Me.ToolStripSeparator1, Me.btnViewTrend, Me.btnLoadTrend, Me.cbxTrends, Me.btnDeleteTrend, Me.btnSaveTrend, Me.txtTrend, Me.lblTrendName, Me.ToolStripSeparator2})
        Me.tsTrend.Location = New System.Drawing.Point(0, 117)
        Me.tsTrend.Name = "tsTrend"
        Me.tsTrend.Size = New System.Drawing.Size(823, 25)
        Me.tsTrend.TabIndex = 4
        Me.tsTrend.Text = "Trending"
        '
        'btnNewTrend
        '
        Me.btnNewTrend.Image = My.Resources.Resources.Trend_New
        Me.btnNewTrend.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNewTrend.Name = "btnNewTrend"
        Me.btnNewTrend.Size = New System.Drawing.Size(85, 22)
        Me.btnNewTrend.Text = "New Trend"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnViewTrend
        '
        Me.btnViewTrend.Image = My.Resources.Resources.Trend
        Me.btnViewTrend.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnViewTrend.Name = "btnViewTrend"
        Me.btnViewTrend.Size = New System.Drawing.Size(86, 22)
        Me.btnViewTrend.Text = "View Trend"
        '
        'btnLoadTrend
        '
        Me.btnLoadTrend.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnLoadTrend.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLoadTrend.Name = "btnLoadTrend"
        Me.btnLoadTrend.Size = New System.Drawing.Size(71, 22)
        Me.btnLoadTrend.Text = "Load Trend"
        '
        'cbxTrends
        '
        Me.cbxTrends.Name = "cbxTrends"
        Me.cbxTrends.Size = New System.Drawing.Size(121, 25)
        '
        'btnDeleteTrend
        '
        Me.btnDeleteTrend.Image = My.Resources.Resources.Delete_002
        Me.btnDeleteTrend.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeleteTrend.Name = "btnDeleteTrend"
        Me.btnDeleteTrend.Size = New System.Drawing.Size(60, 22)
        Me.btnDeleteTrend.Text = "Delete"
        '
        'btnSaveTrend
        '
        Me.btnSaveTrend.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnSaveTrend.Image = My.Resources.Resources.Save
        Me.btnSaveTrend.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSaveTrend.Name = "btnSaveTrend"
        Me.btnSaveTrend.Size = New System.Drawing.Size(51, 22)
        Me.btnSaveTrend.Text = "Save"
        '
        'txtTrend
        '
        Me.txtTrend.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.txtTrend.Name = "txtTrend"
        Me.txtTrend.Size = New System.Drawing.Size(100, 25)
        '
        'lblTrendName
        '
        Me.lblTrendName.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.lblTrendName.Name = "lblTrendName"
        Me.lblTrendName.Size = New System.Drawing.Size(73, 22)
        Me.lblTrendName.Text = "Trend Name"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'pnlWhen
        '
        Me.pnlWhen.Controls.Add(Me.GroupBox1)
        Me.pnlWhen.Controls.Add(Me.Splitter1)
        Me.pnlWhen.Controls.Add(Me.GroupBox2)
        Me.pnlWhen.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlWhen.Location = New System.Drawing.Point(0, 142)
        Me.pnlWhen.Name = "pnlWhen"
        Me.pnlWhen.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlWhen.Size = New System.Drawing.Size(823, 150)
        Me.pnlWhen.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel43)
        Me.GroupBox1.Controls.Add(Me.Label39)
        Me.GroupBox1.Controls.Add(Me.Panel35)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(293, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(528, 146)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Trend Item"
        '
        'Panel43
        '
        Me.Panel43.Controls.Add(Me.pnlDate)
        Me.Panel43.Controls.Add(Me.Panel44)
        Me.Panel43.Controls.Add(Me.pnlWhere)
        Me.Panel43.Controls.Add(Me.pnlOperator)
        Me.Panel43.Controls.Add(Me.pnlMethod)
        Me.Panel43.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel43.Location = New System.Drawing.Point(191, 16)
        Me.Panel43.Name = "Panel43"
        Me.Panel43.Size = New System.Drawing.Size(334, 127)
        Me.Panel43.TabIndex = 3
        '
        'pnlDate
        '
        Me.pnlDate.Controls.Add(Me.cbxDateToUse)
        Me.pnlDate.Controls.Add(Me.Label36)
        Me.pnlDate.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDate.Location = New System.Drawing.Point(0, 75)
        Me.pnlDate.Name = "pnlDate"
        Me.pnlDate.Size = New System.Drawing.Size(334, 22)
        Me.pnlDate.TabIndex = 3
        '
        'cbxDateToUse
        '
        Me.cbxDateToUse.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxDateToUse.Location = New System.Drawing.Point(56, 0)
        Me.cbxDateToUse.Name = "cbxDateToUse"
        Me.cbxDateToUse.Size = New System.Drawing.Size(278, 21)
        Me.cbxDateToUse.TabIndex = 0
        '
        'Label36
        '
        Me.Label36.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label36.Location = New System.Drawing.Point(0, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(56, 22)
        Me.Label36.TabIndex = 1
        Me.Label36.Text = "Date"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel44
        '
        Me.Panel44.Controls.Add(Me.lblTrendcolor)
        Me.Panel44.Controls.Add(Me.chkShowValue)
        Me.Panel44.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel44.Location = New System.Drawing.Point(0, 102)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel44.Size = New System.Drawing.Size(334, 25)
        Me.Panel44.TabIndex = 4
        '
        'lblTrendcolor
        '
        Me.lblTrendcolor.Caption = "Trend Color"
        Me.lblTrendcolor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTrendcolor.FillColor = System.Drawing.Color.Blue
        Me.lblTrendcolor.Location = New System.Drawing.Point(94, 2)
        Me.lblTrendcolor.Name = "lblTrendcolor"
        Me.lblTrendcolor.Size = New System.Drawing.Size(238, 21)
        Me.lblTrendcolor.TabIndex = 1
        Me.lblTrendcolor.Tag = ""
        '
        'chkShowValue
        '
        Me.chkShowValue.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkShowValue.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkShowValue.Location = New System.Drawing.Point(2, 2)
        Me.chkShowValue.Name = "chkShowValue"
        Me.chkShowValue.Size = New System.Drawing.Size(92, 21)
        Me.chkShowValue.TabIndex = 0
        Me.chkShowValue.Text = "Show Values"
        '
        'pnlWhere
        '
        Me.pnlWhere.Controls.Add(Me.txtWhere)
        Me.pnlWhere.Controls.Add(Me.Label37)
        Me.pnlWhere.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlWhere.Location = New System.Drawing.Point(0, 50)
        Me.pnlWhere.Name = "pnlWhere"
        Me.pnlWhere.Size = New System.Drawing.Size(334, 25)
        Me.pnlWhere.TabIndex = 2
        '
        'txtWhere
        '
        Me.txtWhere.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtWhere.Location = New System.Drawing.Point(55, 0)
        Me.txtWhere.Name = "txtWhere"
        Me.txtWhere.Size = New System.Drawing.Size(279, 20)
        Me.txtWhere.TabIndex = 0
        '
        'Label37
        '
        Me.Label37.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label37.Location = New System.Drawing.Point(0, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(55, 25)
        Me.Label37.TabIndex = 0
        Me.Label37.Text = "Where"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlOperator
        '
        Me.pnlOperator.Controls.Add(Me.cbxOper)
        Me.pnlOperator.Controls.Add(Me.Label35)
        Me.pnlOperator.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOperator.Location = New System.Drawing.Point(0, 25)
        Me.pnlOperator.Name = "pnlOperator"
        Me.pnlOperator.Size = New System.Drawing.Size(334, 25)
        Me.pnlOperator.TabIndex = 1
        '
        'cbxOper
        '
        Me.cbxOper.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxOper.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxOper.Items.AddRange(New Object() {"None", "Add", "Subtract", "Multiply", "Divide", "Modulus", "DIV", "Greater Than", "Less Than", "Not Equals", "Equals"})
        Me.cbxOper.Location = New System.Drawing.Point(55, 0)
        Me.cbxOper.Name = "cbxOper"
        Me.cbxOper.Size = New System.Drawing.Size(279, 21)
        Me.cbxOper.TabIndex = 0
        '
        'Label35
        '
        Me.Label35.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label35.Location = New System.Drawing.Point(0, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(55, 25)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "Operator"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlMethod
        '
        Me.pnlMethod.Controls.Add(Me.cbxMethod)
        Me.pnlMethod.Controls.Add(Me.Label31)
        Me.pnlMethod.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMethod.Location = New System.Drawing.Point(0, 0)
        Me.pnlMethod.Name = "pnlMethod"
        Me.pnlMethod.Size = New System.Drawing.Size(334, 25)
        Me.pnlMethod.TabIndex = 0
        '
        'cbxMethod
        '
        Me.cbxMethod.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxMethod.Items.AddRange(New Object() {"COUNT", "SUM", "AVG", "MAX", "MIN"})
        Me.cbxMethod.Location = New System.Drawing.Point(55, 0)
        Me.cbxMethod.Name = "cbxMethod"
        Me.cbxMethod.Size = New System.Drawing.Size(279, 21)
        Me.cbxMethod.TabIndex = 0
        '
        'Label31
        '
        Me.Label31.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label31.Location = New System.Drawing.Point(0, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(55, 25)
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "Method"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label39
        '
        Me.Label39.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label39.Location = New System.Drawing.Point(178, 16)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(13, 127)
        Me.Label39.TabIndex = 4
        '
        'Panel35
        '
        Me.Panel35.Controls.Add(Me.Panel37)
        Me.Panel35.Controls.Add(Me.Pnl2Field)
        Me.Panel35.Controls.Add(Me.Panel34)
        Me.Panel35.Controls.Add(Me.Panel36)
        Me.Panel35.Controls.Add(Me.Panel29)
        Me.Panel35.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel35.Location = New System.Drawing.Point(3, 16)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(175, 127)
        Me.Panel35.TabIndex = 2
        '
        'Panel37
        '
        Me.Panel37.Controls.Add(Me.btnAdd)
        Me.Panel37.Controls.Add(Me.chkSimpleMode)
        Me.Panel37.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel37.Location = New System.Drawing.Point(0, 102)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel37.Size = New System.Drawing.Size(175, 25)
        Me.Panel37.TabIndex = 4
        '
        'btnAdd
        '
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAdd.Location = New System.Drawing.Point(97, 1)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(75, 21)
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.Text = "Add"
        '
        'chkSimpleMode
        '
        Me.chkSimpleMode.Checked = True
        Me.chkSimpleMode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSimpleMode.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkSimpleMode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSimpleMode.Location = New System.Drawing.Point(2, 2)
        Me.chkSimpleMode.Name = "chkSimpleMode"
        Me.chkSimpleMode.Size = New System.Drawing.Size(104, 21)
        Me.chkSimpleMode.TabIndex = 0
        Me.chkSimpleMode.Text = "Simple Mode"
        '
        'Pnl2Field
        '
        Me.Pnl2Field.Controls.Add(Me.cbx2Field)
        Me.Pnl2Field.Controls.Add(Me.Label34)
        Me.Pnl2Field.Dock = System.Windows.Forms.DockStyle.Top
        Me.Pnl2Field.Location = New System.Drawing.Point(0, 73)
        Me.Pnl2Field.Name = "Pnl2Field"
        Me.Pnl2Field.Size = New System.Drawing.Size(175, 25)
        Me.Pnl2Field.TabIndex = 3
        '
        'cbx2Field
        '
        Me.cbx2Field.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbx2Field.Location = New System.Drawing.Point(55, 0)
        Me.cbx2Field.Name = "cbx2Field"
        Me.cbx2Field.Size = New System.Drawing.Size(120, 21)
        Me.cbx2Field.TabIndex = 0
        '
        'Label34
        '
        Me.Label34.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label34.Location = New System.Drawing.Point(0, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(55, 25)
        Me.Label34.TabIndex = 0
        Me.Label34.Text = "SubItem"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel34
        '
        Me.Panel34.Controls.Add(Me.cbxField)
        Me.Panel34.Controls.Add(Me.Label30)
        Me.Panel34.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel34.Location = New System.Drawing.Point(0, 48)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(175, 25)
        Me.Panel34.TabIndex = 2
        '
        'cbxField
        '
        Me.cbxField.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxField.Location = New System.Drawing.Point(55, 0)
        Me.cbxField.Name = "cbxField"
        Me.cbxField.Size = New System.Drawing.Size(120, 21)
        Me.cbxField.TabIndex = 0
        '
        'Label30
        '
        Me.Label30.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label30.Location = New System.Drawing.Point(0, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(55, 25)
        Me.Label30.TabIndex = 0
        Me.Label30.Text = "Item"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel36
        '
        Me.Panel36.Controls.Add(Me.txtTrendName)
        Me.Panel36.Controls.Add(Me.Label32)
        Me.Panel36.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel36.Location = New System.Drawing.Point(0, 23)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(175, 25)
        Me.Panel36.TabIndex = 1
        '
        'txtTrendName
        '
        Me.txtTrendName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTrendName.Location = New System.Drawing.Point(55, 0)
        Me.txtTrendName.Name = "txtTrendName"
        Me.txtTrendName.Size = New System.Drawing.Size(120, 20)
        Me.txtTrendName.TabIndex = 0
        '
        'Label32
        '
        Me.Label32.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label32.Location = New System.Drawing.Point(0, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(55, 25)
        Me.Label32.TabIndex = 0
        Me.Label32.Text = "Name"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.cbxWhat)
        Me.Panel29.Controls.Add(Me.Label27)
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel29.Location = New System.Drawing.Point(0, 0)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(175, 23)
        Me.Panel29.TabIndex = 0
        '
        'cbxWhat
        '
        Me.cbxWhat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxWhat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxWhat.Location = New System.Drawing.Point(55, 0)
        Me.cbxWhat.Name = "cbxWhat"
        Me.cbxWhat.Size = New System.Drawing.Size(120, 21)
        Me.cbxWhat.TabIndex = 0
        '
        'Label27
        '
        Me.Label27.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label27.Location = New System.Drawing.Point(0, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(55, 23)
        Me.Label27.TabIndex = 0
        Me.Label27.Text = "Selection"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(290, 2)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 146)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Panel30)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupBox2.Location = New System.Drawing.Point(2, 2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(288, 146)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "When to Trend"
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.Panel57)
        Me.Panel30.Controls.Add(Me.Panel45)
        Me.Panel30.Controls.Add(Me.Panel33)
        Me.Panel30.Controls.Add(Me.Panel32)
        Me.Panel30.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel30.Location = New System.Drawing.Point(3, 16)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(282, 127)
        Me.Panel30.TabIndex = 1
        '
        'Panel57
        '
        Me.Panel57.Controls.Add(Me.chkNormalize)
        Me.Panel57.Controls.Add(Me.chkMaxCaps)
        Me.Panel57.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel57.Location = New System.Drawing.Point(0, 66)
        Me.Panel57.Name = "Panel57"
        Me.Panel57.Size = New System.Drawing.Size(282, 20)
        Me.Panel57.TabIndex = 9
        '
        'chkNormalize
        '
        Me.chkNormalize.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkNormalize.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkNormalize.Location = New System.Drawing.Point(59, 0)
        Me.chkNormalize.Name = "chkNormalize"
        Me.chkNormalize.Size = New System.Drawing.Size(99, 20)
        Me.chkNormalize.TabIndex = 0
        Me.chkNormalize.Text = "Get Raw Data"
        '
        'chkMaxCaps
        '
        Me.chkMaxCaps.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkMaxCaps.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkMaxCaps.Location = New System.Drawing.Point(158, 0)
        Me.chkMaxCaps.Name = "chkMaxCaps"
        Me.chkMaxCaps.Size = New System.Drawing.Size(124, 20)
        Me.chkMaxCaps.TabIndex = 1
        Me.chkMaxCaps.Text = "Cap Maximums"
        '
        'Panel45
        '
        Me.Panel45.Controls.Add(Me.cbxFreq)
        Me.Panel45.Controls.Add(Me.Label33)
        Me.Panel45.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel45.Location = New System.Drawing.Point(0, 44)
        Me.Panel45.Name = "Panel45"
        Me.Panel45.Size = New System.Drawing.Size(282, 22)
        Me.Panel45.TabIndex = 8
        '
        'cbxFreq
        '
        Me.cbxFreq.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxFreq.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFreq.Items.AddRange(New Object() {"Hourly", "Daily", "Weekly", "Monthly", "Yearly"})
        Me.cbxFreq.Location = New System.Drawing.Point(157, 0)
        Me.cbxFreq.Name = "cbxFreq"
        Me.cbxFreq.Size = New System.Drawing.Size(125, 21)
        Me.cbxFreq.TabIndex = 0
        '
        'Label33
        '
        Me.Label33.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label33.Location = New System.Drawing.Point(0, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(157, 22)
        Me.Label33.TabIndex = 1
        Me.Label33.Text = "Interval"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel33
        '
        Me.Panel33.Controls.Add(Me.dtpTo)
        Me.Panel33.Controls.Add(Me.Label29)
        Me.Panel33.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel33.Location = New System.Drawing.Point(0, 22)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(282, 22)
        Me.Panel33.TabIndex = 3
        '
        'dtpTo
        '
        Me.dtpTo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtpTo.Location = New System.Drawing.Point(53, 0)
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.Size = New System.Drawing.Size(229, 20)
        Me.dtpTo.TabIndex = 0
        '
        'Label29
        '
        Me.Label29.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label29.Location = New System.Drawing.Point(0, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(53, 22)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = "To"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel32
        '
        Me.Panel32.Controls.Add(Me.dtpFrom)
        Me.Panel32.Controls.Add(Me.Label28)
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel32.Location = New System.Drawing.Point(0, 0)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(282, 22)
        Me.Panel32.TabIndex = 2
        '
        'dtpFrom
        '
        Me.dtpFrom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtpFrom.Location = New System.Drawing.Point(53, 0)
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.Size = New System.Drawing.Size(229, 20)
        Me.dtpFrom.TabIndex = 0
        '
        'Label28
        '
        Me.Label28.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label28.Location = New System.Drawing.Point(0, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(53, 22)
        Me.Label28.TabIndex = 1
        Me.Label28.Text = "From"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label26.Location = New System.Drawing.Point(0, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(823, 23)
        Me.Label26.TabIndex = 1
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucTrends
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlMain)
        Me.Name = "ucTrends"
        Me.Size = New System.Drawing.Size(823, 506)
        Me.pnlMain.ResumeLayout(False)
        CType(PointSeriesLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(AreaSeriesView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxGraph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlBottom.PerformLayout()
        Me.cmsTrend.ResumeLayout(False)
        Me.tsTrend.ResumeLayout(False)
        Me.tsTrend.PerformLayout()
        Me.pnlWhen.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel43.ResumeLayout(False)
        Me.pnlDate.ResumeLayout(False)
        Me.Panel44.ResumeLayout(False)
        Me.pnlWhere.ResumeLayout(False)
        Me.pnlWhere.PerformLayout()
        Me.pnlOperator.ResumeLayout(False)
        Me.pnlMethod.ResumeLayout(False)
        Me.Panel35.ResumeLayout(False)
        Me.Panel37.ResumeLayout(False)
        Me.Pnl2Field.ResumeLayout(False)
        Me.Panel34.ResumeLayout(False)
        Me.Panel36.ResumeLayout(False)
        Me.Panel36.PerformLayout()
        Me.Panel29.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel30.ResumeLayout(False)
        Me.Panel57.ResumeLayout(False)
        Me.Panel45.ResumeLayout(False)
        Me.Panel33.ResumeLayout(False)
        Me.Panel32.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents pbxGraph As System.Windows.Forms.PictureBox
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents lstTrends As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader44 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader46 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader47 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader45 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader48 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader49 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader50 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader52 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader51 As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnlWhen As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel43 As System.Windows.Forms.Panel
    Friend WithEvents pnlDate As System.Windows.Forms.Panel
    Friend WithEvents cbxDateToUse As System.Windows.Forms.ComboBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Panel44 As System.Windows.Forms.Panel
    Friend WithEvents lblTrendcolor As MireVia.Legend
    Friend WithEvents chkShowValue As System.Windows.Forms.CheckBox
    Friend WithEvents pnlWhere As System.Windows.Forms.Panel
    Friend WithEvents txtWhere As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents pnlOperator As System.Windows.Forms.Panel
    Friend WithEvents cbxOper As System.Windows.Forms.ComboBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents pnlMethod As System.Windows.Forms.Panel
    Friend WithEvents cbxMethod As System.Windows.Forms.ComboBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Panel35 As System.Windows.Forms.Panel
    Friend WithEvents Panel37 As System.Windows.Forms.Panel
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents chkSimpleMode As System.Windows.Forms.CheckBox
    Friend WithEvents Pnl2Field As System.Windows.Forms.Panel
    Friend WithEvents cbx2Field As System.Windows.Forms.ComboBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Panel34 As System.Windows.Forms.Panel
    Friend WithEvents cbxField As System.Windows.Forms.ComboBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Panel36 As System.Windows.Forms.Panel
    Friend WithEvents txtTrendName As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Panel29 As System.Windows.Forms.Panel
    Friend WithEvents cbxWhat As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend WithEvents Panel57 As System.Windows.Forms.Panel
    Friend WithEvents chkNormalize As System.Windows.Forms.CheckBox
    Friend WithEvents chkMaxCaps As System.Windows.Forms.CheckBox
    Friend WithEvents Panel45 As System.Windows.Forms.Panel
    Friend WithEvents cbxFreq As System.Windows.Forms.ComboBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Panel33 As System.Windows.Forms.Panel
    Friend WithEvents dtpTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Panel32 As System.Windows.Forms.Panel
    Friend WithEvents dtpFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents tsTrend As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNewTrend As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnViewTrend As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnLoadTrend As System.Windows.Forms.ToolStripButton
    Friend WithEvents cbxTrends As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents btnDeleteTrend As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblTrendName As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtTrend As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents btnSaveTrend As System.Windows.Forms.ToolStripButton
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsTrend As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Chart1 As DevExpress.XtraCharts.ChartControl


End Class
