Imports MireVia.LTWebServiceClient.LTWebService
Imports ICSharpCode.SharpZipLib.Zip
Imports EvvaLin.Framework.Messages.Actions.Alert
Imports EvvaLin.Framework.Messages
Imports EvvaLin.Framework.Messages.Routing
Imports EvvaLin.Framework.Messages.Actions
Imports MireVia.EvvaLinServer
Imports EvvaLin.Framework.Settings.Client
Imports EvvaLin.Framework.Computers
Imports EvvaLin.Communications.Client

Partial Public Class frmAgents
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    <global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgents))
		Me.txtBandwidthSnmpAuthPassword.TabIndex = 3
		Me.txtBandwidthSnmpAuthPassword.UseSystemPasswordChar = True
		Me.txtBandwidthSnmpCommunityString.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
		Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtBandwidthSnmpCommunityString.Location = New System.Drawing.Point(108, 48)
		Me.txtBandwidthSnmpCommunityString.MaxLength = 200
		Me.txtBandwidthSnmpCommunityString.Name = "txtBandwidthSnmpCommunityString"
		Me.txtBandwidthSnmpCommunityString.Size = New System.Drawing.Size(484, 21)
		Me.txtBandwidthSnmpCommunityString.TabIndex = 1
		Me.Label42.AutoSize = True
		Me.Label42.Location = New System.Drawing.Point(4, 51)
		Me.Label42.Name = "Label42"
		Me.Label42.Size = New System.Drawing.Size(95, 13)
		Me.Label42.TabIndex = 2
		Me.Label42.Text = "Community String:"
		Me.cbxBandwidthSnmpVersion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbxBandwidthSnmpVersion.Items.AddRange(New Object() {"1", "2", "3"})
		Me.cbxBandwidthSnmpVersion.Location = New System.Drawing.Point(111, 20)
		Me.cbxBandwidthSnmpVersion.Name = "cbxBandwidthSnmpVersion"
		Me.cbxBandwidthSnmpVersion.Size = New System.Drawing.Size(44, 21)
		Me.cbxBandwidthSnmpVersion.TabIndex = 0
		Me.Label40.AutoSize = True
		Me.Label40.Location = New System.Drawing.Point(4, 23)
		Me.Label40.Name = "Label40"
		Me.Label40.Size = New System.Drawing.Size(46, 13)
		Me.Label40.TabIndex = 0
		Me.Label40.Text = "Version:"
		Me.Panel37.Controls.Add(Me.Label1)
		Me.Panel37.Controls.Add(Me.txtBandwidthIPAddress)
		Me.Panel37.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel37.Location = New System.Drawing.Point(0, 0)
		Me.Panel37.Name = "Panel37"
		Me.Panel37.Size = New System.Drawing.Size(710, 30)
		Me.Panel37.TabIndex = 0
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(4, 6)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(98, 13)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Device IP Address:"
		Me.txtBandwidthIPAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
		Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtBandwidthIPAddress.Location = New System.Drawing.Point(108, 3)
		Me.txtBandwidthIPAddress.MaxLength = 15
		Me.txtBandwidthIPAddress.Name = "txtBandwidthIPAddress"
		Me.txtBandwidthIPAddress.Size = New System.Drawing.Size(484, 21)
		Me.txtBandwidthIPAddress.TabIndex = 1
		Me.Panel39.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Panel39.Location = New System.Drawing.Point(0, 356)
		Me.Panel39.Name = "Panel39"
		Me.Panel39.Size = New System.Drawing.Size(710, 6)
		Me.Panel39.TabIndex = 2
		Me.Panel40.BackColor = System.Drawing.Color.LightGray
		Me.Panel40.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Panel40.Location = New System.Drawing.Point(0, 362)
		Me.Panel40.Name = "Panel40"
		Me.Panel40.Size = New System.Drawing.Size(710, 3)
		Me.Panel40.TabIndex = 3
		Me.tabSensor.Controls.Add(Me.Label46)
		Me.tabSensor.Controls.Add(Me.Panel41)
		Me.tabSensor.Controls.Add(Me.Panel42)
		Me.tabSensor.Location = New System.Drawing.Point(4, 5)
		Me.tabSensor.Name = "tabSensor"
		Me.tabSensor.Size = New System.Drawing.Size(710, 365)
		Me.tabSensor.TabIndex = 12
		Me.tabSensor.UseVisualStyleBackColor = True
		Me.Label46.Dock = System.Windows.Forms.DockStyle.Top
		Me.Label46.Location = New System.Drawing.Point(0, 45)
		Me.Label46.Name = "Label46"
		Me.Label46.Size = New System.Drawing.Size(710, 60)
		Me.Label46.TabIndex = 7
		Me.Label46.Text = "Leave the Sensor Number=0 to get the worst sensors value in the class."
		Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Panel41.Controls.Add(Me.cbxSensorType)
		Me.Panel41.Controls.Add(Me.Label44)
		Me.Panel41.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel41.Location = New System.Drawing.Point(0, 20)
		Me.Panel41.Name = "Panel41"
		Me.Panel41.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
		Me.Panel41.Size = New System.Drawing.Size(710, 25)
		Me.Panel41.TabIndex = 5
		Me.cbxSensorType.BackColor = System.Drawing.Color.White
		Me.cbxSensorType.Dock = System.Windows.Forms.DockStyle.Fill
		Me.cbxSensorType.Items.AddRange(New Object() {"TEMPERATURE", "FAN", "VOLTAGE", "CURRENT", "POWER"})
		Me.cbxSensorType.Location = New System.Drawing.Point(177, 2)
		Me.cbxSensorType.Name = "cbxSensorType"
		Me.cbxSensorType.Size = New System.Drawing.Size(533, 21)
		Me.cbxSensorType.TabIndex = 1
		Me.Label44.Dock = System.Windows.Forms.DockStyle.Left
		Me.Label44.Location = New System.Drawing.Point(0, 2)
		Me.Label44.Name = "Label44"
		Me.Label44.Size = New System.Drawing.Size(177, 23)
		Me.Label44.TabIndex = 2
		Me.Label44.Text = "Sensor Type:"
		Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Panel42.Controls.Add(Me.txtSensorNumber)
		Me.Panel42.Controls.Add(Me.Label45)
		Me.Panel42.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel42.Location = New System.Drawing.Point(0, 0)
		Me.Panel42.Name = "Panel42"
		Me.Panel42.Size = New System.Drawing.Size(710, 20)
		Me.Panel42.TabIndex = 4
		Me.txtSensorNumber.BackColor = System.Drawing.Color.White
		Me.txtSensorNumber.Dock = System.Windows.Forms.DockStyle.Fill
		Me.txtSensorNumber.Location = New System.Drawing.Point(177, 0)
		Me.txtSensorNumber.Name = "txtSensorNumber"
		Me.txtSensorNumber.Size = New System.Drawing.Size(533, 21)
		Me.txtSensorNumber.TabIndex = 0
		Me.txtSensorNumber.Text = "0"
		Me.txtSensorNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.Label45.Dock = System.Windows.Forms.DockStyle.Left
		Me.Label45.Location = New System.Drawing.Point(0, 0)
		Me.Label45.Name = "Label45"
		Me.Label45.Size = New System.Drawing.Size(177, 20)
		Me.Label45.TabIndex = 0
		Me.Label45.Text = "Sensor Number:"
		Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.tabPLUGIN.Controls.Add(Me.ConfigurePluginButton)
		Me.tabPLUGIN.Controls.Add(Me.txtPluginData)
		Me.tabPLUGIN.Controls.Add(Me.Label49)
		Me.tabPLUGIN.Location = New System.Drawing.Point(4, 5)
		Me.tabPLUGIN.Name = "tabPLUGIN"
		Me.tabPLUGIN.Size = New System.Drawing.Size(710, 365)
		Me.tabPLUGIN.TabIndex = 13
		Me.tabPLUGIN.UseVisualStyleBackColor = True
		Me.ConfigurePluginButton.Dock = System.Windows.Forms.DockStyle.Top
		Me.ConfigurePluginButton.Location = New System.Drawing.Point(0, 68)
		Me.ConfigurePluginButton.Name = "ConfigurePluginButton"
		Me.ConfigurePluginButton.Size = New System.Drawing.Size(710, 23)
		Me.ConfigurePluginButton.TabIndex = 5
		Me.ConfigurePluginButton.Text = "Configure Plugin"
		Me.ConfigurePluginButton.UseVisualStyleBackColor = True
		Me.txtPluginData.BackColor = System.Drawing.Color.White
		Me.txtPluginData.Dock = System.Windows.Forms.DockStyle.Top
		Me.txtPluginData.Location = New System.Drawing.Point(0, 20)
		Me.txtPluginData.Multiline = True
		Me.txtPluginData.Name = "txtPluginData"
		Me.txtPluginData.Size = New System.Drawing.Size(710, 48)
		Me.txtPluginData.TabIndex = 3
		Me.Label49.Dock = System.Windows.Forms.DockStyle.Top
		Me.Label49.Location = New System.Drawing.Point(0, 0)
		Me.Label49.Name = "Label49"
		Me.Label49.Padding = New System.Windows.Forms.Padding(0, 0, 0, 1)
		Me.Label49.Size = New System.Drawing.Size(710, 20)
		Me.Label49.TabIndex = 4
		Me.Label49.Text = "Raw Plugin Data"
		Me.Label49.TextAlign = System.Drawing.ContentAlignment.BottomLeft
		Me.tabNetworkWBEM.Controls.Add(Me.TableLayoutPanel5)
		Me.tabNetworkWBEM.Location = New System.Drawing.Point(4, 5)
		Me.tabNetworkWBEM.Name = "tabNetworkWBEM"
		Me.tabNetworkWBEM.Size = New System.Drawing.Size(710, 365)
		Me.tabNetworkWBEM.TabIndex = 15
		Me.tabNetworkWBEM.Text = "TabPage1"
		Me.tabNetworkWBEM.UseVisualStyleBackColor = True
		Me.TableLayoutPanel5.ColumnCount = 2
		Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel5.Controls.Add(Me.TextBoxWbemNamespace, 1, 2)
		Me.TableLayoutPanel5.Controls.Add(Me.Label27, 0, 2)
		Me.TableLayoutPanel5.Controls.Add(Me.NetworkWBEMTitleLabel, 0, 0)
		Me.TableLayoutPanel5.Controls.Add(Me.NetworkWBEMQueryLabel, 0, 1)
		Me.TableLayoutPanel5.Controls.Add(Me.NetworkWBEMQueryTextBox, 1, 1)
		Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
		Me.TableLayoutPanel5.RowCount = 4
		Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel5.Size = New System.Drawing.Size(710, 365)
		Me.TableLayoutPanel5.TabIndex = 0
		Me.TextBoxWbemNamespace.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TextBoxWbemNamespace.Location = New System.Drawing.Point(83, 51)
		Me.TextBoxWbemNamespace.Name = "TextBoxWbemNamespace"
		Me.TextBoxWbemNamespace.Size = New System.Drawing.Size(624, 21)
		Me.TextBoxWbemNamespace.TabIndex = 4
		Me.Label27.AutoSize = True
		Me.Label27.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Label27.Location = New System.Drawing.Point(3, 48)
		Me.Label27.Name = "Label27"
		Me.Label27.Size = New System.Drawing.Size(74, 27)
		Me.Label27.TabIndex = 3
		Me.Label27.Text = "Namespace:"
		Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.NetworkWBEMTitleLabel.AutoSize = True
		Me.TableLayoutPanel5.SetColumnSpan(Me.NetworkWBEMTitleLabel, 2)
		Me.NetworkWBEMTitleLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.NetworkWBEMTitleLabel.Location = New System.Drawing.Point(3, 0)
		Me.NetworkWBEMTitleLabel.Name = "NetworkWBEMTitleLabel"
		Me.NetworkWBEMTitleLabel.Padding = New System.Windows.Forms.Padding(0, 4, 0, 4)
		Me.NetworkWBEMTitleLabel.Size = New System.Drawing.Size(704, 21)
		Me.NetworkWBEMTitleLabel.TabIndex = 0
		Me.NetworkWBEMTitleLabel.Text = "Web Based Enterprise Management"
		Me.NetworkWBEMQueryLabel.AutoSize = True
		Me.NetworkWBEMQueryLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.NetworkWBEMQueryLabel.Location = New System.Drawing.Point(3, 21)
		Me.NetworkWBEMQueryLabel.Name = "NetworkWBEMQueryLabel"
		Me.NetworkWBEMQueryLabel.Size = New System.Drawing.Size(74, 27)
		Me.NetworkWBEMQueryLabel.TabIndex = 1
		Me.NetworkWBEMQueryLabel.Text = "WBEM Query:"
		Me.NetworkWBEMQueryLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.NetworkWBEMQueryTextBox.Dock = System.Windows.Forms.DockStyle.Fill
		Me.NetworkWBEMQueryTextBox.Location = New System.Drawing.Point(83, 24)
		Me.NetworkWBEMQueryTextBox.Name = "NetworkWBEMQueryTextBox"
		Me.NetworkWBEMQueryTextBox.Size = New System.Drawing.Size(624, 21)
		Me.NetworkWBEMQueryTextBox.TabIndex = 2
		Me.Panel13.BackColor = System.Drawing.SystemColors.Control
		Me.Panel13.Controls.Add(Me.Panel15)
		Me.Panel13.Controls.Add(Me.Panel14)
		Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel13.Location = New System.Drawing.Point(10, 10)
		Me.Panel13.Name = "Panel13"
		Me.Panel13.Padding = New System.Windows.Forms.Padding(8, 0, 8, 0)
		Me.Panel13.Size = New System.Drawing.Size(724, 51)
		Me.Panel13.TabIndex = 0
		Me.Panel15.Controls.Add(Me.txtInterval)
		Me.Panel15.Controls.Add(Me.lblInterval)
		Me.Panel15.Dock = System.Windows.Forms.DockStyle.Right
		Me.Panel15.Location = New System.Drawing.Point(617, 0)
		Me.Panel15.Name = "Panel15"
		Me.Panel15.Size = New System.Drawing.Size(99, 51)
		Me.Panel15.TabIndex = 10
		Me.Panel14.Controls.Add(Me.cbxCheckAction)
		Me.Panel14.Controls.Add(Me.lblCheckAction)
		Me.Panel14.Dock = System.Windows.Forms.DockStyle.Left
		Me.Panel14.Location = New System.Drawing.Point(8, 0)
		Me.Panel14.Name = "Panel14"
		Me.Panel14.Size = New System.Drawing.Size(231, 51)
		Me.Panel14.TabIndex = 9
		Me.TabHistory.BackColor = System.Drawing.SystemColors.Control
		Me.TabHistory.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TabHistory.Controls.Add(Me.SplitContainer1)
		Me.TabHistory.Location = New System.Drawing.Point(4, 22)
		Me.TabHistory.Name = "TabHistory"
		Me.TabHistory.Padding = New System.Windows.Forms.Padding(10)
		Me.TabHistory.Size = New System.Drawing.Size(746, 644)
		Me.TabHistory.TabIndex = 3
		Me.TabHistory.Text = "History"
		Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SplitContainer1.Location = New System.Drawing.Point(10, 10)
		Me.SplitContainer1.Name = "SplitContainer1"
		Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
		Me.SplitContainer1.Panel1.Controls.Add(Me.objListView)
		Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStrip1)
		Me.SplitContainer1.Panel2.Controls.Add(Me.txtDescription)
		Me.SplitContainer1.Size = New System.Drawing.Size(724, 622)
		Me.SplitContainer1.SplitterDistance = 287
		Me.SplitContainer1.TabIndex = 8
		Me.objListView.Dock = System.Windows.Forms.DockStyle.Fill
		Me.objListView.Location = New System.Drawing.Point(0, 25)
		Me.objListView.Name = "objListView"
		Me.objListView.Size = New System.Drawing.Size(724, 262)
		Me.objListView.TabIndex = 4
		Me.objListView.UseCompatibleStateImageBehavior = False
		Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
		Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbDelete, Me.ToolStripSeparator1, Me.tsbDeleteAll})
		Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
		Me.ToolStrip1.Name = "ToolStrip1"
		Me.ToolStrip1.Size = New System.Drawing.Size(724, 25)
		Me.ToolStrip1.TabIndex = 7
		Me.ToolStrip1.Text = "ToolStrip1"
		Me.tsbDelete.Image = My.Resources.Resources.Delete_002
		Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbDelete.Name = "tsbDelete"
		Me.tsbDelete.Size = New System.Drawing.Size(60, 22)
		Me.tsbDelete.Text = "Delete"
		Me.tsbDelete.ToolTipText = "Delete selected history items."
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
		Me.tsbDeleteAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
		Me.tsbDeleteAll.Image = CType(resources.GetObject("tsbDeleteAll.Image"), System.Drawing.Image)
		Me.tsbDeleteAll.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbDeleteAll.Name = "tsbDeleteAll"
		Me.tsbDeleteAll.Size = New System.Drawing.Size(79, 22)
		Me.tsbDeleteAll.Text = "Clear History"
		Me.tsbDeleteAll.ToolTipText = "Clear all history for this monitor"
		Me.txtDescription.Dock = System.Windows.Forms.DockStyle.Fill
		Me.txtDescription.Location = New System.Drawing.Point(0, 0)
		Me.txtDescription.Multiline = True
		Me.txtDescription.Name = "txtDescription"
		Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtDescription.Size = New System.Drawing.Size(724, 331)
		Me.txtDescription.TabIndex = 5
		Me.TabDataCollector.BackColor = System.Drawing.SystemColors.Control
		Me.TabDataCollector.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TabDataCollector.Controls.Add(Me.LabListViewDataCollector)
		Me.TabDataCollector.Controls.Add(Me.DataCollector_ValueAndUnitName_Panel)
		Me.TabDataCollector.Controls.Add(Me.DataCollector_MaxAndYAxisValues_Panel)
		Me.TabDataCollector.Controls.Add(Me.ToolStrip2)
		Me.TabDataCollector.Controls.Add(Me.chkDataCollection)
		Me.TabDataCollector.Controls.Add(Me.Panel27)
		Me.TabDataCollector.Location = New System.Drawing.Point(4, 22)
		Me.TabDataCollector.Name = "TabDataCollector"
		Me.TabDataCollector.Padding = New System.Windows.Forms.Padding(10)
		Me.TabDataCollector.Size = New System.Drawing.Size(746, 644)
		Me.TabDataCollector.TabIndex = 4
		Me.TabDataCollector.Text = "Data Collector"
		Me.DataCollector_ValueAndUnitName_Panel.Controls.Add(Me.txtdcUnitName)
		Me.DataCollector_ValueAndUnitName_Panel.Controls.Add(Me.Label34)
		Me.DataCollector_ValueAndUnitName_Panel.Controls.Add(Me.txtdcValueName)
		Me.DataCollector_ValueAndUnitName_Panel.Controls.Add(Me.Label33)
		Me.DataCollector_ValueAndUnitName_Panel.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.DataCollector_ValueAndUnitName_Panel.Location = New System.Drawing.Point(10, 566)
		Me.DataCollector_ValueAndUnitName_Panel.Name = "DataCollector_ValueAndUnitName_Panel"
		Me.DataCollector_ValueAndUnitName_Panel.Padding = New System.Windows.Forms.Padding(0, 4, 0, 4)
		Me.DataCollector_ValueAndUnitName_Panel.Size = New System.Drawing.Size(724, 28)
		Me.DataCollector_ValueAndUnitName_Panel.TabIndex = 9
		Me.txtdcUnitName.Dock = System.Windows.Forms.DockStyle.Fill
		Me.txtdcUnitName.Location = New System.Drawing.Point(253, 4)
		Me.txtdcUnitName.Name = "txtdcUnitName"
		Me.txtdcUnitName.Size = New System.Drawing.Size(471, 21)
		Me.txtdcUnitName.TabIndex = 3
		Me.Label34.Dock = System.Windows.Forms.DockStyle.Left
		Me.Label34.Location = New System.Drawing.Point(168, 4)
		Me.Label34.Name = "Label34"
		Me.Label34.Size = New System.Drawing.Size(85, 20)
		Me.Label34.TabIndex = 2
		Me.Label34.Text = "Unit Name:"
		Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.txtdcValueName.Dock = System.Windows.Forms.DockStyle.Left
		Me.txtdcValueName.Location = New System.Drawing.Point(68, 4)
		Me.txtdcValueName.Name = "txtdcValueName"
		Me.txtdcValueName.Size = New System.Drawing.Size(100, 21)
		Me.txtdcValueName.TabIndex = 1
		Me.Label33.Dock = System.Windows.Forms.DockStyle.Left
		Me.Label33.Location = New System.Drawing.Point(0, 4)
		Me.Label33.Name = "Label33"
		Me.Label33.Size = New System.Drawing.Size(68, 20)
		Me.Label33.TabIndex = 0
		Me.Label33.Text = "Value Name:"
		Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.DataCollector_MaxAndYAxisValues_Panel.Controls.Add(Me.cbxdcYAxis)
		Me.DataCollector_MaxAndYAxisValues_Panel.Controls.Add(Me.Label35)
		Me.DataCollector_MaxAndYAxisValues_Panel.Controls.Add(Me.txtdcMaxValue)
		Me.DataCollector_MaxAndYAxisValues_Panel.Controls.Add(Me.Label38)
		Me.DataCollector_MaxAndYAxisValues_Panel.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.DataCollector_MaxAndYAxisValues_Panel.Location = New System.Drawing.Point(10, 594)
		Me.DataCollector_MaxAndYAxisValues_Panel.Name = "DataCollector_MaxAndYAxisValues_Panel"
		Me.DataCollector_MaxAndYAxisValues_Panel.Size = New System.Drawing.Size(724, 21)
		Me.DataCollector_MaxAndYAxisValues_Panel.TabIndex = 10
		Me.cbxdcYAxis.Dock = System.Windows.Forms.DockStyle.Fill
		Me.cbxdcYAxis.FormattingEnabled = True
		Me.cbxdcYAxis.Location = New System.Drawing.Point(253, 0)
		Me.cbxdcYAxis.Name = "cbxdcYAxis"
		Me.cbxdcYAxis.Size = New System.Drawing.Size(471, 21)
		Me.cbxdcYAxis.TabIndex = 3
		Me.cbxdcYAxis.Visible = False
		Me.Label35.Dock = System.Windows.Forms.DockStyle.Left
		Me.Label35.Location = New System.Drawing.Point(168, 0)
		Me.Label35.Name = "Label35"
		Me.Label35.Size = New System.Drawing.Size(85, 21)
		Me.Label35.TabIndex = 2
		Me.Label35.Text = "YAxis Monitor:"
		Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Label35.Visible = False
		Me.txtdcMaxValue.AcceptsReturn = True
		Me.txtdcMaxValue.Dock = System.Windows.Forms.DockStyle.Left
		Me.txtdcMaxValue.Location = New System.Drawing.Point(68, 0)
		Me.txtdcMaxValue.Name = "txtdcMaxValue"
		Me.txtdcMaxValue.Size = New System.Drawing.Size(100, 21)
		Me.txtdcMaxValue.TabIndex = 1
		Me.Label38.Dock = System.Windows.Forms.DockStyle.Left
		Me.Label38.Location = New System.Drawing.Point(0, 0)
		Me.Label38.Name = "Label38"
		Me.Label38.Size = New System.Drawing.Size(68, 21)
		Me.Label38.TabIndex = 0
		Me.Label38.Text = "Max Value:"
		Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
		Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbDeleteData, Me.ToolStripSeparator2, Me.tsbClearData})
		Me.ToolStrip2.Location = New System.Drawing.Point(10, 182)
		Me.ToolStrip2.Name = "ToolStrip2"
		Me.ToolStrip2.Size = New System.Drawing.Size(724, 25)
		Me.ToolStrip2.TabIndex = 9
		Me.ToolStrip2.Text = "ToolStrip2"
		Me.tsbDeleteData.Image = My.Resources.Resources.Cancel
		Me.tsbDeleteData.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbDeleteData.Name = "tsbDeleteData"
		Me.tsbDeleteData.Size = New System.Drawing.Size(60, 22)
		Me.tsbDeleteData.Text = "Delete"
		Me.tsbDeleteData.ToolTipText = "Delete selected data collections."
		Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
		Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
		Me.tsbClearData.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
		Me.tsbClearData.Image = CType(resources.GetObject("tsbClearData.Image"), System.Drawing.Image)
		Me.tsbClearData.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbClearData.Name = "tsbClearData"
		Me.tsbClearData.Size = New System.Drawing.Size(173, 22)
		Me.tsbClearData.Text = "Clear Collection Data and Stats"
		Me.tsbClearData.ToolTipText = "Clear Collection Data and Stats (Unrecoverable)"
		Me.chkDataCollection.AutoSize = True
		Me.chkDataCollection.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkDataCollection.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.chkDataCollection.Location = New System.Drawing.Point(10, 615)
		Me.chkDataCollection.Name = "chkDataCollection"
		Me.chkDataCollection.Size = New System.Drawing.Size(724, 17)
		Me.chkDataCollection.TabIndex = 11
		Me.chkDataCollection.Text = "Enable Data Collection Mode"
		Me.chkDataCollection.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkDataCollection.UseVisualStyleBackColor = True
		Me.Panel27.Controls.Add(Me.ltgCurrent)
		Me.Panel27.Controls.Add(Me.ltgDaily)
		Me.Panel27.Controls.Add(Me.ltgWeekly)
		Me.Panel27.Controls.Add(Me.ltgMonthly)
		Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel27.Location = New System.Drawing.Point(10, 10)
		Me.Panel27.Name = "Panel27"
		Me.Panel27.Size = New System.Drawing.Size(724, 172)
		Me.Panel27.TabIndex = 10
		Me.TabPageTrending.BackColor = System.Drawing.SystemColors.Control
		Me.TabPageTrending.Controls.Add(Me.TableLayoutPanel1)
		Me.TabPageTrending.Location = New System.Drawing.Point(4, 22)
		Me.TabPageTrending.Name = "TabPageTrending"
		Me.TabPageTrending.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPageTrending.Size = New System.Drawing.Size(746, 644)
		Me.TabPageTrending.TabIndex = 6
		Me.TabPageTrending.Text = "Trending"
		Me.TableLayoutPanel1.ColumnCount = 1
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.Controls.Add(Me.UcTrendingSlider, 0, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.MainTrendChart, 0, 1)
		Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		Me.TableLayoutPanel1.RowCount = 2
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 109.0!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(740, 638)
		Me.TableLayoutPanel1.TabIndex = 2
		Me.ComboBox1.BackColor = System.Drawing.Color.White
		Me.ComboBox1.Dock = System.Windows.Forms.DockStyle.Top
		Me.ComboBox1.Items.AddRange(New Object() {"21", "23", "25", "53", "80", "110", "119", "143", "1433", "1645", "21", "23", "25", "53", "80", "110", "119", "143", "1433", "1645"})
		Me.ComboBox1.Location = New System.Drawing.Point(0, 60)
		Me.ComboBox1.Name = "ComboBox1"
		Me.ComboBox1.Size = New System.Drawing.Size(380, 21)
		Me.ComboBox1.TabIndex = 1
		Me.Panel3.Controls.Add(Me.TextBox4)
		Me.Panel3.Controls.Add(Me.Label7)
		Me.Panel3.Controls.Add(Me.ComboBox1)
		Me.Panel3.Controls.Add(Me.Label8)
		Me.Panel3.Controls.Add(Me.TextBox5)
		Me.Panel3.Controls.Add(Me.Label9)
		Me.Panel3.Location = New System.Drawing.Point(23, 6)
		Me.Panel3.Name = "Panel3"
		Me.Panel3.Padding = New System.Windows.Forms.Padding(0, 0, 5, 0)
		Me.Panel3.Size = New System.Drawing.Size(385, 167)
		Me.Panel3.TabIndex = 0
		Me.TextBox4.BackColor = System.Drawing.Color.White
		Me.TextBox4.Dock = System.Windows.Forms.DockStyle.Top
		Me.TextBox4.Location = New System.Drawing.Point(0, 101)
		Me.TextBox4.Multiline = True
		Me.TextBox4.Name = "TextBox4"
		Me.TextBox4.ReadOnly = True
		Me.TextBox4.Size = New System.Drawing.Size(380, 48)
		Me.TextBox4.TabIndex = 1
		Me.Label7.Dock = System.Windows.Forms.DockStyle.Top
		Me.Label7.Location = New System.Drawing.Point(0, 81)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(380, 20)
		Me.Label7.TabIndex = 2
		Me.Label7.Text = "Data to Send"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Label8.Dock = System.Windows.Forms.DockStyle.Top
		Me.Label8.Location = New System.Drawing.Point(0, 40)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(380, 20)
		Me.Label8.TabIndex = 2
		Me.Label8.Text = "Port"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.TextBox5.BackColor = System.Drawing.Color.White
		Me.TextBox5.Dock = System.Windows.Forms.DockStyle.Top
		Me.TextBox5.Location = New System.Drawing.Point(0, 20)
		Me.TextBox5.Name = "TextBox5"
		Me.TextBox5.ReadOnly = True
		Me.TextBox5.Size = New System.Drawing.Size(380, 20)
		Me.TextBox5.TabIndex = 0
		Me.Label9.Dock = System.Windows.Forms.DockStyle.Top
		Me.Label9.Location = New System.Drawing.Point(0, 0)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(380, 20)
		Me.Label9.TabIndex = 0
		Me.Label9.Text = "Server Address"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.ButtonRefreshDaily.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ButtonRefreshDaily.Location = New System.Drawing.Point(412, 7)
		Me.ButtonRefreshDaily.Name = "ButtonRefreshDaily"
		Me.ButtonRefreshDaily.Size = New System.Drawing.Size(53, 23)
		Me.ButtonRefreshDaily.TabIndex = 6
		Me.ButtonRefreshDaily.Text = "Refresh"
		Me.ButtonRefreshDaily.UseVisualStyleBackColor = True
		Me.ltgHistory.Alarm = 20
		Me.ltgHistory.AlarmAction = LTGauge.AlertActions.DoNothing
		Me.ltgHistory.AlarmEnabled = True
		Me.ltgHistory.AlarmString = Nothing
		Me.ltgHistory.BorderColor = System.Drawing.Color.Gray
		Me.ltgHistory.DataViewID = 0
		Me.ltgHistory.DataXSQL = Nothing
		Me.ltgHistory.DataYSQL = Nothing
		Me.ltgHistory.Differental = False
		Me.ltgHistory.Dock = System.Windows.Forms.DockStyle.Left
		Me.ltgHistory.FixedMax = False
		Me.ltgHistory.Footer = "Failures"
		Me.ltgHistory.Location = New System.Drawing.Point(0, 15)
		Me.ltgHistory.MaxX = CType(2, Long)
		Me.ltgHistory.MaxY = CType(2, Long)
		Me.ltgHistory.Mode = LTGauge.Modes.Wide
		Me.ltgHistory.Name = "ltgHistory"
		Me.ltgHistory.ScaleDivisor = 1
		Me.ltgHistory.ScaleIndicator = ""
		Me.ltgHistory.SensorAlarmColor = System.Drawing.Color.Empty
		Me.ltgHistory.SensorXColor = System.Drawing.Color.Crimson
		Me.ltgHistory.SensorYColor = System.Drawing.Color.Empty
		Me.ltgHistory.ShowAlarm = False
		Me.ltgHistory.Size = New System.Drawing.Size(150, 75)
		Me.ltgHistory.TabIndex = 1
		Me.ltgHistory.Title = "Historical"
		Me.ltgHistory.Type = LTGauge.Types.Histogram
		Me.ltgHistory.UpdateInterval = 300000
		Me.ltgHistory.XFieldPos = 0
		Me.ltgHistory.XMaxFieldPos = 1
		Me.ltgHistory.XValue = CType(1, Long)
		Me.ltgHistory.YFieldPos = 0
		Me.ltgHistory.YMaxFieldPos = 1
		Me.ltgHistory.YValue = CType(1, Long)
		Me.ltgReliablity.Alarm = 20
		Me.ltgReliablity.AlarmAction = LTGauge.AlertActions.DoNothing
		Me.ltgReliablity.AlarmEnabled = True
		Me.ltgReliablity.AlarmString = Nothing
		Me.ltgReliablity.BorderColor = System.Drawing.Color.Gray
		Me.ltgReliablity.DataViewID = 0
		Me.ltgReliablity.DataXSQL = Nothing
		Me.ltgReliablity.DataYSQL = Nothing
		Me.ltgReliablity.Differental = False
		Me.ltgReliablity.Dock = System.Windows.Forms.DockStyle.Right
		Me.ltgReliablity.FixedMax = False
		Me.ltgReliablity.Footer = ""
		Me.ltgReliablity.Location = New System.Drawing.Point(585, 15)
		Me.ltgReliablity.MaxX = CType(100, Long)
		Me.ltgReliablity.MaxY = CType(100, Long)
		Me.ltgReliablity.Mode = LTGauge.Modes.Normal
		Me.ltgReliablity.Name = "ltgReliablity"
		Me.ltgReliablity.ScaleDivisor = 1
		Me.ltgReliablity.ScaleIndicator = "%"
		Me.ltgReliablity.SensorAlarmColor = System.Drawing.Color.Empty
		Me.ltgReliablity.SensorXColor = System.Drawing.Color.Gold
		Me.ltgReliablity.SensorYColor = System.Drawing.Color.Empty
		Me.ltgReliablity.ShowAlarm = False
		Me.ltgReliablity.Size = New System.Drawing.Size(75, 75)
		Me.ltgReliablity.TabIndex = 2
		Me.ltgReliablity.Title = "Reliablity"
		Me.ltgReliablity.Type = LTGauge.Types.Analog
		Me.ltgReliablity.UpdateInterval = 300000
		Me.ltgReliablity.XFieldPos = 0
		Me.ltgReliablity.XMaxFieldPos = 1
		Me.ltgReliablity.XValue = CType(1, Long)
		Me.ltgReliablity.YFieldPos = 0
		Me.ltgReliablity.YMaxFieldPos = 1
		Me.ltgReliablity.YValue = CType(1, Long)
		Me.AlertTemplateSelector.AlertTemplateID = 0
		Me.AlertTemplateSelector.AlignComment = System.Drawing.ContentAlignment.TopRight
		Me.AlertTemplateSelector.Dock = System.Windows.Forms.DockStyle.Top
		Me.AlertTemplateSelector.Location = New System.Drawing.Point(10, 10)
		Me.AlertTemplateSelector.Name = "AlertTemplateSelector"
		Me.AlertTemplateSelector.Size = New System.Drawing.Size(724, 100)
		Me.AlertTemplateSelector.TabIndex = 1
		Me.UcComparerData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
		Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.UcComparerData.Location = New System.Drawing.Point(6, 51)
		Me.UcComparerData.Name = "UcComparerData"
		Me.UcComparerData.ReadOnly = False
		Me.UcComparerData.Size = New System.Drawing.Size(703, 124)
		Me.UcComparerData.TabIndex = 5
		Me.LabListViewDataCollector.AlternatingRowColor = System.Drawing.Color.WhiteSmoke
		Me.LabListViewDataCollector.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
		Or System.Windows.Forms.AnchorStyles.Left) _
		Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.LabListViewDataCollector.AutoRefresh = False
		Me.LabListViewDataCollector.AutoRefreshTime = -1
		Me.LabListViewDataCollector.ClientList = Nothing
		Me.LabListViewDataCollector.ColumnList = Nothing
		Me.LabListViewDataCollector.ComputersList = Nothing
		Me.LabListViewDataCollector.FieldList = Nothing
		Me.LabListViewDataCollector.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LabListViewDataCollector.GroupField = ""
		Me.LabListViewDataCollector.HiddenList = Nothing
		Me.LabListViewDataCollector.IDColumn = ""
		Me.LabListViewDataCollector.ImageList = Nothing
		Me.LabListViewDataCollector.LabListName = "LabListView"
		Me.LabListViewDataCollector.ListTag = Nothing
		Me.LabListViewDataCollector.Location = New System.Drawing.Point(13, 210)
		Me.LabListViewDataCollector.LocationsList = Nothing
		Me.LabListViewDataCollector.Name = "LabListViewDataCollector"
		Me.LabListViewDataCollector.objDB = Nothing
		Me.LabListViewDataCollector.PageNumber = 1
		Me.LabListViewDataCollector.PageSize = 30
	End Sub

End Class
