Option Explicit On
Option Strict On
Imports System.Text

Public Class frmProbeControlCenter
    ''' <summary>
    ''' These are Shared fields, so every open instance of this form sees one cache. A refresh in
    ''' one window replaces dsProbeData for all of them.
    ''' </summary>
    Public Shared dtMIBTable As System.Data.DataTable = Nothing ' A table filled with MIBs defined in the server.
    Public Shared currentDBObject As db = objdbfrm
    Public Shared dsProbeData As System.Data.DataSet = Nothing
    'A dataset that acts as an uber-cache of all probe detection templates, collection templates, and known devices.
    Public Shared imgDeviceImageList As ImageList = Nothing
    ' The list of images to be used for the device library.

    Public objDB As db = objdbfrm
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Procedure:      frmProbeControlCenter
    '
    '   Purpose:        Constructor, which hooks up the events of the template user controls.
    '   
    '   Arguments:      None
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHandler ucDTLibraryDetection.ChangesPending, AddressOf ucDTLibraryDetection_ChangesPending
        ' These are wired here, not with Handles, so each control's events reach the handler for
        ' its own tab. The inventory control raises only ChangesFinished, which carries the saved
        ' device's Id.
        AddHandler ucDTLibraryDetection.ChangesFinished, AddressOf ucDTLibraryDetection_ChangesFinished
        AddHandler ucDTDetectionTemplates.ChangesPending, AddressOf ucDTDetectionTemplates_ChangesPending
        AddHandler ucDTDetectionTemplates.ChangesFinished, AddressOf ucDTDetectionTemplates_ChangesFinished
        AddHandler ucCTLibraryCollection.ChangesPending, AddressOf ucCTLibraryCollection_ChangesPending
        AddHandler ucCTLibraryCollection.ChangesFinished, AddressOf ucCTLibraryCollection_ChangesFinished
        AddHandler ucCTCollectionTemplates.ChangesPending, AddressOf ucCTCollectionTemplates_ChangesPending
        AddHandler ucCTCollectionTemplates.ChangesFinished, AddressOf ucCTCollectionTemplates_ChangesFinished
        AddHandler ucDILibraryInventory.ChangesFinished, AddressOf ucDeviceInformation_ChangesFinished
    End Sub
    Sub New(ByVal formPosition As Point)
        ' This call is required by the Windows Form Designer.
        Call Me.New()
        ' Centres the form on formPosition using its current size. For example, an 800×600 form
        ' centred on (500, 400) lands at (100, 100). StartPosition is Manual, so this location is
        ' kept.
        SetDesktopLocation(formPosition.X - CInt(Me.Width / 2), formPosition.Y - CInt(Me.Height / 2))
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Procedure:      frmNetDevice_Load
    '
    '   Purpose:        Restores the form's last position and loads the device data.
    '   
    '   Arguments:      sender As Object                    Standard inbound arguments from Windows, not used
    '                   e As EventArgs                      Standard inbound arguments from Windows, not used
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub frmNetDevice_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This runs after any position set by the Point constructor, so stored bounds win when
        ' they exist.
        Call Settings.getObjectBounds(Me)   'move this screen to where the user last used it
        RefreshDeviceData()
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Procedure:      RefreshDeviceData
    '
    '   Purpose:        (Re)fills the TreeView and datasets with the current data.
    '   
    '   Arguments:      None
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub RefreshDeviceData()
        Try
            ' Both the items and the groups are cleared. The path builders only ever add groups,
            ' so stale groups would pile up on every refresh.
            lvLibraryDetectionPath.Items.Clear()
            lvLibraryDetectionPath.Groups.Clear()
            lvLibraryCollectionPath.Items.Clear()
            lvLibraryCollectionPath.Groups.Clear()
            ucDTLibraryDetection.ClearDetectionTemplate()
            ucDTDetectionTemplates.ClearDetectionTemplate()
            ucCTLibraryCollection.ClearCollectionTemplate()
            ucCTCollectionTemplates.ClearCollectionTemplate()
            ucDILibraryInventory.ClearFields()
            ' The old dataset is disposed but left assigned, so handlers firing before the worker
            ' completes still find tables by name.
            If dsProbeData IsNot Nothing Then dsProbeData.Dispose()

            ' The tabs stay disabled and the wait cursor stays on until
            ' bgwGetData_RunWorkerCompleted. This stops edits against the old dataset while the
            ' new one loads.
            tcMainTabs.Enabled = False
            Cursor = Cursors.WaitCursor
            dtMIBTable = g_GlobalMIBDataTable
            ' Database reads happen on the worker thread; the controls are filled in
            ' RunWorkerCompleted back on the UI thread.
            bgwGetData.RunWorkerAsync()
        Catch ex As Exception
            Call LogEvent("Error at 'frmProbeControlCenter.vb -> RefreshDeviceData'.  Message: " & ex.Message)
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Function:       GetDatabaseData
    '
    '   Purpose:        Retrieves all of the necessary probe data from the database; this includes
    '                   the known device library, detection and collection templates as well
    '                   as their respective rules.
    '   
    '   Arguments:      None
    '   Return:         Dataset containing all of the probe data.
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function GetDatabaseData() As DataSet
        Dim pDataTable As DataSet = Nothing
        Dim pProbeData As New DataSet("ProbeData")
        Dim pNewRow As DataRow
        ' Runs on the BackgroundWorker thread (see bgwGetData_DoWork), so it touches only the
        ' database and the new DataSet, never the form's controls.
        Try
            Dim strSQL As String = "SELECT * FROM devicelibrary ORDER BY DeviceName ASC"
            pDataTable = currentDBObject.ExecuteDataTable(strSQL)
            pProbeData.Tables.Add(pDataTable.Tables(0).Copy)
            ' Tables are renamed by position, so each Add must stay directly before its TableName
            ' line and in this order. Every other method looks tables up by these names.
            pProbeData.Tables(0).TableName = "DeviceLibrary" 'Rename the table so we can refer to it below.
            pDataTable.Dispose()
            strSQL = "SELECT * FROM probedetectiontemplates ORDER BY TemplateName ASC"
            pDataTable = currentDBObject.ExecuteDataTable(strSQL)
            pProbeData.Tables.Add(pDataTable.Tables(0).Copy)
            pProbeData.Tables(1).TableName = "ProbeDetectionTemplates"
            pDataTable.Dispose()
            strSQL = "SELECT * FROM probedetectionrules ORDER BY RuleName ASC"
            pDataTable = currentDBObject.ExecuteDataTable(strSQL)
            pProbeData.Tables.Add(pDataTable.Tables(0).Copy)
            pProbeData.Tables(2).TableName = "ProbeDetectionRules"
            pDataTable.Dispose()
            strSQL = "SELECT * FROM probecollectiontemplates ORDER BY TemplateName ASC"
            pDataTable = currentDBObject.ExecuteDataTable(strSQL)
            pProbeData.Tables.Add(pDataTable.Tables(0).Copy)
            pProbeData.Tables(3).TableName = "ProbeCollectionTemplates"
            pDataTable.Dispose()
            strSQL = "SELECT * FROM probecollectionrules ORDER BY GetName ASC"
            pDataTable = currentDBObject.ExecuteDataTable(strSQL)
            pProbeData.Tables.Add(pDataTable.Tables(0).Copy)
            pProbeData.Tables(4).TableName = "ProbeCollectionRules"
            pDataTable.Dispose()
            strSQL = "SELECT * FROM lookupiananumbers WHERE Name <> '' ORDER BY Name ASC"
            pDataTable = currentDBObject.ExecuteDataTable(strSQL)
            pProbeData.Tables.Add(pDataTable.Tables(0).Copy)
            pProbeData.Tables(5).TableName = "Manufacturers"
            ' A blank first row gives any list bound to Manufacturers an empty choice. The query
            ' itself excludes manufacturers with an empty Name, so this row is the only blank one.
            pProbeData.Tables(5).Rows.InsertAt(pProbeData.Tables(5).NewRow, 0)

            strSQL = "SELECT * FROM lookupdevicecode"
            pDataTable = currentDBObject.ExecuteDataTable(strSQL)
            pProbeData.Tables.Add(pDataTable.Tables(0).Copy)
            pProbeData.Tables(6).TableName = "DeviceCodes"

            ' After both inserts the order is: blank row, then the "-1" / "<No Device Type>" row,
            ' then the database rows.
            pNewRow = pProbeData.Tables(6).NewRow
            pNewRow("DeviceCode") = "-1"
            pNewRow("DeviceType") = "<No Device Type>"
            pProbeData.Tables(6).Rows.InsertAt(pNewRow, 0)
            ' This is actually useless, as the device code is just the ID, but we need it to have a null item in the datalist
            ' to allow for no device type.
            pProbeData.Tables(6).Rows.InsertAt(pProbeData.Tables(6).NewRow, 0)

            ' Lists every table whose name starts with "probecustom" in that schema. DISTINCT is
            ' needed because information_schema.columns holds one row per column, not per table.
            strSQL = "SELECT DISTINCT table_name FROM information_schema.columns WHERE table_schema = 'evvalin' AND table_name LIKE 'probecustom%'"
            pDataTable = currentDBObject.ExecuteDataTable(strSQL)
            pProbeData.Tables.Add(pDataTable.Tables(0).Copy)
            pProbeData.Tables(7).TableName = "CustomProbeTables"
            ' As with Manufacturers, the blank first row lets a bound list show no custom table
            ' selected.
            pProbeData.Tables(7).Rows.InsertAt(pProbeData.Tables(7).NewRow, 0)
        Catch ex As Exception
            Call LogEvent("Error at 'frmProbeControlCenter.vb -> GetDatabaseData'.  Message: " & ex.Message)
        Finally
            ' The earlier tables were already disposed after copying. This covers the DataSet
            ' still held when the method finishes or fails partway.
            If pDataTable IsNot Nothing Then pDataTable.Dispose()
        End Try
        ' On a failure the dataset is still returned, holding only the tables loaded before the
        ' error. Callers that look up a missing table by name will fail and log.
        Return pProbeData
    End Function
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Procedure:      FillKnownDevicesTreeView
    '
    '   Purpose:        Fills the tree with the available devices hierarchially by parent GUID.
    '                   
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub FillKnownDevicesTreeView()
        Try
            tvLibraryKnownDevices.Nodes.Clear()
            Dim tnDiscoveredDevices As New TreeNode("Discovered Device")
            tnDiscoveredDevices.Tag = "0"
            For Each drDevice As DataRow In dsProbeData.Tables("DeviceLibrary").Rows
                ' The device row with this fixed GUID becomes the root node. If no such row
                ' exists, the root keeps the text "Discovered Device" and Tag "0", and the tree is
                ' still built from rows whose ParentGuid is this GUID.
                If drDevice("GUID").ToString.ToLower.Trim = "bdb865d9-2d57-11e0-9cb5-ba61b8772d7c" Then
                    tnDiscoveredDevices.Tag = drDevice("Id").ToString
                    tnDiscoveredDevices.Text = drDevice("DeviceName").ToString
                    Exit For
                End If
            Next
            ' Children are found by ParentGuid matching the fixed GUID exactly as written here, in
            ' lower case. The root lookup above lowercases and trims, but this child match does
            ' not.
            tvLibraryKnownDevices.Nodes.Add(FillKnownDeviceTreeRecursively(tnDiscoveredDevices, "bdb865d9-2d57-11e0-9cb5-ba61b8772d7c"))
            tnDiscoveredDevices.Expand()

            ' Expands the root and two levels below it; deeper levels stay collapsed.
            For Each tnChildNode As TreeNode In tnDiscoveredDevices.Nodes
                tnChildNode.Expand()
                For Each tnGrandchildNode As TreeNode In tnChildNode.Nodes
                    tnGrandchildNode.Expand()
                Next
            Next
        Catch ex As Exception
            Call LogEvent("Error at 'frmProbeControlCenter.vb -> FillKnownDevicesTreeView'.  Message: " & ex.Message)
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Function:       FillKnownDeviceTreeRecursively
    '
    '   Purpose:        Adds child nodes to the parent node based upon the parent GUID given.
    '   
    '   Arguments:      parentNode As TreeNode               the parent node to be added to
    '                   parentGUID As String                the GUID of the parent device
    '   Return:         the parent node with its children added
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function FillKnownDeviceTreeRecursively(ByRef parentNode As TreeNode, ByVal parentGUID As String) As TreeNode
        Dim tnChildNode As TreeNode
        Dim drChildDevice As DataRow

        ' Depth-first. Each child's own GUID becomes the parent key for the next level, so
        ' ParentGuid links must form a tree; a cycle would recurse until the stack overflows.
        ' Sibling order follows the DeviceName sort from the query.
        For Each drChildDevice In dsProbeData.Tables("DeviceLibrary").Select(String.Format("ParentGuid='{0}'", parentGUID))
            tnChildNode = New TreeNode(drChildDevice("DeviceName").ToString)
            ' Node Tags hold the device Id column, not the GUID. Every caller that reads a Tag
            ' gets an Id.
            tnChildNode.Tag = drChildDevice("Id").ToString
            parentNode.Nodes.Add(FillKnownDeviceTreeRecursively(tnChildNode, drChildDevice("GUID").ToString))
        Next
        Return parentNode
    End Function
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Procedure:      SelectDeviceTreeNodeRecursively
    '
    '   Purpose:        From the given parent node, traverses the node tree recursively until 
    '                   the given device ID is found and selected.
    '                   
    '   Arguments:      pDeviceID As String         ID of the device to select
    '                   pNode As TreeNode           Node in which to traverse
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub SelectDeviceTreeNodeRecursively(ByVal pDeviceID As String, ByVal pCurrentNode As TreeNode)
        ' Keeps searching after a match. If the same Id appears on two nodes, the last one visited
        ' ends up selected. Every node must have a non-null Tag.
        If pCurrentNode.Tag.ToString = pDeviceID Then
            tvLibraryKnownDevices.SelectedNode = pCurrentNode
        Else
            For Each tnChildNode As TreeNode In pCurrentNode.Nodes
                SelectDeviceTreeNodeRecursively(pDeviceID, tnChildNode)
            Next
        End If
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Procedure:      FillDetectionTemplates
    '
    '   Purpose:        Fills the detection template listview with all of our templates as well as
    '                   their rules
    '                   
    '   Arguments:      None
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub FillDetectionTemplates()
        Try
            Dim lvsSave As ListViewState
            Dim strResultsIn As String
            Dim drTemplate As DataRow
            Dim lviNewItem As ListViewItem

            lvDetectionTemplates.Items.Clear()
            ' Menu items are cleared before the fill and re-added after it, so repeated fills do
            ' not stack duplicate entries.
            If lvDetectionTemplates.ContextMenu IsNot Nothing Then _
                lvDetectionTemplates.ContextMenu.MenuItems.Clear()
            ' PrepareListView and FinishListView must bracket the item loop; lvsSave carries state
            ' from one to the other.
            lvsSave = PrepareListView(lvDetectionTemplates)

            For Each drTemplate In dsProbeData.Tables("ProbeDetectionTemplates").Rows
                lviNewItem = lvDetectionTemplates.Items.Add(drTemplate("TemplateName").ToString)
                lviNewItem.Tag = drTemplate("Id").ToString

                ' An AppliesTo or ResultsIn GUID missing from the library shows as "<UNKNOWN>"
                ' rather than blank.
                strResultsIn = FindKnownDeviceByGuid(drTemplate("AppliesToGuid").ToString)
                lviNewItem.SubItems.Add(If(strResultsIn Is Nothing, "<UNKNOWN>", strResultsIn))
                strResultsIn = FindKnownDeviceByGuid(drTemplate("ResultsInGuid").ToString)
                lviNewItem.SubItems.Add(If(strResultsIn Is Nothing, "<UNKNOWN>", strResultsIn))
            Next

            FinishListView(lvsSave, True)
            If lvDetectionTemplates.ContextMenu IsNot Nothing Then
                With lvDetectionTemplates.ContextMenu
                    .MenuItems.Add("-")
                    .MenuItems.Add("Add Template", New EventHandler(AddressOf btnDetectionTemplateAdd_Click))
                    .MenuItems.Add("Remove Template", New EventHandler(AddressOf btnDetectionTemplateDelete_Click))
                End With
            End If
        Catch ex As Exception
            Call LogEvent("Error at 'frmProbeControlCenter.vb -> FillDetectionTemplates'.  Message: " & ex.Message)
        End Try
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Procedure:      FillCollectionTemplates
    '
    '   Purpose:        Fills the collection template listview with all of our templates as well as
    '                   their rules
    '                   
    '   Arguments:      None
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub FillCollectionTemplates()
        Try
            Dim lvsSave As ListViewState
            Dim lviNewItem As ListViewItem

            lvCollectionTemplates.Items.Clear()
            If lvCollectionTemplates.ContextMenu IsNot Nothing Then _
                lvCollectionTemplates.ContextMenu.MenuItems.Clear()
            lvsSave = PrepareListView(lvCollectionTemplates)

            ' Built from the control's templateList, not from dsProbeData, so unsaved templates
            ' added through btnCollectionTemplateAdd_Click also appear.
            For Each ctTemplate As collectionTemplate In ucCTCollectionTemplates.templateList
                lviNewItem = lvCollectionTemplates.Items.Add(ctTemplate.name)
                lviNewItem.Tag = ctTemplate.id
                lviNewItem.SubItems.Add(If(ctTemplate.isSub, "Yes", "No"))
                lviNewItem.SubItems.Add(If(ctTemplate.stopAtDevice, "Yes", "No"))
            Next
            FinishListView(lvsSave, True)
            If lvCollectionTemplates.ContextMenu IsNot Nothing Then
                With lvCollectionTemplates.ContextMenu
                    .MenuItems.Add("-")
                    .MenuItems.Add("Add Template", New EventHandler(AddressOf btnCollectionTemplateAdd_Click))
                    .MenuItems.Add("Remove Template", New EventHandler(AddressOf btnCollectionTemplateDelete_Click))
                End With
            End If
        Catch ex As Exception
            Call LogEvent("Error at 'frmProbeControlCenter.vb -> FillCollectionTemplates'.  Message: " & ex.Message)
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Procedure:      AddDeviceToDetectionPathListView
    '
    '   Purpose:        Given the current device ID, traverses up the knownDevice tree until 
    '                   reaching the top and adding all children detection templates of each device
    '                   to the listview, grouped by device path.
    '                   
    '   Arguments:      deviceID As String                  ID of the current device
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub AddDeviceToDetectionPathListView(ByVal deviceID As String)
        Dim drCurrentDevice As DataRow = Nothing
        Dim drParentDevice As DataRow = Nothing
        Try
            ' There is no Exit For, so if Ids repeat, the last matching row is used. The parent
            ' search below likewise takes the last GUID match.
            For Each drKnownDevice As DataRow In dsProbeData.Tables("DeviceLibrary").Rows
                If drKnownDevice("Id").ToString = deviceID Then drCurrentDevice = drKnownDevice
            Next

            If drCurrentDevice IsNot Nothing Then
                For Each drKnownDevice As DataRow In dsProbeData.Tables("DeviceLibrary").Rows
                    If drKnownDevice("GUID").ToString = drCurrentDevice("ParentGuid").ToString Then _
                        drParentDevice = drKnownDevice
                Next

                If drParentDevice IsNot Nothing Then
                    ' The recursion runs before this level adds its group, so groups appear
                    ' root-first. For example, selecting C in the chain A→B→C gives "A to B" and
                    ' then "B to C".
                    AddDeviceToDetectionPathListView(drParentDevice("Id").ToString)
                    Dim detectionGroup As New ListViewGroup(drParentDevice("DeviceName").ToString & " to " & drCurrentDevice("DeviceName").ToString)
                    lvLibraryDetectionPath.Groups.Add(detectionGroup)

                    Dim newItem As ListViewItem
                    For Each drDetectionTemplate As DataRow In dsProbeData.Tables("ProbeDetectionTemplates").Rows
                        ' Lists only templates that lead from this exact parent to this exact
                        ' child. A device with no parent row adds no group at all.
                        If String.Compare(drDetectionTemplate("AppliesToGuid").ToString, drParentDevice("GUID").ToString) = 0 _
                            AndAlso String.Compare(drDetectionTemplate("ResultsInGuid").ToString, drCurrentDevice("GUID").ToString) = 0 Then

                            newItem = New ListViewItem(drDetectionTemplate("TemplateName").ToString)
                            newItem.Group = detectionGroup
                            newItem.Tag = drDetectionTemplate("Id").ToString
                            lvLibraryDetectionPath.Items.Add(newItem)
                        End If
                    Next

                End If
            End If
        Catch ex As Exception
            Call LogEvent("Error at 'frmProbeControlCenter.vb -> AddDeviceToDetectionPathListView'.  Message: " & ex.Message)
        End Try
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Procedure:      AddDeviceToCollectionPathListView
    '
    '   Purpose:        Given the current device ID, traverses up the knownDevice tree until 
    '                   reaching the top and adding all collection templates of each device
    '                   to the listview, grouped by device.
    '                   
    '   Arguments:      deviceID As String                  ID of the current device
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub AddDeviceToCollectionPathListView(ByVal deviceID As String)
        Try
            Dim drCurrentDevice As DataRow = Nothing
            Dim drParentDevice As DataRow = Nothing
            For Each drKnownDevice As DataRow In dsProbeData.Tables("DeviceLibrary").Rows
                If drKnownDevice("Id").ToString = deviceID Then
                    drCurrentDevice = drKnownDevice
                    Exit For
                End If
            Next
            ' A device with an empty ParentGuid returns here before adding a group of its own.
            ' When walking up, the chain stops below it.
            If drCurrentDevice IsNot Nothing AndAlso drCurrentDevice("ParentGuid").ToString.Length = 0 Then
                Return
            End If

            ' At this point we have a current device, and we know it's not a root-level base device.
            For Each drKnownDevice As DataRow In dsProbeData.Tables("DeviceLibrary").Rows
                If drKnownDevice("GUID").ToString = drCurrentDevice("ParentGuid").ToString Then
                    drParentDevice = drKnownDevice
                    Exit For
                End If
            Next
            ' If ParentGuid is set but matches no row, the walk simply stops, and this device's
            ' own group is still added.
            If drParentDevice IsNot Nothing Then
                AddDeviceToCollectionPathListView(drParentDevice("Id").ToString)
            End If

            Dim collectionGroup As New ListViewGroup(drCurrentDevice("DeviceName").ToString & " Collection Template(s)")
            lvLibraryCollectionPath.Groups.Add(collectionGroup)

            Dim newItem As ListViewItem = Nothing
            Dim hasTemplates As Boolean = False

            For Each drCollectionTemplate As DataRow In dsProbeData.Tables("ProbeCollectionTemplates").Rows
                If String.Compare(drCollectionTemplate("DeviceGuid").ToString, drCurrentDevice("GUID").ToString) = 0 Then
                    newItem = New ListViewItem(drCollectionTemplate("TemplateName").ToString)
                    newItem.Group = collectionGroup
                    newItem.Tag = drCollectionTemplate("Id").ToString
                    lvLibraryCollectionPath.Items.Add(newItem)
                    hasTemplates = True
                End If
            Next

            ' The placeholder has a Nothing Tag. lvLibraryCollectionPath_SelectedIndexChanged
            ' treats that as "no template" and clears the editor.
            If Not hasTemplates Then
                newItem = New ListViewItem("<No Templates>")
                newItem.Group = collectionGroup
                newItem.Tag = Nothing
                lvLibraryCollectionPath.Items.Add(newItem)
            End If
        Catch ex As Exception
            Call LogEvent("Error at 'frmProbeControlCenter.vb -> AddDeviceToCollectionPathListView'.  Message: " & ex.Message)
        End Try
    End Sub


    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Function:       FindKnownDeviceByGuid
    '
    '   Purpose:        Given the GUID of a known device, return the name of that device.
    '                   
    '   Arguments:      pGUID As String                 GUID of the known device.
    '   
    '   Return:         Name of the device if found, else Nothing.
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function FindKnownDeviceByGuid(ByVal pGUID As String) As String
        For Each drKnownDevice As DataRow In dsProbeData.Tables("DeviceLibrary").Rows
            ' This is an exact, case-sensitive string match, unlike the lowercased root lookup in
            ' FillKnownDevicesTreeView. Callers show "<UNKNOWN>" for the Nothing result.
            If drKnownDevice("GUID").ToString = pGUID Then
                Return drKnownDevice("DeviceName").ToString
            End If
        Next
        Return Nothing
    End Function
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Function:       CreateNewListViewItem
    '
    '   Purpose:        Creates a new listview item with required values
    '                   
    '   Arguments:      itemText As String              text of the item
    '                   itemTag As Object               tag of the item
    '   Return:         newly created listview item
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Shared Function CreateNewListViewItem(ByVal itemText As String, ByVal itemTag As Object) As ListViewItem
        Dim newLVI As ListViewItem
        newLVI = New ListViewItem
        newLVI.Text = itemText
        newLVI.Tag = itemTag
        Return newLVI
    End Function
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Procedure:      SetDeviceImageList
    '
    '   Purpose:        Sets the static object's image list to the specified list.
    '                   
    '   Arguments:      imgList As ImageList                list to be copied into our device list
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub SetDeviceImageList(ByVal imgList As ImageList)
        ' This is a Shared field, so every instance uses the list last set here. The list itself
        ' is stored by reference, not copied.
        imgDeviceImageList = imgList
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          tsmiRefresh_Click
    '
    '   Purpose:        Rescans for all updated or added templates and refreshes the tree view
    '                   
    '   Arguments:      sender As object
    '                   e As eventargs
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub tsmiRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiRefresh.Click
        Try
            ' The same prompt logic appears in frmProbeControlCenter_FormClosing. Both must check
            ' the same five controls.
            If (ucDTLibraryDetection.HasDataChanged OrElse
                ucCTLibraryCollection.HasDataChanged OrElse
                ucDTDetectionTemplates.HasDataChanged OrElse
                ucCTCollectionTemplates.HasDataChanged OrElse
                ucDILibraryInventory.HasDataChanged) Then

                Select Case MessageBox.Show("There are pending template changes on at least one of the tabs." & vbCrLf & vbCrLf &
                                            "Click Yes to save all and continue, No to discard changes and continue, or Cancel.",
                                            "Save Changes?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    Case System.Windows.Forms.DialogResult.Yes
                        ' Attempt to save changes; if unable to, abort closing.
                        Dim saveSuccessful = True
                        If ucDTLibraryDetection.HasDataChanged Then
                            ' Saves go in a fixed order and stop at the first failure. Later
                            ' controls are not attempted, and the refresh is abandoned so nothing
                            ' unsaved is lost.
                            If saveSuccessful Then saveSuccessful = ucDTLibraryDetection.SaveTemplateChanges()
                        End If
                        If ucCTLibraryCollection.HasDataChanged Then
                            If saveSuccessful Then saveSuccessful = ucCTLibraryCollection.SaveTemplateChanges()
                        End If
                        If ucDTDetectionTemplates.HasDataChanged Then
                            If saveSuccessful Then saveSuccessful = ucDTDetectionTemplates.SaveTemplateChanges()
                        End If
                        If ucCTCollectionTemplates.HasDataChanged Then
                            If saveSuccessful Then saveSuccessful = ucCTCollectionTemplates.SaveTemplateChanges()
                        End If
                        If ucDILibraryInventory.HasDataChanged Then
                            If saveSuccessful Then saveSuccessful = ucDILibraryInventory.SaveChanges()
                        End If
                        If Not saveSuccessful Then
                            Return
                        End If
                    Case System.Windows.Forms.DialogResult.Cancel
                        Return
                End Select
            End If
            ' Reached after Yes with all saves done, or after No. With No, pending edits are
            ' dropped by the reload.
            RefreshDeviceData()
        Catch ex As Exception
            Call LogEvent("Error at 'frmProbeControlCenter.vb -> frmProbeControlCenter_FormClosing'.  Message: " & ex.Message)
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '   
    '   Event:          tsmiReloadMIBFiles_Click
    '
    '   Purpose:        Reloads MIB files from disk
    '   
    '   Arguments:      sender As Object
    '                   e As EventArgs
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub tsmiReloadMIBFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiReloadMIBFiles.Click
        frmMain.LoadMIBFilesIntoGlobalTable(False)
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          tsmiViewHelp_Click
    '
    '   Purpose:        Opens the related help item for the form.
    '                   
    '   Arguments:      sender As object
    '                   e As eventargs
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub tsmiViewHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiViewHelp.Click
        Call OpenHelp(Me.Name)
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          btnDetectionTemplateAdd_Click
    '
    '   Purpose:        Adds a new detection template to the database with default values
    '                   
    '   Arguments:      sender As object                (standard)
    '                   e As eventargs                  (standard)
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub btnDetectionTemplateAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDetectionTemplateAdd.Click
        Dim newId As Integer
        Try
            If ucDTDetectionTemplates.HasDataChanged Then
                Select Case MessageBox.Show("Changes have been made to the current detection template." & vbCrLf & vbCrLf &
                        "Click Yes to save and continue, No to discard changes and continue, or Cancel.",
                        "Save Changes?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    Case System.Windows.Forms.DialogResult.Yes
                        If Not ucDTDetectionTemplates.SaveTemplateChanges() Then Return
                    Case System.Windows.Forms.DialogResult.Cancel
                        Return
                End Select
            End If
            ' The template list is refilled after the entry is created, so the new Id exists
            ' before SetDetectionTemplate looks it up.
            newId = ucDTDetectionTemplates.AddNewTemporaryTemplateEntry()
            FillDetectionTemplates()
            ucDTDetectionTemplates.SetDetectionTemplate(newId.ToString)
            ' Enables Apply and Cancel at once so the new entry can be saved or discarded without
            ' any field being edited first.
            ucDTDetectionTemplates.pApplyCancelButtons.Enabled = True
        Catch ex As Exception
            Call LogEvent("Error at 'frmProbeControlCenter.vb -> btnDetectionTemplateAdd_Click'.  Message: " & ex.Message)
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          btnDetectionTemplateDelete_Click
    '
    '   Purpose:        Deletes the current detection template and all of its associated rules.
    '   
    '   Arguments:      sender As Object                (standard)
    '                   e As EventArgs                  (standard)
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub btnDetectionTemplateDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDetectionTemplateDelete.Click
        Try
            If ucDTDetectionTemplates.drCurrentDetectionTemplate Is Nothing Then
                MessageBox.Show("Please select a template to delete.", "Select Template", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim strRowId As String
            Dim strSQL As String
            Dim answer As DialogResult = MessageBox.Show("Are you sure you want to delete the currently selected detection template (this will remove all of its rules as well)?", "Delete Template?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If answer = System.Windows.Forms.DialogResult.No Then Exit Sub

            strRowId = ucDTDetectionTemplates.drCurrentDetectionTemplate("Id").ToString
            strSQL = "DELETE FROM probedetectiontemplates WHERE Id = '" & strRowId & "'"
            ' The template row is deleted first, then its rules.
            currentDBObject.Execute(strSQL)
            strSQL = "DELETE FROM probedetectionrules WHERE Id = " & strRowId
            currentDBObject.Execute(strSQL)
            ' Remove template and rule rows from our cache
            For iCounter As Integer = dsProbeData.Tables("ProbeDetectionTemplates").Rows.Count - 1 To 0 Step -1
                If dsProbeData.Tables("ProbeDetectionTemplates").Rows(iCounter)("Id").ToString = strRowId Then
                    dsProbeData.Tables("ProbeDetectionTemplates").Rows.RemoveAt(iCounter)
                End If
            Next
            For iCounter As Integer = dsProbeData.Tables("ProbeDetectionRules").Rows.Count - 1 To 0 Step -1
                If dsProbeData.Tables("ProbeDetectionRules").Rows(iCounter)("Id").ToString = strRowId Then
                    dsProbeData.Tables("ProbeDetectionRules").Rows.RemoveAt(iCounter)
                End If
            Next

            ' The current row reference is dropped before clearing, because that row was removed
            ' from the cache above.
            ucDTDetectionTemplates.drCurrentDetectionTemplate = Nothing
            ucDTDetectionTemplates.ClearDetectionTemplate()
            FillDetectionTemplates()
        Catch ex As Exception
            Call LogEvent("Error at 'frmProbeControlCenter.vb -> btnDetectionTemplateDelete_Click'.  Message: " & ex.Message)
        End Try
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          btnCollectionTemplateAdd_Click
    '
    '   Purpose:        Adds a new collection template to the database with default values
    '                   
    '   Arguments:      sender As object                (standard)
    '                   e As eventargs                  (standard)
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub btnCollectionTemplateAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCollectionTemplateAdd.Click
        Try
            If ucCTCollectionTemplates.HasDataChanged Then
                Select Case MessageBox.Show("Changes have been made to the current collection template." & vbCrLf & vbCrLf &
                        "Click Yes to save and continue, No to discard changes and continue, or Cancel.",
                        "Save Changes?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    Case System.Windows.Forms.DialogResult.Yes
                        If Not ucCTCollectionTemplates.SaveTemplateChanges() Then Return
                    Case System.Windows.Forms.DialogResult.Cancel
                        Return
                End Select
            End If

            Dim newTemplate As New collectionTemplate

            ucCTCollectionTemplates.templateList.Add(newTemplate)
            ' The list is refilled from templateList first so the new entry is listed before it is
            ' selected.
            FillCollectionTemplates()
            ucCTCollectionTemplates.SetCollectionTemplate("0")
            ucCTCollectionTemplates.pApplyCancelButtons.Enabled = True
        Catch ex As Exception
            Call LogEvent("Error at 'frmProbeControlCenter.vb -> btnCollectionTemplateAdd_Click'.  Message: " & ex.Message)
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          btnCollectionTemplateDelete_Click
    '
    '   Purpose:        Deletes the current collection template and all of its associated rules.
    '   
    '   Arguments:      sender As Object                (standard)
    '                   e As EventArgs                  (standard)
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub btnCollectionTemplateDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCollectionTemplateDelete.Click
        Try
            If ucCTCollectionTemplates.selectedTemplate Is Nothing Then
                MessageBox.Show("Please select a template to delete.", "Select Template", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If ucCTCollectionTemplates.selectedTemplate.isSub Then
                ' Check our entire list for references to this template ID then. A sub-procedure
                ' rule names the template it calls by the template's GUID (Arg1).
                Dim drSelectedTemplates() As DataRow = dsProbeData.Tables("ProbeCollectionTemplates").Select("Id = " & ucCTCollectionTemplates.selectedTemplate.id)
                For Each ctTemplate As collectionTemplate In ucCTCollectionTemplates.templateList
                    For Each crRule As collectionRule In ctTemplate.collectionRules
                        If crRule.collectionType = 3 AndAlso drSelectedTemplates.Length > 0 AndAlso crRule.arg1 = drSelectedTemplates(0)("GUID").ToString Then
                            MessageBox.Show("This template is referenced as a sub-procedure in the rule of another template.  It cannot be deleted until all references are either changed or removed.", _
                                            "Cannot Delete Template", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                    Next
                Next
            End If

            Dim iTemplateID As Integer
            Dim strSQL As String
            Dim iCurrentRows As Integer
            Dim answer As DialogResult = MessageBox.Show("Are you sure you want to delete the currently selected collection template (this will remove all of its rules as well)?", "Delete Template?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If answer = System.Windows.Forms.DialogResult.No Then Exit Sub

            iTemplateID = ucCTCollectionTemplates.selectedTemplate.id
            ' The template row goes first, then every rule whose TemplateId points at it.
            strSQL = "DELETE FROM probecollectiontemplates WHERE Id = " & iTemplateID
            iCurrentRows = currentDBObject.Execute(strSQL)
            strSQL = "DELETE FROM probecollectionrules WHERE TemplateId = " & iTemplateID
            currentDBObject.Execute(strSQL)

            ' After deletion the editor is cleared and the list rebuilt, so the deleted template
            ' no longer shows.
            ucCTCollectionTemplates.ClearCollectionTemplate()
            FillCollectionTemplates()
        Catch ex As Exception
            Call LogEvent("Error at 'frmProbeControlCenter.vb -> btnCollectionTemplateDelete_Click'.  Message: " & ex.Message)
        End Try
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          btnDeviceAdd_Click
    '
    '   Purpose:        Prepares for a new device by clearing our fields.
    '   
    '   Arguments:      sender As Object                    as usual
    '                   e As EventArgs                      as usual
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub btnDeviceAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDeviceAdd.Click
        tcLibraryTabs.SelectedTab = tpInventory
        ucDILibraryInventory.PrepareFieldsForNewDeviceEntry()
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          btnDeviceDelete_Click
    '
    '   Purpose:        Deletes the current currentProbe from the database. NOTE: this assumes
    '                   that we are not currently editing another device. Please check for this
    '                   first before calling this.
    '
    '   Arguments:      sender As Object                    as usual
    '                   e As EventArgs                      as usual
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub btnDeviceDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDeviceDelete.Click
        tcLibraryTabs.SelectedTab = tpInventory
        ' The empty string is passed here. The context-menu path in tsmiRemoveDevice_Click passes
        ' the clicked node's Id instead.
        ucDILibraryInventory.DeleteCurrentDevice("")
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          tvLibraryKnownDevices_AfterSelect
    '
    '   Purpose:        Loads the current node's device template into the currentLibraryProbe
    '                   so that we may edit it.
    '                   
    '   Arguments:      sender As Object                    as usual
    '                   e As TreeViewEventArgs              as usual
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub tvLibraryKnownDevices_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvLibraryKnownDevices.AfterSelect
        Try
            ' Nodes with an empty Tag are ignored. Every node built by the tree fill has a Tag of
            ' an Id or "0".
            If tvLibraryKnownDevices.SelectedNode.Tag.ToString <> String.Empty Then
                ' The path lists must be emptied before the builders run, because they only add
                ' items and groups.
                lvLibraryDetectionPath.Items.Clear()
                lvLibraryDetectionPath.Groups.Clear()
                lvLibraryCollectionPath.Items.Clear()
                lvLibraryCollectionPath.Groups.Clear()
                ucDILibraryInventory.ClearFields()

                AddDeviceToDetectionPathListView(tvLibraryKnownDevices.SelectedNode.Tag.ToString)
                AddDeviceToCollectionPathListView(tvLibraryKnownDevices.SelectedNode.Tag.ToString)
                ucDILibraryInventory.SetFieldsForDevice(tvLibraryKnownDevices.SelectedNode.Tag.ToString)

                ' The editors are cleared because the path lists were rebuilt and no template in
                ' them is selected any more.
                ucDTLibraryDetection.ClearDetectionTemplate()
                ucCTLibraryCollection.ClearCollectionTemplate()
                ' These are re-enabled here because a ChangesPending event may have left them
                ' disabled for the previous device.
                lvLibraryDetectionPath.Enabled = True
                lvLibraryCollectionPath.Enabled = True
            End If
        Catch ex As Exception
            Call LogEvent("Error at 'frmProbeControlCenter.vb -> tvLibraryKnownDevices_AfterSelect'.  Message: " & ex.Message)
        End Try
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          tvLibraryKnownDevices_BeforeSelect
    '
    '   Purpose:        Before selecting a new device into the template, make sure that we save
    '                   any changes to the currentLibraryProbe.
    '                   
    '   Arguments:      sender As Object                    as usual
    '                   e As TreeViewCancelEventArgs        as usual
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub tvLibraryKnownDevices_BeforeSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvLibraryKnownDevices.BeforeSelect
        Try
            ' Only the three Library-tab controls are checked, because they hold data tied to the
            ' selected device. The template tabs are checked on refresh and on close.
            If ucDTLibraryDetection.HasDataChanged OrElse
                ucCTLibraryCollection.HasDataChanged OrElse
                ucDILibraryInventory.HasDataChanged Then

                Select Case MessageBox.Show("Changes have been made to the currently selected device and/or templates." & vbCrLf & vbCrLf &
                        "Click Yes to save and continue, No to discard changes and continue, or Cancel.",
                        "Save Changes?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    Case System.Windows.Forms.DialogResult.Yes
                        ' Attempt to save changes; if unable to, abort closing.
                        Dim saveSuccessful = True
                        If ucDTLibraryDetection.HasDataChanged Then
                            If saveSuccessful Then saveSuccessful = ucDTLibraryDetection.SaveTemplateChanges()
                        End If
                        If ucCTLibraryCollection.HasDataChanged Then
                            If saveSuccessful Then saveSuccessful = ucCTLibraryCollection.SaveTemplateChanges()
                        End If
                        If ucDILibraryInventory.HasDataChanged Then
                            If saveSuccessful Then saveSuccessful = ucDILibraryInventory.SaveChanges()
                        End If
                        If Not saveSuccessful Then
                            ' Cancelling keeps the old node selected, so AfterSelect does not run
                            ' and the unsaved edits stay on screen.
                            e.Cancel = True
                        End If
                    Case System.Windows.Forms.DialogResult.Cancel
                        e.Cancel = True
                End Select
            End If
        Catch ex As Exception
            Call LogEvent("Error at 'frmProbeControlCenter.vb -> tvLibraryKnownDevices_BeforeSelect'.  Message: " & ex.Message)
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          lvLibraryDetectionPath_SelectedIndexChanged
    '
    '   Purpose:        Sets our selected detection template to the current one
    '                   
    '   Arguments:      sender As Object                (standard)
    '                   e As EventArgs                  (standard)
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub lvLibraryDetectionPath_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvLibraryDetectionPath.SelectedIndexChanged
        Try
            ' MultiSelect is off for this list, so the count is 0 or 1. A Nothing Tag also clears
            ' the editor.
            If lvLibraryDetectionPath.SelectedItems.Count = 1 AndAlso lvLibraryDetectionPath.SelectedItems(0).Tag IsNot Nothing Then
                ucDTLibraryDetection.SetDetectionTemplate(lvLibraryDetectionPath.SelectedItems(0).Tag.ToString)
            Else
                ucDTLibraryDetection.ClearDetectionTemplate()
            End If
        Catch ex As Exception
            Call LogEvent("Error at 'frmProbeControlCenter.vb -> lvLibraryDetectionPath_SelectedIndexChanged'.  Message: " & ex.Message)
        End Try
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          lvLibraryCollectionPath_SelectedIndexChanged
    '
    '   Purpose:        Sets our selected collection template to the current one
    '                   
    '   Arguments:      sender As Object                (standard)
    '                   e As EventArgs                  (standard)
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub lvLibraryCollectionPath_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvLibraryCollectionPath.SelectedIndexChanged
        Try
            ' A Nothing Tag marks the "<No Templates>" placeholder, which clears the editor
            ' instead of loading anything.
            If lvLibraryCollectionPath.SelectedItems.Count = 1 AndAlso lvLibraryCollectionPath.SelectedItems(0).Tag IsNot Nothing Then
                ucCTLibraryCollection.SetCollectionTemplate(lvLibraryCollectionPath.SelectedItems(0).Tag.ToString)
            Else
                ucCTLibraryCollection.ClearCollectionTemplate()
            End If
        Catch ex As Exception
            Call LogEvent("Error at 'frmProbeControlCenter.vb -> lvLibraryCollectionPath_SelectedIndexChanged'.  Message: " & ex.Message)
        End Try
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          lvDetectionTemplates_SelectedIndexChanged
    '
    '   Purpose:        Sets our selected detection template to the current one
    '                   
    '   Arguments:      sender As Object                (standard)
    '                   e As EventArgs                  (standard)
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub lvDetectionTemplates_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvDetectionTemplates.SelectedIndexChanged
        Try
            If lvDetectionTemplates.SelectedItems.Count = 1 AndAlso lvDetectionTemplates.SelectedItems(0).Tag IsNot Nothing Then
                ucDTDetectionTemplates.SetDetectionTemplate(lvDetectionTemplates.SelectedItems(0).Tag.ToString)
                ' Focus is returned to the list after loading so keyboard navigation stays on it.
                lvDetectionTemplates.Focus() ' In case we get set to some weird control by the selection.
            End If
        Catch ex As Exception
            Call LogEvent("Error at 'frmProbeControlCenter.vb -> lvDetectionTemplates_SelectedIndexChanged'.  Message: " & ex.Message)
        End Try
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          lvCollectionTemplates_SelectedIndexChanged
    '
    '   Purpose:        Sets our selected collection template to the current one
    '                   
    '   Arguments:      sender As Object                (standard)
    '                   e As EventArgs                  (standard)
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub lvCollectionTemplates_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvCollectionTemplates.SelectedIndexChanged
        Try
            If lvCollectionTemplates.SelectedItems.Count = 1 AndAlso lvCollectionTemplates.SelectedItems(0).Tag IsNot Nothing Then
                ' The Tag holds the template id set in FillCollectionTemplates. A non-numeric Tag
                ' would throw here and be logged.
                Dim ID As Integer = CInt(lvCollectionTemplates.SelectedItems(0).Tag)
                ucCTCollectionTemplates.SetCollectionTemplate(ID.ToString)
                lvCollectionTemplates.Focus() ' In case we get set to some weird control by the selection.
            End If
        Catch ex As Exception
            Call LogEvent("Error at 'frmProbeControlCenter.vb -> lvCollectionTemplates_SelectedIndexChanged'.  Message: " & ex.Message)
        End Try
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          SortingListView_ColumnClick
    '
    '   Purpose:        Sorts the given list view by column.
    '                   
    '   Arguments:      sender As Object                (standard)
    '                   e As ColumnClickEventArgs       (standard)
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub SortingListView_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvCollectionTemplates.ColumnClick, lvDetectionTemplates.ColumnClick
        Try
            ' One handler sorts both template lists; sender tells SetListViewSorter which list was
            ' clicked.
            SetListViewSorter(sender, e)
        Catch ex As Exception
            Call LogEvent("Error at 'frmProbeControlCenter.vb -> SortingListView_ColumnClick'.  Message: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' This is set on every right-click over the tree and read by the three cmsDeviceMenu handlers.
    ''' It is independent of the selected node, so the menu acts on the clicked device even when
    ''' another one is selected.
    ''' </summary>
    Private tnCurrentClickedDeviceNode As TreeNode = Nothing
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          tvLibraryKnownDevices_MouseDown
    '
    '   Purpose:        If the user right-clicks on the treeview, check for a node and capture it.
    '                   Then show the context menu.
    '                   
    '   Arguments:      sender As Object                (standard)
    '                   e As MouseEventArgs             (standard)
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub tvLibraryKnownDevices_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvLibraryKnownDevices.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' The menu opens only when the click landed on a node, so the menu handlers always
            ' find this field set.
            tnCurrentClickedDeviceNode = tvLibraryKnownDevices.GetNodeAt(e.Location)
            If tnCurrentClickedDeviceNode IsNot Nothing Then
                cmsDeviceMenu.Show(tvLibraryKnownDevices.PointToScreen(e.Location))
            End If
        End If
    End Sub


#Region "List View Resizing Handlers"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          lvCollectionPath_SizeChanged
    '
    '   Purpose:        Resizes the collection path listview to fill the current amount of space
    '                   available to it.
    '                   
    '   Arguments:      sender As Object                (standard)
    '                   e As EventArgs                  (standard)
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub lvLibraryCollectionPath_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvLibraryCollectionPath.SizeChanged
        ' The single column tracks the list width minus 5.
        lvchCollectionPath.Width = lvLibraryCollectionPath.Width - 5
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          lvDetectionPath_SizeChanged
    '
    '   Purpose:        Resizes the detection path listview to fill the current amount of space
    '                   available to it.
    '                   
    '   Arguments:      sender As Object                (standard)
    '                   e As EventArgs                  (standard)
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub lvLibraryDetectionPath_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvLibraryDetectionPath.SizeChanged
        lvchDetectionPath.Width = lvLibraryDetectionPath.Width - 5
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          lvDetectionTemplates_SizeChanged
    '
    '   Purpose:        Resizes the columns proportionally when the listview changes in size.
    '                   
    '   Arguments:      sender As Object                (standard)
    '                   e As EventArgs                  (standard)
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub lvDetectionTemplates_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvDetectionTemplates.SizeChanged
        Dim columnWidths As Integer = 0
        Dim colTemp As ColumnHeader
        Dim i As Integer

        For Each colTemp In lvDetectionTemplates.Columns
            columnWidths += colTemp.Width
        Next
        ' Columns only grow here; a shrinking list leaves them as they are. For example, 112 + 60
        ' + 60 = 232 against a 237-wide list gives no change (232 is not below 232). At width 300,
        ' each column gains CInt(63 / 3) = 21.
        If columnWidths < lvDetectionTemplates.Width - 5 Then
            For i = 0 To lvDetectionTemplates.Columns.Count - 1
                lvDetectionTemplates.Columns.Item(i).Width += CInt((lvDetectionTemplates.Width - 5 - columnWidths) / lvDetectionTemplates.Columns.Count)
            Next
        End If
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          lvCollectionTemplates_SizeChanged
    '
    '   Purpose:        Resizes the first column to fill the space when the listview changes in size.
    '                   
    '   Arguments:      sender As Object                (standard)
    '                   e As EventArgs                  (standard)
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub lvCollectionTemplates_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvCollectionTemplates.SizeChanged
        Dim columnWidths As Integer = 0
        Dim colTemp As ColumnHeader

        For Each colTemp In lvCollectionTemplates.Columns
            columnWidths += colTemp.Width
        Next
        If columnWidths < lvCollectionTemplates.Width - 5 Then
            ' All spare width goes to the Name column. For example, 92 + 70 + 71 = 233 against a
            ' 237-wide list gives no change. At width 300, Name grows by 295 − 233 = 62 to 154.
            lvCollectionTemplates.Columns.Item(0).Width += lvCollectionTemplates.Width - 5 - columnWidths
        End If
    End Sub
#End Region
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          frmProbeControlCenter_KeyUp
    '
    '   Purpose:        This handles top-level key press events (e.g. F12)
    '   
    '   Arguments:      sender As Object                    as standard
    '                   e As KeyEventArgs                   contains info regarding key pressed
    '                       
    '   Return:         No value
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub frmProbeControlCenter_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            ' KeyPreview is set on the form, so these keys reach it even while a child control has
            ' focus.
            Select Case e.KeyCode
                Case Keys.F7
                    If g_SpellCheck IsNot Nothing Then g_SpellCheck.SpellCheck(Me)

                Case Keys.F8
                    Me.Close()

                Case Keys.F1
                    OpenHelp(Me.Name)

                Case Keys.F12
                    Call Search(Me)
            End Select
        Catch ex As Exception
            Call LogEvent("Error at 'frmProbeControlCenter.vb -> frmProbeControlCenter_KeyUp'.  Message: " & ex.Message)
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          frmProbeControlCenter_FormClosing
    '
    '   Purpose:        Handles the user closing the form, ensuring that no changes are pending 
    '                   before closing.
    '   
    '   Arguments:      sender As Object                    as standard
    '                   e As FormClosingEventArgs           contains info regarding form closure
    '                       
    '   Return:         No value
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub frmProbeControlCenter_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If (ucDTLibraryDetection.HasDataChanged OrElse
                ucCTLibraryCollection.HasDataChanged OrElse
                ucDTDetectionTemplates.HasDataChanged OrElse
                ucCTCollectionTemplates.HasDataChanged OrElse
                ucDILibraryInventory.HasDataChanged) Then

                Select Case MessageBox.Show("There are pending template changes on at least one of the tabs." & vbCrLf & vbCrLf &
                                            "Click Yes to save all and continue, No to discard changes and continue, or Cancel.",
                                            "Save Changes?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    Case System.Windows.Forms.DialogResult.Yes
                        ' Attempt to save changes; if unable to, abort closing.
                        Dim saveSuccessful = True
                        If ucDTLibraryDetection.HasDataChanged Then
                            If saveSuccessful Then saveSuccessful = ucDTLibraryDetection.SaveTemplateChanges()
                        End If
                        If ucCTLibraryCollection.HasDataChanged Then
                            If saveSuccessful Then saveSuccessful = ucCTLibraryCollection.SaveTemplateChanges()
                        End If
                        If ucDTDetectionTemplates.HasDataChanged Then
                            If saveSuccessful Then saveSuccessful = ucDTDetectionTemplates.SaveTemplateChanges()
                        End If
                        If ucCTCollectionTemplates.HasDataChanged Then
                            If saveSuccessful Then saveSuccessful = ucCTCollectionTemplates.SaveTemplateChanges()
                        End If
                        If ucDILibraryInventory.HasDataChanged Then
                            If saveSuccessful Then saveSuccessful = ucDILibraryInventory.SaveChanges()
                        End If
                        ' A failed save keeps the form open so the unsaved data can still be
                        ' corrected.
                        If Not saveSuccessful Then
                            e.Cancel = True
                        End If
                    Case System.Windows.Forms.DialogResult.Cancel
                        e.Cancel = True
                End Select
            End If

            ' Bounds are saved and the window is unregistered only when the close goes ahead. A
            ' cancelled close leaves both untouched.
            If Not e.Cancel Then
                Call Settings.setObjectBounds(Me)
                g_OpenWindows.Close(sender, e)
            End If
        Catch ex As Exception
            Call LogEvent("Error at 'frmProbeControlCenter.vb -> frmProbeControlCenter_FormClosing'.  Message: " & ex.Message)
        End Try
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          tsmiAddDetectionTemplate_Click
    '
    '   Purpose:        Prepare a new detection template with configuration, then show the
    '                   detection templates tab with this configuration.
    '                   
    '   Arguments:      sender As Object
    '                   e As EventArgs
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub tsmiAddDetectionTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiAddDetectionTemplate.Click
        If ucDTLibraryDetection.HasDataChanged Then
            Select Case MessageBox.Show("There are pending changes in detection templates." & vbCrLf & vbCrLf &
                    "Click Yes to save and continue, No to discard changes and continue, or Cancel.",
                    "Save Changes?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case System.Windows.Forms.DialogResult.Yes
                    ' Attempt to save changes; if unable to, abort.
                    Dim saveSuccessful = True
                    If ucDTLibraryDetection.HasDataChanged Then
                        If saveSuccessful Then saveSuccessful = ucDTLibraryDetection.SaveTemplateChanges()
                    End If
                    If Not saveSuccessful Then
                        Return
                    End If
                Case System.Windows.Forms.DialogResult.Cancel
                    Return
            End Select
        End If

        If tnCurrentClickedDeviceNode IsNot Nothing Then
            Dim parentGUID, childGUID As String
            Dim newTemplateID As Integer

            ' The root node has no parent and passes an empty string. Both values are node Tags,
            ' which hold device Ids.
            parentGUID = If(tnCurrentClickedDeviceNode.Parent Is Nothing,
                                     "",
                                     tnCurrentClickedDeviceNode.Parent.Tag.ToString)
            childGUID = tnCurrentClickedDeviceNode.Tag.ToString
            ' The temporary entry is created in the Detection Templates tab's control, and that
            ' tab is shown afterwards.
            newTemplateID = ucDTDetectionTemplates.AddNewTemporaryTemplateEntry("Test for " & tnCurrentClickedDeviceNode.Text, parentGUID, childGUID)
            FillDetectionTemplates()
            ucDTDetectionTemplates.SetDetectionTemplate(newTemplateID.ToString)
            ucDTDetectionTemplates.pApplyCancelButtons.Enabled = True

            tcMainTabs.SelectedTab = tpDetectionTemplates
        End If
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          tsmiAddDevice_Click
    '
    '   Purpose:        Prepares a new device as a child of the given device.
    '                   
    '   Arguments:      sender As Object
    '                   e As EventArgs
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub tsmiAddDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiAddDevice.Click
        If ucDILibraryInventory.HasDataChanged Then
            Select Case MessageBox.Show("There are pending changes in the device properties." & vbCrLf & vbCrLf &
                    "Click Yes to save and continue, No to discard changes and continue, or Cancel.",
                    "Save Changes?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case System.Windows.Forms.DialogResult.Yes
                    ' Attempt to save changes; if unable to, abort.
                    Dim saveSuccessful = True
                    If ucDILibraryInventory.HasDataChanged Then
                        If saveSuccessful Then saveSuccessful = ucDILibraryInventory.SaveChanges()
                    End If
                    If Not saveSuccessful Then
                        Return
                    End If
                Case System.Windows.Forms.DialogResult.Cancel
                    Return
            End Select
        End If

        If tnCurrentClickedDeviceNode IsNot Nothing Then
            ' The clicked node's Tag, a device Id, becomes the parent of the new device.
            ucDILibraryInventory.PrepareFieldsForNewDeviceEntry(tnCurrentClickedDeviceNode.Tag.ToString)
            tcLibraryTabs.SelectedTab = tpInventory
        End If
    End Sub


    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          tsmiRemoveDevice_Click
    '
    '   Purpose:        Deletes the clicked device.
    '                   
    '   Arguments:      sender As Object
    '                   e As EventArgs
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub tsmiRemoveDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiRemoveDevice.Click
        tcLibraryTabs.SelectedTab = tpInventory
        ' This acts on the right-clicked node, which need not be the selected one.
        ucDILibraryInventory.DeleteCurrentDevice(tnCurrentClickedDeviceNode.Tag.ToString)
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          ucDTLibraryDetection_ChangesPending
    '
    '   Purpose:        Callback for when we are changing data in the library detection user control
    '   
    '   Arguments:      enableListView As Boolean       whether the list view is enabled
    '   Return:         nix
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ucDTLibraryDetection_ChangesPending(enableListView As Boolean)
        ' The control passes False while an edit is open, which locks the path list so the
        ' selection cannot change mid-edit.
        lvLibraryDetectionPath.Enabled = enableListView
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          ucDTLibraryDetection_ChangesFinished
    '
    '   Purpose:        Callback for when we are finished changing data in the library detection
    '                   user control and resort the path list.
    '   
    '   Arguments:      nada
    '   Return:         nix
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ucDTLibraryDetection_ChangesFinished()
        lvLibraryDetectionPath.Enabled = True
        ' The list is refilled so changed names and endpoints show at once.
        FillDetectionTemplates()
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          ucDTDetectionTemplates_ChangesPending
    '
    '   Purpose:        Callback for when we are changing data in the device library detection 
    '                   user control.
    '   
    '   Arguments:      enableListView As Boolean       whether the list view is enabled
    '   Return:         nix
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ucDTDetectionTemplates_ChangesPending(enableListView As Boolean)
        ' The toolstrip is locked along with the list so Add and Delete cannot run during an open
        ' edit.
        lvDetectionTemplates.Enabled = enableListView
        tsDetectionTemplates.Enabled = enableListView
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          ucDTDetectionTemplates_ChangesFinished
    '
    '   Purpose:        Callback for when we are finished changing data in the device library 
    '                   detection user control and resort the path list.
    '   
    '   Arguments:      nada
    '   Return:         nix
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ucDTDetectionTemplates_ChangesFinished()
        lvDetectionTemplates.Enabled = True
        tsDetectionTemplates.Enabled = True
        FillDetectionTemplates()
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          ucCTLibraryCollection_ChangesPending
    '
    '   Purpose:        Callback for when we are changing data in the library collection user 
    '                   control.
    '   
    '   Arguments:      enableListView As Boolean       whether the list view is enabled
    '   Return:         nix
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ucCTLibraryCollection_ChangesPending(enableListView As Boolean)
        lvLibraryCollectionPath.Enabled = enableListView
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          ucCTLibraryCollection_ChangesFinished
    '
    '   Purpose:        Callback for when we are finished changing data in the library collection
    '                   user control and resort the path list.
    '   
    '   Arguments:      nada
    '   Return:         nix
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ucCTLibraryCollection_ChangesFinished()
        lvLibraryCollectionPath.Enabled = True
        ' The Collection Templates tab list is rebuilt, since it is filled from the template
        ' control's list.
        FillCollectionTemplates()
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          ucCTCollectionTemplates_ChangesPending
    '
    '   Purpose:        Callback for when we are changing data in the collection templates 
    '                   user control.
    '   
    '   Arguments:      enableListView As Boolean       whether the list view is enabled
    '   Return:         nix
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ucCTCollectionTemplates_ChangesPending(enableListView As Boolean)
        lvCollectionTemplates.Enabled = enableListView
        tsCollectionTemplates.Enabled = enableListView
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          ucCTCollectionTemplates_ChangesFinished
    '
    '   Purpose:        Callback for when we are finished changing data in the collection templates
    '                   user control and resort the path list.
    '   
    '   Arguments:      nada
    '   Return:         nix
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ucCTCollectionTemplates_ChangesFinished()
        lvCollectionTemplates.Enabled = True
        tsCollectionTemplates.Enabled = True
        FillCollectionTemplates()
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          ucDeviceInformation_ChangesFinished
    '
    '   Purpose:        Callback for when we are finished changing data in the device information
    '                   user control and resort the path list.
    '   
    '   Arguments:      pDeviceID As String             the device ID of the saved item
    '   Return:         nix
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ucDeviceInformation_ChangesFinished(ByVal pDeviceID As String)
        ' Obviously something has happened to a device, let's refresh everything here to make sure
        ' that everything, templates and collection paths and all that, are refreshed.

        If ucDTLibraryDetection.HasDataChanged = False Then
            ' A control with unsaved edits is left alone so its pending changes are not discarded
            ' by this refresh.
            ucDTLibraryDetection.ClearDetectionTemplate()
            ucDTLibraryDetection.RefreshAllControls()
        End If
        If ucCTLibraryCollection.HasDataChanged = False Then
            ucCTLibraryCollection.ClearCollectionTemplate()
            ucCTLibraryCollection.RefreshAllControls()
        End If

        If ucDTDetectionTemplates.HasDataChanged = False Then
            ucDTDetectionTemplates.ClearDetectionTemplate()
            ucDTDetectionTemplates.RefreshAllControls()
        End If
        If ucCTCollectionTemplates.HasDataChanged = False Then
            ucCTCollectionTemplates.ClearCollectionTemplate()
            ucCTCollectionTemplates.RefreshAllControls()
        End If

        ucDILibraryInventory.RefreshAllControls()
        ucDILibraryInventory.ClearFields()
        ' The tree is rebuilt from dsProbeData. Selecting a node afterwards raises AfterSelect,
        ' which reloads the paths and fields.
        FillKnownDevicesTreeView()
        ' An empty Id selects the first root node instead. SelectDeviceTreeNodeRecursively
        ' searches from TopNode, the first node shown.
        If pDeviceID.Length > 0 Then
            SelectDeviceTreeNodeRecursively(pDeviceID, tvLibraryKnownDevices.TopNode)
        ElseIf tvLibraryKnownDevices.Nodes.Count > 0 Then
            tvLibraryKnownDevices.SelectedNode = tvLibraryKnownDevices.Nodes(0)
        End If
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          bgwGetData_DoWork
    '
    '   Purpose:        Loads the base data into a dataset; this needs to be done before trying
    '                   to populate the tree control so that we may properly nest devices.
    '   
    '   Arguments:      sender As object
    '                   e As DoWorkEventArgs
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub bgwGetData_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwGetData.DoWork
        Try
            ' GetDatabaseData logs its own errors and still returns a DataSet, so Result is set
            ' even when a query fails.
            Dim oReturnValues As DataSet = GetDatabaseData()
            ' Wrapped in an Object array; RunWorkerCompleted unpacks element 0 and must keep the
            ' same shape.
            e.Result = New Object() {oReturnValues}
        Catch ex As Exception
            Call LogEvent("Error at 'frmProbeControlCenter.vb -> bgwGetData_DoWork'.  Message: " & ex.Message)
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '   Event:          bgwGetData_RunWorkerCompleted
    '
    '   Purpose:        When we are finished reading data in from our database, take the returned 
    '                   values and assign them to variables.
    '
    '   Arguments:      sender As object
    '                   e As RunWorkerCompletedEventArgs
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub bgwGetData_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwGetData.RunWorkerCompleted
        Try
            If e.Result IsNot Nothing Then
                Dim myResults() As Object = CType(e.Result, Object())
                ' This must be assigned before the Fill and RefreshAllControls calls below, which
                ' all read dsProbeData.
                dsProbeData = CType(myResults(0), DataSet)

                FillKnownDevicesTreeView()
                FillDetectionTemplates()

                ucDTLibraryDetection.RefreshAllControls()
                ucCTLibraryCollection.RefreshAllControls()
                ucDTDetectionTemplates.RefreshAllControls()
                ucCTCollectionTemplates.RefreshAllControls()
                ' Listed from the template control's list, which RefreshAllControls has just filled.
                FillCollectionTemplates()

                ucDILibraryInventory.RefreshAllControls()
            End If
            ' Re-enables the tabs RefreshDeviceData disabled. This happens even when no result
            ' came back, so the form never stays locked.
            tcMainTabs.Enabled = True
        Catch ex As Exception
            Call LogEvent("Error at 'frmProbeControlCenter.vb -> bgwGetData_RunWorkerCompleted'.  Message: " & ex.Message)
        Finally
            Cursor = Cursors.Arrow
        End Try

        ' Runs after the Finally, so it happens on failure too. Setting SelectedNode raises
        ' BeforeSelect and AfterSelect, which load the first device's detail.
        If tvLibraryKnownDevices.Nodes.Count > 0 Then
            tvLibraryKnownDevices.SelectedNode = tvLibraryKnownDevices.TopNode
        End If
    End Sub

#Region "Store un-interrupted Values"
    Private Sub StoreMIBsInEvvaLinToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StoreMIBsInEvvaLinToolStripMenuItem.Click
        ' Re-read from the global table so a MIB reload done since the form opened is included.
        ' defineOIDs also reads the global table while using this one's row count, so both must
        ' point at the same table.
        dtMIBTable = g_GlobalMIBDataTable
        ' Ask the user if they'd like to purge the current list of MIBs in the database
        Dim result As Integer = MessageBox.Show("Would you like to purge the current list of OIDs in the database?", "Store MIBs?", MessageBoxButtons.YesNo)
        If result = DialogResult.No Then
            ' Nothing!
        ElseIf result = DialogResult.Yes Then
            ' Yes empties the table before the load. No keeps existing rows, and REPLACE INTO then
            ' overwrites any row whose key matches an incoming one rather than adding a duplicate.
            objdbfrm.ExecuteSQLL("TRUNCATE TABLE LT_LoadedOIDs;")
        End If
        Dim i, j, k As Integer
        Dim strSQL As StringBuilder
        Dim drCurrentRow As DataRow
        Dim tempOID As String

        ' Each REPLACE statement carries j + 1 rows, where j is a hundredth of the row count
        ' rounded by CInt, which rounds halves to even. For example, 250 rows gives j = CInt(2.5)
        ' = 2, so three rows go in each statement; fewer than 50 rows gives j = 0, so one row per
        ' statement.
        j = CInt(dtMIBTable.Rows.Count / 100)

        Try
            i = 0
            ' This must run before the loop. enumOIDs reads only defObjMibs, and without it every
            ' full name would come back as just "iso".
            defineOIDs()
            Do
                ' Beginning of a batch
                strSQL = New StringBuilder()
                strSQL.Append("REPLACE INTO LT_LoadedOIDs (OID, OIDName, OIDFullName, OIDDescription, OIDSyntax, OIDAccessType, OIDModules) VALUES ")
                For k = 0 To j
                    ' The end of the table can be reached partway through a batch. If at least one
                    ' tuple was appended (k > 0), that partial batch is sent before leaving. If
                    ' the batch is still empty, nothing is sent, so an empty MIB table issues no
                    ' REPLACE at all.
                    If dtMIBTable.Rows.Count - 1 < i Then
                        If k > 0 Then objdbfrm.ExecuteSQLL(strSQL.ToString.TrimEnd(","c) & ";")
                        Exit Do
                    End If
                    drCurrentRow = dtMIBTable.Rows(i)
                    tempOID = drCurrentRow("NodeOID").ToString

                    ' This will remove the extraneous ".0" at the end for all of the nodes and the process
                    ' will take a quick moment to execute.
                    While tempOID.EndsWith(".0")
                        ' For example, "1.3.6.1.2.1.1.5.0" becomes "1.3.6.1.2.1.1.5", and an OID
                        ' ending "1.0.0" loses both trailing ".0" parts. A part like "10" is left
                        ' alone, because the test needs the dot.
                        tempOID = tempOID.Remove(tempOID.Length - 2)
                    End While

                    ' Builds the dotted name path from the stripped OID, one dictionary lookup per
                    ' level. The key format must match the ".0"-stripped keys that defineOIDs
                    ' stored.
                    Dim tempFullName As String = enumOIDs(tempOID)
                    strSQL.AppendFormat("('{0}', '{1}', '{2}', '{3}', '{4}', '{5}', '{6}'),",
                                               CheckString(tempOID, "", True), CheckString(drCurrentRow("NodeLabel").ToString, "", True), CheckString(tempFullName, "", True), CheckString(drCurrentRow("NodeDescription").ToString, "", True), CheckString(drCurrentRow("NodeSyntaxString").ToString, "", True), CheckString(drCurrentRow("NodeAccessString").ToString, "", True), CheckString(drCurrentRow("NodeModuleName").ToString, "", True))
                    i += 1
                Next

                ' Reached only when all j + 1 tuples were appended. TrimEnd drops the comma left
                ' after the last tuple so the statement ends in ");".
                objdbfrm.ExecuteSQLL(strSQL.ToString.TrimEnd(","c) & ";")
                ' Clearing the builder here is a no-op in effect, because the next pass of the
                ' loop creates a new StringBuilder anyway.
                strSQL.Length = 0
            Loop

            ' Cleared on both the normal and the exception path so the next store rebuilds the map
            ' from the MIB table current at that time.
            defObjMibs.Clear()
        Catch ex As Exception
            LogEvent(String.Format("An exception was caught in StoreMIBsInEvvaLinToolStripMenuItem_Click(): {0}", ex.Message))
            defObjMibs.Clear()
        End Try

    End Sub

#End Region

#Region "Added OID Functionality"

    ''' <summary>
    ''' Maps each ".0"-stripped OID to its node label. It is filled by defineOIDs, read by enumOIDs,
    ''' and emptied after every store run.
    ''' </summary>
    Private defObjMibs As New Dictionary(Of String, String)

    Private Sub defineOIDs()
        Dim mib As DataTable = g_GlobalMIBDataTable
        Dim drTemp As DataRow
        Dim tempOID As String
        Dim tempName As String

        Dim i As Integer

        ' The loop bound comes from dtMIBTable while rows are read from g_GlobalMIBDataTable. The
        ' caller assigns both from the same global table just before, so the counts agree.
        For i = 0 To dtMIBTable.Rows.Count - 1

            ' When two nodes strip to the same OID, the first label seen is kept, because later
            ' duplicates fail the ContainsKey test.
            drTemp = mib.Rows(i)
            tempOID = drTemp("NodeOID").ToString
            tempName = drTemp("NodeLabel").ToString

            If mib.Rows.Count - 1 < i Then
                Exit Sub
            End If

            ' This will remove the extraneous ".0" at the end for all of the nodes and the process
            ' will take a quick moment to execute.
            While tempOID.EndsWith(".0")
                tempOID = tempOID.Remove(tempOID.Length - 2)
            End While

            Try
                ' Attempt to add the OID to a dictionary, which allows for ease of access.
                If Not defObjMibs.ContainsKey(tempOID) Then defObjMibs.Add(tempOID, tempName)
            Catch e As Exception
                LogEvent(String.Format("An exception was caught in defineObjects: {0}", e.Message))
                ' Any failure discards every entry added so far, not only the failing one.
                ' enumOIDs then returns bare "iso" paths for the rest of the run.
                defObjMibs.Clear()
            End Try
        Next

    End Sub

    ''' <summary>
    ''' Walks the OID from the longest prefix to the shortest, prepending the label found at each
    ''' level. For example, "1.3.6" yields "iso." + label("1.3") + "." + label("1.3.6"). The top arc
    ''' "1" is never looked up; the fixed "iso." prefix stands in for it. An OID with no dot yields
    ''' just "iso".
    ''' </summary>
    Private Function enumOIDs(ByVal OID As String) As String
        Dim nameAtLevel As String = ""
        Dim fullName As New StringBuilder

        ' Convert the OID into its full path name
        While OID.Contains(".")

            Try
                If (defObjMibs.ContainsKey(OID)) Then
                    nameAtLevel = defObjMibs(OID)
                Else
                    nameAtLevel = ""
                End If

                fullName.Insert(0, nameAtLevel & ".")
            Catch e As Exception
                Return Nothing
            End Try

            OID = OID.Substring(0, OID.LastIndexOf("."))
        End While

        fullName.Insert(0, "iso.")
        ' Each level inserted "label." at the front, so the whole string ends with a dot. Trim
        ' removes it, and any leading dot an empty label produced.
        Return fullName.ToString.Trim("."c)
    End Function
#End Region

End Class
