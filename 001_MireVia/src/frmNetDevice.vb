' Declares the designer-managed controls and the private state of the Windows Forms form
' frmNetDevice, which shows a network device on tabs for main identification, ports and monitors,
' printer information and an SNMP explorer. Every control field is declared WithEvents, so methods
' in the class can attach to its events through Handles clauses. The other fields hold the
' device's identifiers, a database object and tooltips, MIB and walk result tables, interface
' graph ranges and zoom levels, and dictionary lookups for OID object types, printer errors and
' template custom data.
Imports EvvaLin.Controls
Imports EvvaLin.Classes.SNMP
Imports System.ComponentModel
Imports nsoftware.IPWorksSSNMP
Imports EvvaLin.Settings
Imports MireVia.Classes
Imports EvvaLin.Data

Partial Public Class frmNetDevice
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' This is the older ContextMenu type with MenuItem entries, while mnuBeginButton further down
    ''' uses the newer ContextMenuStrip, so the two menus are built and extended through different
    ''' APIs.
    ''' </summary>
    Friend WithEvents mnuConnect As System.Windows.Forms.ContextMenu
    Friend WithEvents tcNetDeviceTabs As System.Windows.Forms.TabControl
    Friend WithEvents tpMain As System.Windows.Forms.TabPage
    Friend WithEvents tpPortsMonitors As System.Windows.Forms.TabPage
    Friend WithEvents Panel46 As System.Windows.Forms.Panel
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader90 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader91 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader92 As System.Windows.Forms.ColumnHeader
    Friend WithEvents gbMainIdentification As System.Windows.Forms.GroupBox
    Friend WithEvents pnlIPs_lbls As System.Windows.Forms.Panel
    Friend WithEvents txtLocalAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblLocalAddress As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents gbMainComments As System.Windows.Forms.GroupBox
    Friend WithEvents Panel53 As System.Windows.Forms.Panel
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Panel52 As System.Windows.Forms.Panel
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtSNMPComm As System.Windows.Forms.TextBox
    Friend WithEvents txtMAC As System.Windows.Forms.TextBox
    Friend WithEvents txtOS As System.Windows.Forms.TextBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents txtNETBIOS As System.Windows.Forms.TextBox
    Friend WithEvents txtDesc As System.Windows.Forms.TextBox
    Friend WithEvents cbxType As System.Windows.Forms.ComboBox
    Friend WithEvents pnlExtraProbeData As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents gbMainSystemInfo As System.Windows.Forms.GroupBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents gbMainIdentify As System.Windows.Forms.GroupBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lstPorts As System.Windows.Forms.ListView
    Friend WithEvents barStatus As System.Windows.Forms.StatusBar
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents txtMACCompany As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Panel82 As System.Windows.Forms.Panel
    Friend WithEvents dtpAssetDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents MenuItem44 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem42 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem43 As System.Windows.Forms.MenuItem
    Friend WithEvents tmrStatus As System.Windows.Forms.Timer
    Friend WithEvents imgSNMP As System.Windows.Forms.ImageList
    Friend WithEvents barCommon As System.Windows.Forms.Panel
    Friend WithEvents splitBar_FastTalk As System.Windows.Forms.Splitter
    Friend WithEvents btnFasTalk As System.Windows.Forms.Button
    Friend WithEvents splitBar_Begin As System.Windows.Forms.Splitter
    Friend WithEvents btnBegin As System.Windows.Forms.Button
    Friend WithEvents imgButtons As System.Windows.Forms.ImageList
    Friend WithEvents imgFastTalk As System.Windows.Forms.ImageList
    Friend WithEvents mnuBeginButton As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tpPrinterInfo As System.Windows.Forms.TabPage
    ''' <summary>
    ''' A ZedGraph control sits on the printer tab beside lvPrinterDetails, whose two columns hold a
    ''' supply description and a level.
    ''' </summary>
    Friend WithEvents zgPrinterInkLevels As ZedGraph.ZedGraphControl
    Friend WithEvents scPrinterDetails As System.Windows.Forms.SplitContainer
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lvPrinterDetails As System.Windows.Forms.ListView
    Friend WithEvents lvchSupplyDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvchLevel As System.Windows.Forms.ColumnHeader
    Friend WithEvents tpSnmpExplorer As System.Windows.Forms.TabPage
    Friend WithEvents tvMIBWalkTree As System.Windows.Forms.TreeView
    Friend WithEvents btnSnmpWalkRefresh As System.Windows.Forms.Button
    Friend WithEvents txtSnmpWalkName As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txtSnmpWalkModule As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txtSnmpWalkValue As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txtSnmpWalkOid As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents rtbSnmpWalkDescription As System.Windows.Forms.RichTextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    ''' <summary>
    ''' These two radio buttons sit together, so checking one clears the other when they share a
    ''' container, and the walk results can be shown only one way at a time.
    ''' </summary>
    Friend WithEvents rbSnmpWalkViewStyleTree As System.Windows.Forms.RadioButton
    Friend WithEvents rbSnmpWalkViewStyleList As System.Windows.Forms.RadioButton
    Friend WithEvents txtSnmpWalkType As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents gbSnmpWalkValues As System.Windows.Forms.GroupBox
#End Region

#Region "   Declarations    "
    'These are defines to determine what type device
    'are we editing, since the form is shared now (7/03)

    Private m_LocationID As Integer 'Keeps track of current Location ID or Devices Location
    Private m_intComputerID As Integer 'Holds current Computer ID


    ''' <summary>
    ''' As Integer fields, the device ID and type start at 0 until assigned, and the name field
    ''' starts as Nothing.
    ''' </summary>
    Private m_DeviceID As Integer
    Private m_DeviceType As Integer
    Private m_DeviceName As String
    Private objDB As MireVia.db 'Our Global Database Object
    Private tTip As ToolTip  'Stores the Tool Tips
    Private m_NextUpdateMinutes As String
    Private m_NextUpdateSeconds As String
    ''' <summary>
    ''' Both Boolean flags start as False.
    ''' </summary>
    Private SNMPLoading As Boolean
    Private m_bFastTalk As Boolean

    ''' <summary>
    ''' SharedTable MIBs.mib
    ''' </summary>
    Private m_GlobalMIBTable As DataTable

    ''' <summary>
    ''' A Dictionary keyed by String gives direct row lookup instead of scanning m_GlobalMIBTable,
    ''' and adding a second row under an existing key with Add throws an ArgumentException, so each
    ''' key must be unique.
    ''' </summary>
    Private m_GlobalMibTableDictionary As Dictionary(Of String, DataRow)

    Private m_LoadedOIDWalkResults As DataTable

    Private m_StorageDetailsTable As DataTable

    Private m_InterfaceIndexesTable As DataTable

    ''' <summary>
    ''' Two separate dialog instances are held, one for walk commands and one for OID commands, and
    ''' both stay Nothing until created.
    ''' </summary>
    Private m_SnmpWalkCommandForm As frmProbeWalkCommandDialog
    Private m_SetOidCommandForm As frmProbeOidCommandDialog
    Private m_CurrentSnmpWalkCommandID As Integer

    ''' <summary>
    ''' The summary graph's visible range is kept as integer start and end indexes with integer Y
    ''' bounds, while the breakdown graph below keeps its range as ZedGraph.XDate values, so the two
    ''' graphs are zoomed on different axis kinds.
    ''' </summary>
    Private m_InterfaceGraphSummaryStartIndex As Integer
    Private m_InterfaceGraphSummaryEndIndex As Integer
    Private m_InterfaceGraphSummaryYMax As Integer
    Private m_InterfaceGraphSummaryYMin As Integer
    Private m_InterfaceGraphSummaryCurrentZoom As Integer

    ''' <summary>
    ''' ZedGraph.XDate is a structure, so these two fields hold default values rather than Nothing
    ''' before they are assigned.
    ''' </summary>
    Private m_InterfaceGraphBreakdownStartDate As ZedGraph.XDate
    Private m_InterfaceGraphBreakdownEndDate As ZedGraph.XDate
    Private m_InterfaceGraphBreakdownCurrentZoom As Integer

    ''' <summary>
    ''' When a user clicks the fast talk button, sets the interface index to the selected index.
    ''' When the graph data is loaded and the interface index field value has been loaded,
    ''' If this value is set, then the info dialog is opened showing the device interface's statistics.
    ''' </summary>
    Private m_InterfaceIndexToOpenOnFormLoad As Integer

    Private m_InterfaceGraphBookmarkCheckChangedProgrammatically As Boolean

    ''' <summary>
    ''' Integer keys map to text here, and an indexer read of a missing key throws
    ''' KeyNotFoundException, whereas TryGetValue returns False.
    ''' </summary>
    Private m_OIDObjectTypes As Dictionary(Of Integer, String)

    ''' <summary>
    ''' Both the keys and the values of this lookup are strings, and a key can appear only once.
    ''' </summary>
    Private m_PrinterErrors As Dictionary(Of String, String)

    ''' <summary>
    ''' The flag starts as False.
    ''' </summary>
    Private formLoaded As Boolean
    ''' <summary>
    ''' At class level Dim means Private, and both arrays are Nothing until assigned, so a For Each
    ''' over either one before that throws a NullReferenceException.
    ''' </summary>
    Dim protocolVersions() As Selector
    Dim SNMPV3Controls() As System.Windows.Forms.Control


    ''' <summary>
    ''' Holds template fields by Template.ReportName
    ''' </summary>
    ''' <remarks></remarks>
    Private _customDataLookup As Dictionary(Of String, TemplateCustomDataInformation)

#End Region

End Class
