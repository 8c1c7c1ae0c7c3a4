<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClientManagedServicesControl
    Inherits AsyncUIBaseControl

    'Form overrides dispose to clean up the component list.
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
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode2 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode3 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode4 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode5 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode6 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Me.LocationGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colLocationID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLocationName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLocationCount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.MSGridControl = New DevExpress.XtraGrid.GridControl()
        Me.MasterServiceBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ComputerGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colComputerID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colComputerName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colComputerGroupID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colComputerGroupName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.NetworkDeviceGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colNetworkDeviceID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNetworkDeviceName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNetworkDeviceGroupID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNetworkDeviceGroupName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ContactGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colContactID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFirstName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colContactGroupID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGroupName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.MSGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colServiceDefinitionID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colServiceDefinitionGUID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSKU = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colServiceName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTypeName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDescription = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colServiceKey = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LocServicesGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colServiceDefinitionID1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colServiceDefinitionGUID1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSKU1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colServiceName1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDescription1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colType1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTypeName1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCount1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LSGridControl = New DevExpress.XtraGrid.GridControl()
        Me.MasterLocationBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.LSGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colLocationID1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLocationName1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.UCServiceGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colServiceDefinitionID2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colServiceDefinitionGUID2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSKU2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colServiceName2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDescription2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colType2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTypeName2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCount2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.UCGridControl = New DevExpress.XtraGrid.GridControl()
        Me.MasterContactBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.UCGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colContactID1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFirstName1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastName1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colEmail = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.OptionBar = New MireVia.ManagedServiceBar()
        Me.ClientMSTabControl = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabServices = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraTabUserCentric = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraTabLocations = New DevExpress.XtraTab.XtraTabPage()
        CType(Me.LocationGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MasterServiceBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComputerGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NetworkDeviceGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContactGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LocServicesGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LSGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MasterLocationBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LSGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UCServiceGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UCGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MasterContactBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UCGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientMSTabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientMSTabControl.SuspendLayout()
        Me.XtraTabServices.SuspendLayout()
        Me.XtraTabUserCentric.SuspendLayout()
        Me.XtraTabLocations.SuspendLayout()
        Me.SuspendLayout()
        '
        'LocationGridView
        '
        Me.LocationGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colLocationID, Me.colLocationName, Me.colLocationCount})
        Me.LocationGridView.DefaultRelationIndex = 1
        Me.LocationGridView.GridControl = Me.MSGridControl
        Me.LocationGridView.Name = "LocationGridView"
        Me.LocationGridView.OptionsCustomization.AllowFilter = False
        Me.LocationGridView.OptionsCustomization.AllowGroup = False
        Me.LocationGridView.OptionsMenu.EnableColumnMenu = False
        Me.LocationGridView.OptionsMenu.EnableFooterMenu = False
        Me.LocationGridView.OptionsMenu.EnableGroupPanelMenu = False
        Me.LocationGridView.OptionsView.ShowGroupPanel = False
        '
        'colLocationID
        '
        Me.colLocationID.AppearanceCell.Options.UseTextOptions = True
        Me.colLocationID.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colLocationID.FieldName = "LocationID"
        Me.colLocationID.Name = "colLocationID"
        Me.colLocationID.OptionsColumn.AllowEdit = False
        Me.colLocationID.OptionsColumn.ReadOnly = True
        '
        'colLocationName
        '
        Me.colLocationName.AppearanceCell.Options.UseTextOptions = True
        Me.colLocationName.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colLocationName.Caption = "Location"
        Me.colLocationName.FieldName = "LocationName"
        Me.colLocationName.Name = "colLocationName"
        Me.colLocationName.OptionsColumn.AllowEdit = False
        Me.colLocationName.OptionsColumn.ReadOnly = True
        Me.colLocationName.Visible = True
        Me.colLocationName.VisibleIndex = 0
        '
        'colLocationCount
        '
        Me.colLocationCount.AppearanceCell.Options.UseTextOptions = True
        Me.colLocationCount.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colLocationCount.Caption = "Assigned"
        Me.colLocationCount.FieldName = "Count"
        Me.colLocationCount.Name = "colLocationCount"
        Me.colLocationCount.OptionsColumn.AllowEdit = False
        Me.colLocationCount.OptionsColumn.ReadOnly = True
        Me.colLocationCount.Visible = True
        Me.colLocationCount.VisibleIndex = 1
        '
        'MSGridControl
        '
        Me.MSGridControl.DataSource = Me.MasterServiceBindingSource
        Me.MSGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        GridLevelNode1.LevelTemplate = Me.LocationGridView
        GridLevelNode1.RelationName = "Locations"
        GridLevelNode2.LevelTemplate = Me.ComputerGridView
        GridLevelNode2.RelationName = "Computers"
        GridLevelNode3.LevelTemplate = Me.NetworkDeviceGridView
        GridLevelNode3.RelationName = "NetworkDevices"
        GridLevelNode4.LevelTemplate = Me.ContactGridView
        GridLevelNode4.RelationName = "Contacts"
        Me.MSGridControl.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1, GridLevelNode2, GridLevelNode3, GridLevelNode4})
        Me.MSGridControl.Location = New System.Drawing.Point(0, 0)
        Me.MSGridControl.LookAndFeel.SkinName = "Sharp"
        Me.MSGridControl.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MSGridControl.MainView = Me.MSGridView
        Me.MSGridControl.Name = "MSGridControl"
        Me.MSGridControl.Size = New System.Drawing.Size(1146, 547)
        Me.MSGridControl.TabIndex = 1
        Me.MSGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.ComputerGridView, Me.NetworkDeviceGridView, Me.ContactGridView, Me.MSGridView, Me.LocationGridView})
        '
        'MasterServiceBindingSource
        '
        Me.MasterServiceBindingSource.DataSource = GetType(MireVia.MasterService)
        '
        'ComputerGridView
        '
        Me.ComputerGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colComputerID, Me.colComputerName, Me.colComputerGroupID, Me.colComputerGroupName})
        Me.ComputerGridView.GridControl = Me.MSGridControl
        Me.ComputerGridView.Name = "ComputerGridView"
        Me.ComputerGridView.OptionsCustomization.AllowFilter = False
        Me.ComputerGridView.OptionsCustomization.AllowGroup = False
        Me.ComputerGridView.OptionsMenu.EnableColumnMenu = False
        Me.ComputerGridView.OptionsMenu.EnableFooterMenu = False
        Me.ComputerGridView.OptionsMenu.EnableGroupPanelMenu = False
        Me.ComputerGridView.OptionsView.ShowGroupPanel = False
        '
        'colComputerID
        '
        Me.colComputerID.AppearanceCell.Options.UseTextOptions = True
        Me.colComputerID.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colComputerID.Caption = "Computer ID"
        Me.colComputerID.FieldName = "ComputerID"
        Me.colComputerID.Name = "colComputerID"
        Me.colComputerID.OptionsColumn.AllowEdit = False
        Me.colComputerID.OptionsColumn.ReadOnly = True
        '
        'colComputerName
        '
        Me.colComputerName.AppearanceCell.Options.UseTextOptions = True
        Me.colComputerName.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colComputerName.Caption = "Computer Name"
        Me.colComputerName.FieldName = "ComputerName"
        Me.colComputerName.Name = "colComputerName"
        Me.colComputerName.OptionsColumn.AllowEdit = False
        Me.colComputerName.OptionsColumn.ReadOnly = True
        Me.colComputerName.Visible = True
        Me.colComputerName.VisibleIndex = 0
        '
        'colComputerGroupID
        '
        Me.colComputerGroupID.AppearanceCell.Options.UseTextOptions = True
        Me.colComputerGroupID.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colComputerGroupID.Caption = "Group ID"
        Me.colComputerGroupID.FieldName = "GroupID"
        Me.colComputerGroupID.Name = "colComputerGroupID"
        Me.colComputerGroupID.OptionsColumn.AllowEdit = False
        Me.colComputerGroupID.OptionsColumn.ReadOnly = True
        '
        'colComputerGroupName
        '
        Me.colComputerGroupName.AppearanceCell.Options.UseTextOptions = True
        Me.colComputerGroupName.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colComputerGroupName.Caption = "Source Group"
        Me.colComputerGroupName.FieldName = "GroupName"
        Me.colComputerGroupName.Name = "colComputerGroupName"
        Me.colComputerGroupName.OptionsColumn.AllowEdit = False
        Me.colComputerGroupName.OptionsColumn.ReadOnly = True
        Me.colComputerGroupName.Visible = True
        Me.colComputerGroupName.VisibleIndex = 1
        '
        'NetworkDeviceGridView
        '
        Me.NetworkDeviceGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colNetworkDeviceID, Me.colNetworkDeviceName, Me.colNetworkDeviceGroupID, Me.colNetworkDeviceGroupName})
        Me.NetworkDeviceGridView.DefaultRelationIndex = 3
        Me.NetworkDeviceGridView.GridControl = Me.MSGridControl
        Me.NetworkDeviceGridView.Name = "NetworkDeviceGridView"
        Me.NetworkDeviceGridView.OptionsCustomization.AllowFilter = False
        Me.NetworkDeviceGridView.OptionsCustomization.AllowGroup = False
        Me.NetworkDeviceGridView.OptionsMenu.EnableColumnMenu = False
        Me.NetworkDeviceGridView.OptionsMenu.EnableFooterMenu = False
        Me.NetworkDeviceGridView.OptionsMenu.EnableGroupPanelMenu = False
        Me.NetworkDeviceGridView.OptionsView.ShowGroupPanel = False
        '
        'colNetworkDeviceID
        '
        Me.colNetworkDeviceID.AppearanceCell.Options.UseTextOptions = True
        Me.colNetworkDeviceID.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colNetworkDeviceID.Caption = "Network Device ID"
        Me.colNetworkDeviceID.FieldName = "NetworkDeviceID"
        Me.colNetworkDeviceID.Name = "colNetworkDeviceID"
        Me.colNetworkDeviceID.OptionsColumn.AllowEdit = False
        Me.colNetworkDeviceID.OptionsColumn.ReadOnly = True
        '
        'colNetworkDeviceName
        '
        Me.colNetworkDeviceName.AppearanceCell.Options.UseTextOptions = True
        Me.colNetworkDeviceName.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colNetworkDeviceName.Caption = "Device Name"
        Me.colNetworkDeviceName.FieldName = "NetworkDeviceName"
        Me.colNetworkDeviceName.Name = "colNetworkDeviceName"
        Me.colNetworkDeviceName.OptionsColumn.AllowEdit = False
        Me.colNetworkDeviceName.OptionsColumn.ReadOnly = True
        Me.colNetworkDeviceName.Visible = True
        Me.colNetworkDeviceName.VisibleIndex = 0
        '
        'colNetworkDeviceGroupID
        '
        Me.colNetworkDeviceGroupID.AppearanceCell.Options.UseTextOptions = True
        Me.colNetworkDeviceGroupID.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colNetworkDeviceGroupID.Caption = "Group ID"
        Me.colNetworkDeviceGroupID.FieldName = "GroupID"
        Me.colNetworkDeviceGroupID.Name = "colNetworkDeviceGroupID"
        Me.colNetworkDeviceGroupID.OptionsColumn.AllowEdit = False
        Me.colNetworkDeviceGroupID.OptionsColumn.ReadOnly = True
        '
        'colNetworkDeviceGroupName
        '
        Me.colNetworkDeviceGroupName.AppearanceCell.Options.UseTextOptions = True
        Me.colNetworkDeviceGroupName.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colNetworkDeviceGroupName.Caption = "Source Group"
        Me.colNetworkDeviceGroupName.FieldName = "GroupName"
        Me.colNetworkDeviceGroupName.Name = "colNetworkDeviceGroupName"
        Me.colNetworkDeviceGroupName.OptionsColumn.AllowEdit = False
        Me.colNetworkDeviceGroupName.OptionsColumn.ReadOnly = True
        Me.colNetworkDeviceGroupName.Visible = True
        Me.colNetworkDeviceGroupName.VisibleIndex = 1
        '
        'ContactGridView
        '
        Me.ContactGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colContactID, Me.colFirstName, Me.colLastName, Me.colContactGroupID, Me.colGroupName})
        Me.ContactGridView.DefaultRelationIndex = 2
        Me.ContactGridView.GridControl = Me.MSGridControl
        Me.ContactGridView.Name = "ContactGridView"
        Me.ContactGridView.OptionsCustomization.AllowFilter = False
        Me.ContactGridView.OptionsCustomization.AllowGroup = False
        Me.ContactGridView.OptionsMenu.EnableColumnMenu = False
        Me.ContactGridView.OptionsMenu.EnableFooterMenu = False
        Me.ContactGridView.OptionsMenu.EnableGroupPanelMenu = False
        Me.ContactGridView.OptionsView.ShowGroupPanel = False
        '
        'colContactID
        '
        Me.colContactID.AppearanceCell.Options.UseTextOptions = True
        Me.colContactID.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colContactID.Caption = "Contact ID"
        Me.colContactID.FieldName = "ContactID"
        Me.colContactID.Name = "colContactID"
        Me.colContactID.OptionsColumn.AllowEdit = False
        Me.colContactID.OptionsColumn.ReadOnly = True
        '
        'colFirstName
        '
        Me.colFirstName.AppearanceCell.Options.UseTextOptions = True
        Me.colFirstName.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colFirstName.Caption = "First Name"
        Me.colFirstName.FieldName = "FirstName"
        Me.colFirstName.Name = "colFirstName"
        Me.colFirstName.OptionsColumn.AllowEdit = False
        Me.colFirstName.OptionsColumn.ReadOnly = True
        Me.colFirstName.Visible = True
        Me.colFirstName.VisibleIndex = 0
        '
        'colLastName
        '
        Me.colLastName.AppearanceCell.Options.UseTextOptions = True
        Me.colLastName.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colLastName.Caption = "Last Name"
        Me.colLastName.FieldName = "LastName"
        Me.colLastName.Name = "colLastName"
        Me.colLastName.OptionsColumn.AllowEdit = False
        Me.colLastName.OptionsColumn.ReadOnly = True
        Me.colLastName.Visible = True
        Me.colLastName.VisibleIndex = 1
        '
        'colContactGroupID
        '
        Me.colContactGroupID.AppearanceCell.Options.UseTextOptions = True
        Me.colContactGroupID.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colContactGroupID.Caption = "Group ID"
        Me.colContactGroupID.FieldName = "GroupID"
        Me.colContactGroupID.Name = "colContactGroupID"
        Me.colContactGroupID.OptionsColumn.AllowEdit = False
        Me.colContactGroupID.OptionsColumn.ReadOnly = True
        '
        'colGroupName
        '
        Me.colGroupName.AppearanceCell.Options.UseTextOptions = True
        Me.colGroupName.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colGroupName.Caption = "Source Group"
        Me.colGroupName.FieldName = "GroupName"
        Me.colGroupName.Name = "colGroupName"
        Me.colGroupName.OptionsColumn.AllowEdit = False
        Me.colGroupName.OptionsColumn.ReadOnly = True
        Me.colGroupName.Visible = True
        Me.colGroupName.VisibleIndex = 2
        '
        'MSGridView
        '
        Me.MSGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colServiceDefinitionID, Me.colServiceDefinitionGUID, Me.colSKU, Me.colServiceName, Me.colTypeName, Me.colCount, Me.colDescription, Me.colType, Me.colServiceKey})
        Me.MSGridView.GridControl = Me.MSGridControl
        Me.MSGridView.Name = "MSGridView"
        Me.MSGridView.OptionsCustomization.AllowColumnMoving = False
        Me.MSGridView.OptionsCustomization.AllowFilter = False
        Me.MSGridView.OptionsCustomization.AllowGroup = False
        Me.MSGridView.OptionsDetail.ShowDetailTabs = False
        Me.MSGridView.OptionsMenu.EnableColumnMenu = False
        Me.MSGridView.OptionsView.ShowGroupPanel = False
        '
        'colServiceDefinitionID
        '
        Me.colServiceDefinitionID.AppearanceCell.Options.UseTextOptions = True
        Me.colServiceDefinitionID.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colServiceDefinitionID.Caption = "Service Definition ID"
        Me.colServiceDefinitionID.FieldName = "ServiceDefinitionID"
        Me.colServiceDefinitionID.Name = "colServiceDefinitionID"
        Me.colServiceDefinitionID.OptionsColumn.AllowEdit = False
        Me.colServiceDefinitionID.OptionsColumn.ReadOnly = True
        '
        'colServiceDefinitionGUID
        '
        Me.colServiceDefinitionGUID.AppearanceCell.Options.UseTextOptions = True
        Me.colServiceDefinitionGUID.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colServiceDefinitionGUID.Caption = "Service Definition GUID"
        Me.colServiceDefinitionGUID.FieldName = "ServiceDefinitionGUID"
        Me.colServiceDefinitionGUID.Name = "colServiceDefinitionGUID"
        Me.colServiceDefinitionGUID.OptionsColumn.AllowEdit = False
        Me.colServiceDefinitionGUID.OptionsColumn.ReadOnly = True
        '
        'colSKU
        '
        Me.colSKU.AppearanceCell.Options.UseTextOptions = True
        Me.colSKU.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colSKU.Caption = "SKU"
        Me.colSKU.FieldName = "SKU"
        Me.colSKU.Name = "colSKU"
        Me.colSKU.OptionsColumn.AllowEdit = False
        Me.colSKU.OptionsColumn.ReadOnly = True
        Me.colSKU.Visible = True
        Me.colSKU.VisibleIndex = 0
        '
        'colServiceName
        '
        Me.colServiceName.AppearanceCell.Options.UseTextOptions = True
        Me.colServiceName.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colServiceName.Caption = "Name"
        Me.colServiceName.FieldName = "Name"
        Me.colServiceName.Name = "colServiceName"
        Me.colServiceName.OptionsColumn.AllowEdit = False
        Me.colServiceName.OptionsColumn.ReadOnly = True
        Me.colServiceName.Visible = True
        Me.colServiceName.VisibleIndex = 1
        '
        'colTypeName
        '
        Me.colTypeName.AppearanceCell.Options.UseTextOptions = True
        Me.colTypeName.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colTypeName.Caption = "Type"
        Me.colTypeName.FieldName = "TypeName"
        Me.colTypeName.Name = "colTypeName"
        Me.colTypeName.OptionsColumn.AllowEdit = False
        Me.colTypeName.OptionsColumn.ReadOnly = True
        Me.colTypeName.Visible = True
        Me.colTypeName.VisibleIndex = 4
        '
        'colCount
        '
        Me.colCount.AppearanceCell.Options.UseTextOptions = True
        Me.colCount.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colCount.Caption = "Assigned"
        Me.colCount.FieldName = "Count"
        Me.colCount.Name = "colCount"
        Me.colCount.OptionsColumn.AllowEdit = False
        Me.colCount.OptionsColumn.ReadOnly = True
        Me.colCount.Visible = True
        Me.colCount.VisibleIndex = 3
        '
        'colDescription
        '
        Me.colDescription.AppearanceCell.Options.UseTextOptions = True
        Me.colDescription.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colDescription.FieldName = "Description"
        Me.colDescription.Name = "colDescription"
        Me.colDescription.OptionsColumn.AllowEdit = False
        Me.colDescription.OptionsColumn.ReadOnly = True
        Me.colDescription.Visible = True
        Me.colDescription.VisibleIndex = 2
        '
        'colType
        '
        Me.colType.AppearanceCell.Options.UseTextOptions = True
        Me.colType.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colType.FieldName = "Type"
        Me.colType.Name = "colType"
        Me.colType.OptionsColumn.AllowEdit = False
        Me.colType.OptionsColumn.ReadOnly = True
        '
        'colServiceKey
        '
        Me.colServiceKey.AppearanceCell.Options.UseTextOptions = True
        Me.colServiceKey.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colServiceKey.Caption = " Service Key"
        Me.colServiceKey.FieldName = "ServiceKey"
        Me.colServiceKey.Name = "colServiceKey"
        Me.colServiceKey.OptionsColumn.AllowEdit = False
        Me.colServiceKey.OptionsColumn.ReadOnly = True
        '
        'LocServicesGridView
        '
        Me.LocServicesGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colServiceDefinitionID1, Me.colServiceDefinitionGUID1, Me.colSKU1, Me.colServiceName1, Me.colDescription1, Me.colType1, Me.colTypeName1, Me.colCount1})
        Me.LocServicesGridView.GridControl = Me.LSGridControl
        Me.LocServicesGridView.Name = "LocServicesGridView"
        Me.LocServicesGridView.OptionsCustomization.AllowFilter = False
        Me.LocServicesGridView.OptionsCustomization.AllowGroup = False
        Me.LocServicesGridView.OptionsMenu.EnableColumnMenu = False
        Me.LocServicesGridView.OptionsView.ShowGroupPanel = False
        '
        'colServiceDefinitionID1
        '
        Me.colServiceDefinitionID1.AppearanceCell.Options.UseTextOptions = True
        Me.colServiceDefinitionID1.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colServiceDefinitionID1.FieldName = "ServiceDefinitionID"
        Me.colServiceDefinitionID1.Name = "colServiceDefinitionID1"
        Me.colServiceDefinitionID1.OptionsColumn.AllowEdit = False
        Me.colServiceDefinitionID1.OptionsColumn.ReadOnly = True
        '
        'colServiceDefinitionGUID1
        '
        Me.colServiceDefinitionGUID1.AppearanceCell.Options.UseTextOptions = True
        Me.colServiceDefinitionGUID1.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colServiceDefinitionGUID1.FieldName = "ServiceDefinitionGUID"
        Me.colServiceDefinitionGUID1.Name = "colServiceDefinitionGUID1"
        Me.colServiceDefinitionGUID1.OptionsColumn.AllowEdit = False
        Me.colServiceDefinitionGUID1.OptionsColumn.ReadOnly = True
        '
        'colSKU1
        '
        Me.colSKU1.AppearanceCell.Options.UseTextOptions = True
        Me.colSKU1.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colSKU1.Caption = "SKU"
        Me.colSKU1.FieldName = "SKU"
        Me.colSKU1.Name = "colSKU1"
        Me.colSKU1.OptionsColumn.AllowEdit = False
        Me.colSKU1.OptionsColumn.ReadOnly = True
        Me.colSKU1.Visible = True
        Me.colSKU1.VisibleIndex = 0
        '
        'colServiceName1
        '
        Me.colServiceName1.AppearanceCell.Options.UseTextOptions = True
        Me.colServiceName1.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colServiceName1.Caption = "Name"
        Me.colServiceName1.FieldName = "ServiceName"
        Me.colServiceName1.Name = "colServiceName1"
        Me.colServiceName1.OptionsColumn.AllowEdit = False
        Me.colServiceName1.OptionsColumn.ReadOnly = True
        Me.colServiceName1.Visible = True
        Me.colServiceName1.VisibleIndex = 1
        '
        'colDescription1
        '
        Me.colDescription1.AppearanceCell.Options.UseTextOptions = True
        Me.colDescription1.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colDescription1.Caption = "Description"
        Me.colDescription1.FieldName = "Description"
        Me.colDescription1.Name = "colDescription1"
        Me.colDescription1.OptionsColumn.AllowEdit = False
        Me.colDescription1.OptionsColumn.ReadOnly = True
        Me.colDescription1.Visible = True
        Me.colDescription1.VisibleIndex = 2
        '
        'colType1
        '
        Me.colType1.AppearanceCell.Options.UseTextOptions = True
        Me.colType1.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colType1.FieldName = "Type"
        Me.colType1.Name = "colType1"
        Me.colType1.OptionsColumn.AllowEdit = False
        Me.colType1.OptionsColumn.ReadOnly = True
        '
        'colTypeName1
        '
        Me.colTypeName1.AppearanceCell.Options.UseTextOptions = True
        Me.colTypeName1.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colTypeName1.Caption = "Type"
        Me.colTypeName1.FieldName = "TypeName"
        Me.colTypeName1.Name = "colTypeName1"
        Me.colTypeName1.OptionsColumn.AllowEdit = False
        Me.colTypeName1.OptionsColumn.ReadOnly = True
        Me.colTypeName1.Visible = True
        Me.colTypeName1.VisibleIndex = 3
        '
        'colCount1
        '
        Me.colCount1.AppearanceCell.Options.UseTextOptions = True
        Me.colCount1.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colCount1.Caption = "Assigned"
        Me.colCount1.FieldName = "Count"
        Me.colCount1.Name = "colCount1"
        Me.colCount1.OptionsColumn.AllowEdit = False
        Me.colCount1.OptionsColumn.ReadOnly = True
        Me.colCount1.Visible = True
        Me.colCount1.VisibleIndex = 4
        '
        'LSGridControl
        '
        Me.LSGridControl.DataSource = Me.MasterLocationBindingSource
        Me.LSGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        GridLevelNode5.LevelTemplate = Me.LocServicesGridView
        GridLevelNode5.RelationName = "Services"
        Me.LSGridControl.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode5})
        Me.LSGridControl.Location = New System.Drawing.Point(0, 0)
        Me.LSGridControl.LookAndFeel.SkinName = "Sharp"
        Me.LSGridControl.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LSGridControl.MainView = Me.LSGridView
        Me.LSGridControl.Name = "LSGridControl"
        Me.LSGridControl.Size = New System.Drawing.Size(1146, 547)
        Me.LSGridControl.TabIndex = 1
        Me.LSGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.LSGridView, Me.LocServicesGridView})
        '
        'MasterLocationBindingSource
        '
        Me.MasterLocationBindingSource.DataSource = GetType(MireVia.MasterLocation)
        '
        'LSGridView
        '
        Me.LSGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colLocationID1, Me.colLocationName1})
        Me.LSGridView.GridControl = Me.LSGridControl
        Me.LSGridView.Name = "LSGridView"
        Me.LSGridView.OptionsCustomization.AllowColumnMoving = False
        Me.LSGridView.OptionsCustomization.AllowFilter = False
        Me.LSGridView.OptionsCustomization.AllowGroup = False
        Me.LSGridView.OptionsDetail.ShowDetailTabs = False
        Me.LSGridView.OptionsMenu.EnableColumnMenu = False
        Me.LSGridView.OptionsView.ShowGroupPanel = False
        '
        'colLocationID1
        '
        Me.colLocationID1.AppearanceCell.Options.UseTextOptions = True
        Me.colLocationID1.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colLocationID1.FieldName = "LocationID"
        Me.colLocationID1.Name = "colLocationID1"
        Me.colLocationID1.OptionsColumn.AllowEdit = False
        Me.colLocationID1.OptionsColumn.ReadOnly = True
        Me.colLocationID1.Visible = True
        Me.colLocationID1.VisibleIndex = 0
        '
        'colLocationName1
        '
        Me.colLocationName1.AppearanceCell.Options.UseTextOptions = True
        Me.colLocationName1.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colLocationName1.FieldName = "LocationName"
        Me.colLocationName1.Name = "colLocationName1"
        Me.colLocationName1.OptionsColumn.AllowEdit = False
        Me.colLocationName1.OptionsColumn.ReadOnly = True
        Me.colLocationName1.Visible = True
        Me.colLocationName1.VisibleIndex = 1
        '
        'UCServiceGridView
        '
        Me.UCServiceGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colServiceDefinitionID2, Me.colServiceDefinitionGUID2, Me.colSKU2, Me.colServiceName2, Me.colDescription2, Me.colType2, Me.colTypeName2, Me.colCount2})
        Me.UCServiceGridView.GridControl = Me.UCGridControl
        Me.UCServiceGridView.Name = "UCServiceGridView"
        Me.UCServiceGridView.OptionsCustomization.AllowFilter = False
        Me.UCServiceGridView.OptionsCustomization.AllowGroup = False
        Me.UCServiceGridView.OptionsMenu.EnableColumnMenu = False
        Me.UCServiceGridView.OptionsView.ShowGroupPanel = False
        '
        'colServiceDefinitionID2
        '
        Me.colServiceDefinitionID2.AppearanceCell.Options.UseTextOptions = True
        Me.colServiceDefinitionID2.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colServiceDefinitionID2.FieldName = "ServiceDefinitionID"
        Me.colServiceDefinitionID2.Name = "colServiceDefinitionID2"
        Me.colServiceDefinitionID2.OptionsColumn.AllowEdit = False
        Me.colServiceDefinitionID2.OptionsColumn.ReadOnly = True
        '
        'colServiceDefinitionGUID2
        '
        Me.colServiceDefinitionGUID2.AppearanceCell.Options.UseTextOptions = True
        Me.colServiceDefinitionGUID2.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colServiceDefinitionGUID2.FieldName = "ServiceDefinitionGUID"
        Me.colServiceDefinitionGUID2.Name = "colServiceDefinitionGUID2"
        Me.colServiceDefinitionGUID2.OptionsColumn.AllowEdit = False
        Me.colServiceDefinitionGUID2.OptionsColumn.ReadOnly = True
        '
        'colSKU2
        '
        Me.colSKU2.AppearanceCell.Options.UseTextOptions = True
        Me.colSKU2.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colSKU2.Caption = "SKU"
        Me.colSKU2.FieldName = "SKU"
        Me.colSKU2.Name = "colSKU2"
        Me.colSKU2.OptionsColumn.AllowEdit = False
        Me.colSKU2.OptionsColumn.ReadOnly = True
        Me.colSKU2.Visible = True
        Me.colSKU2.VisibleIndex = 0
        '
        'colServiceName2
        '
        Me.colServiceName2.AppearanceCell.Options.UseTextOptions = True
        Me.colServiceName2.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colServiceName2.Caption = "Name"
        Me.colServiceName2.FieldName = "ServiceName"
        Me.colServiceName2.Name = "colServiceName2"
        Me.colServiceName2.OptionsColumn.AllowEdit = False
        Me.colServiceName2.OptionsColumn.ReadOnly = True
        Me.colServiceName2.Visible = True
        Me.colServiceName2.VisibleIndex = 1
        '
        'colDescription2
        '
        Me.colDescription2.AppearanceCell.Options.UseTextOptions = True
        Me.colDescription2.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colDescription2.Caption = "Description"
        Me.colDescription2.FieldName = "Description"
        Me.colDescription2.Name = "colDescription2"
        Me.colDescription2.OptionsColumn.AllowEdit = False
        Me.colDescription2.OptionsColumn.ReadOnly = True
        Me.colDescription2.Visible = True
        Me.colDescription2.VisibleIndex = 2
        '
        'colType2
        '
        Me.colType2.AppearanceCell.Options.UseTextOptions = True
        Me.colType2.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colType2.FieldName = "Type"
        Me.colType2.Name = "colType2"
        Me.colType2.OptionsColumn.AllowEdit = False
        Me.colType2.OptionsColumn.ReadOnly = True
        '
        'colTypeName2
        '
        Me.colTypeName2.AppearanceCell.Options.UseTextOptions = True
        Me.colTypeName2.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colTypeName2.Caption = "Type"
        Me.colTypeName2.FieldName = "TypeName"
        Me.colTypeName2.Name = "colTypeName2"
        Me.colTypeName2.OptionsColumn.AllowEdit = False
        Me.colTypeName2.OptionsColumn.ReadOnly = True
        Me.colTypeName2.Visible = True
        Me.colTypeName2.VisibleIndex = 3
        '
        'colCount2
        '
        Me.colCount2.AppearanceCell.Options.UseTextOptions = True
        Me.colCount2.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colCount2.Caption = "Quantity"
        Me.colCount2.FieldName = "Count"
        Me.colCount2.Name = "colCount2"
        Me.colCount2.OptionsColumn.AllowEdit = False
        Me.colCount2.OptionsColumn.ReadOnly = True
        Me.colCount2.Visible = True
        Me.colCount2.VisibleIndex = 4
        '
        'UCGridControl
        '
        Me.UCGridControl.DataSource = Me.MasterContactBindingSource
        Me.UCGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        GridLevelNode6.LevelTemplate = Me.UCServiceGridView
        GridLevelNode6.RelationName = "Services"
        Me.UCGridControl.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode6})
        Me.UCGridControl.Location = New System.Drawing.Point(0, 0)
        Me.UCGridControl.LookAndFeel.SkinName = "Sharp"
        Me.UCGridControl.LookAndFeel.UseDefaultLookAndFeel = False
        Me.UCGridControl.MainView = Me.UCGridView
        Me.UCGridControl.Name = "UCGridControl"
        Me.UCGridControl.Size = New System.Drawing.Size(1146, 547)
        Me.UCGridControl.TabIndex = 0
        Me.UCGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.UCGridView, Me.UCServiceGridView})
        '
        'MasterContactBindingSource
        '
        Me.MasterContactBindingSource.DataSource = GetType(MireVia.MasterContact)
        '
        'UCGridView
        '
        Me.UCGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colContactID1, Me.colFirstName1, Me.colLastName1, Me.colEmail})
        Me.UCGridView.GridControl = Me.UCGridControl
        Me.UCGridView.Name = "UCGridView"
        Me.UCGridView.OptionsCustomization.AllowColumnMoving = False
        Me.UCGridView.OptionsCustomization.AllowFilter = False
        Me.UCGridView.OptionsCustomization.AllowGroup = False
        Me.UCGridView.OptionsDetail.ShowDetailTabs = False
        Me.UCGridView.OptionsMenu.EnableColumnMenu = False
        Me.UCGridView.OptionsView.ShowGroupPanel = False
        '
        'colContactID1
        '
        Me.colContactID1.AppearanceCell.Options.UseTextOptions = True
        Me.colContactID1.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colContactID1.FieldName = "ContactID"
        Me.colContactID1.Name = "colContactID1"
        Me.colContactID1.OptionsColumn.AllowEdit = False
        Me.colContactID1.OptionsColumn.ReadOnly = True
        Me.colContactID1.Visible = True
        Me.colContactID1.VisibleIndex = 0
        '
        'colFirstName1
        '
        Me.colFirstName1.AppearanceCell.Options.UseTextOptions = True
        Me.colFirstName1.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colFirstName1.FieldName = "FirstName"
        Me.colFirstName1.Name = "colFirstName1"
        Me.colFirstName1.OptionsColumn.AllowEdit = False
        Me.colFirstName1.OptionsColumn.ReadOnly = True
        Me.colFirstName1.Visible = True
        Me.colFirstName1.VisibleIndex = 1
        '
        'colLastName1
        '
        Me.colLastName1.AppearanceCell.Options.UseTextOptions = True
        Me.colLastName1.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colLastName1.FieldName = "LastName"
        Me.colLastName1.Name = "colLastName1"
        Me.colLastName1.OptionsColumn.AllowEdit = False
        Me.colLastName1.OptionsColumn.ReadOnly = True
        Me.colLastName1.Visible = True
        Me.colLastName1.VisibleIndex = 2
        '
        'colEmail
        '
        Me.colEmail.AppearanceCell.Options.UseTextOptions = True
        Me.colEmail.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colEmail.FieldName = "Email"
        Me.colEmail.Name = "colEmail"
        Me.colEmail.OptionsColumn.AllowEdit = False
        Me.colEmail.OptionsColumn.ReadOnly = True
        Me.colEmail.Visible = True
        Me.colEmail.VisibleIndex = 3
        '
        'OptionBar
        '
        Me.OptionBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptionBar.Location = New System.Drawing.Point(0, 0)
        Me.OptionBar.MaximumSize = New System.Drawing.Size(0, 32)
        Me.OptionBar.MinimumSize = New System.Drawing.Size(745, 32)
        Me.OptionBar.Name = "OptionBar"
        Me.OptionBar.Size = New System.Drawing.Size(1152, 32)
        Me.OptionBar.TabIndex = 2
        Me.OptionBar.View = MireVia.ManagedServiceBar.ListType.ManagedService
        '
        'ClientMSTabControl
        '
        Me.ClientMSTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ClientMSTabControl.Location = New System.Drawing.Point(0, 32)
        Me.ClientMSTabControl.Name = "ClientMSTabControl"
        Me.ClientMSTabControl.SelectedTabPage = Me.XtraTabServices
        Me.ClientMSTabControl.Size = New System.Drawing.Size(1152, 575)
        Me.ClientMSTabControl.TabIndex = 3
        Me.ClientMSTabControl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabServices, Me.XtraTabUserCentric, Me.XtraTabLocations})
        '
        'XtraTabServices
        '
        Me.XtraTabServices.Controls.Add(Me.MSGridControl)
        Me.XtraTabServices.Name = "XtraTabServices"
        Me.XtraTabServices.Size = New System.Drawing.Size(1146, 547)
        Me.XtraTabServices.Text = "Managed Services"
        '
        'XtraTabUserCentric
        '
        Me.XtraTabUserCentric.Controls.Add(Me.UCGridControl)
        Me.XtraTabUserCentric.Name = "XtraTabUserCentric"
        Me.XtraTabUserCentric.Size = New System.Drawing.Size(1146, 547)
        Me.XtraTabUserCentric.Text = "User-Centric"
        '
        'XtraTabLocations
        '
        Me.XtraTabLocations.Controls.Add(Me.LSGridControl)
        Me.XtraTabLocations.Name = "XtraTabLocations"
        Me.XtraTabLocations.Size = New System.Drawing.Size(1146, 547)
        Me.XtraTabLocations.Text = "Locations"
        '
        'ClientManagedServicesControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ClientMSTabControl)
        Me.Controls.Add(Me.OptionBar)
        Me.MinimumSize = New System.Drawing.Size(750, 400)
        Me.Name = "ClientManagedServicesControl"
        Me.Size = New System.Drawing.Size(1152, 607)
        Me.Controls.SetChildIndex(Me.OptionBar, 0)
        Me.Controls.SetChildIndex(Me.ClientMSTabControl, 0)
        CType(Me.LocationGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MasterServiceBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComputerGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NetworkDeviceGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContactGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LocServicesGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LSGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MasterLocationBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LSGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UCServiceGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UCGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MasterContactBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UCGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientMSTabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientMSTabControl.ResumeLayout(False)
        Me.XtraTabServices.ResumeLayout(False)
        Me.XtraTabUserCentric.ResumeLayout(False)
        Me.XtraTabLocations.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MSGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents ComputerGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents MSGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents ContactGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LocationGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents NetworkDeviceGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents MasterServiceBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents colServiceDefinitionID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colServiceDefinitionGUID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSKU As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colServiceName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDescription As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCount As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTypeName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colServiceKey As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colComputerID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colComputerName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colComputerGroupID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colComputerGroupName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLocationID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLocationName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLocationCount As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNetworkDeviceID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNetworkDeviceName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNetworkDeviceGroupID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNetworkDeviceGroupName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colContactID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFirstName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colContactGroupID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGroupName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents OptionBar As MireVia.ManagedServiceBar
    Friend WithEvents ClientMSTabControl As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabServices As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabUserCentric As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabLocations As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LSGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents LSGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents MasterLocationBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents LocServicesGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colServiceDefinitionID1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colServiceDefinitionGUID1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSKU1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colServiceName1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDescription1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCount1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colType1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTypeName1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLocationID1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLocationName1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents UCGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents MasterContactBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents UCGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colContactID1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFirstName1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastName1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colEmail As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents UCServiceGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colServiceDefinitionID2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colServiceDefinitionGUID2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSKU2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colServiceName2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDescription2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colType2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTypeName2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCount2 As DevExpress.XtraGrid.Columns.GridColumn
End Class
