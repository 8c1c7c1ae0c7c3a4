' Holds the control field declarations for one part of the partial frmOutput form: context menus,
' menu items, a timer, panels, splitters, labels, list views with their column headers, tab pages
' and several custom control types. The part has no logic. Every field is declared WithEvents, so
' a Handles clause anywhere in the class binds to whatever object the field holds at the time. The
' Imports at the top apply only to this file and let it name members of those namespaces without
' qualifying them; importing the Thread class brings its shared members into scope.
Imports System.Threading.Thread
Imports System.Net.Dns
Imports System.Net.NetworkInformation
Imports System.Management

Partial Public Class frmOutput
    Inherits System.Windows.Forms.Form


#Region " Variables "


#End Region
#Region "Control Declarations"
    ''' <summary>
    ''' This is the only Private field, so other classes in the assembly cannot reach it, unlike the
    ''' Friend controls below. Because it is WithEvents, assigning a new clsFileWatcher detaches
    ''' handlers from the old instance and attaches them to the new one. Setting it to Nothing stops
    ''' those handlers from running.
    ''' </summary>
    Private WithEvents m_ssWatcher As clsFileWatcher
    ''' <summary>
    ''' These are the older ContextMenu type rather than ContextMenuStrip. A ContextMenu appears
    ''' only after it is assigned to a control's ContextMenu property or shown explicitly with Show.
    ''' </summary>
    Friend WithEvents mnuScreenshot As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuDrives As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuIncidents As System.Windows.Forms.ContextMenu
    ''' <summary>
    ''' Single MenuItem fields sit among the menus so their Click events can be handled by name
    ''' through Handles clauses. Items without fields can only be wired with AddHandler.
    ''' </summary>
    Friend WithEvents mnuReDirectors As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRunCMD As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCommand As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuMapDrive As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuProcess As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuServices As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuTasks As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuSoftware As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuPrinters As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuEditConfig As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSharing As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuPendingCommands As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuQuickLinks As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuCrossRef As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEventLogs As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuUsers As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuHotFixes As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuPendingProbeCommands As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuProbeSNMPTrapsReceived As System.Windows.Forms.ContextMenu
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread. Its handler can therefore touch controls
    ''' directly, and a slow handler delays painting and input. Tick fires only while Enabled is
    ''' true.
    ''' </summary>
    Friend WithEvents tmrStatus As System.Windows.Forms.Timer
    Friend WithEvents cbxSSNo As System.Windows.Forms.ComboBox
    Friend WithEvents pnlDrives As System.Windows.Forms.Panel
    Friend WithEvents boxSystem As System.Windows.Forms.GroupBox
    Friend WithEvents lblUsedGB As System.Windows.Forms.Label
    Friend WithEvents lblSystemDrive As System.Windows.Forms.Label
    Friend WithEvents lblModel As System.Windows.Forms.Label
    Friend WithEvents lblFileSystem As System.Windows.Forms.Label
    Friend WithEvents lblFreeGB As System.Windows.Forms.Label
    Friend WithEvents lblCapacityGB As System.Windows.Forms.Label
    Friend WithEvents lblType As System.Windows.Forms.Label
    ''' <summary>
    ''' A Splitter resizes the control docked next to it on the same edge. Its order in the parent's
    ''' Controls collection therefore decides which panel it drags, so reordering these fields'
    ''' controls can change the layout.
    ''' </summary>
    Friend WithEvents Splitter32 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter31 As System.Windows.Forms.Splitter
    Friend WithEvents pnlWelcome_Middle As System.Windows.Forms.Panel
    Friend WithEvents Splitter33 As System.Windows.Forms.Splitter
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents barMeter As LT_Meter
    Friend WithEvents barMemory As LT_Meter
    Friend WithEvents keyFreeSpace As Legend
    Friend WithEvents keyUsedSpace As Legend
    Friend WithEvents splitBar_EvvaLin As System.Windows.Forms.Splitter
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents txtBandwidth As System.Windows.Forms.TextBox
    Friend WithEvents Label90 As System.Windows.Forms.Label
    ''' <summary>
    ''' A TabPage shows nothing until it is added to a TabControl's TabPages collection.
    ''' </summary>
    Friend WithEvents tabMonitors As System.Windows.Forms.TabPage
    Friend WithEvents lstSAgentDisplay As System.Windows.Forms.ListView
    ''' <summary>
    ''' Column headers are fields so code can change their Text or Width directly. A header appears
    ''' only after it is added to a ListView's Columns collection, and the order of that collection
    ''' sets the subitem index each column shows.
    ''' </summary>
    Friend WithEvents ColumnHeader128 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader129 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader130 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader131 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader132 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader133 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader134 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader135 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader136 As System.Windows.Forms.ColumnHeader
    Friend WithEvents pieDrive As DalteVo
    Friend WithEvents colDrives_Frag As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDrives_FFrag As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents pnlSellShadowProtect As System.Windows.Forms.Panel
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents txtCurrentDirectory As System.Windows.Forms.TextBox
    Friend WithEvents tabScripts As System.Windows.Forms.TabPage
    Friend WithEvents lstScripts As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader137 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader138 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader139 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader140 As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnlExtraData As System.Windows.Forms.Panel
    Friend WithEvents txtScriptLog As System.Windows.Forms.TextBox
    Friend WithEvents tabRSOP As System.Windows.Forms.TabPage
    ''' <summary>
    ''' A TreeView only displays nodes added to its Nodes collection or to child nodes. Clearing
    ''' Nodes removes the whole tree at once.
    ''' </summary>
    Friend WithEvents treeRSOP As System.Windows.Forms.TreeView
    Friend WithEvents Splitter38 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter39 As System.Windows.Forms.Splitter
    Friend WithEvents txtHFixDesc As System.Windows.Forms.TextBox
    Friend WithEvents Splitter40 As System.Windows.Forms.Splitter
    Friend WithEvents txtCommandDesc As System.Windows.Forms.TextBox
    Friend WithEvents Splitter41 As System.Windows.Forms.Splitter
    Friend WithEvents lstHActions As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader143 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader144 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader145 As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' WithEvents fields like these are properties behind the scenes. Assigning them is a little
    ''' slower than assigning a plain field, because each assignment unhooks and rehooks the event
    ''' handlers.
    ''' </summary>
    Friend WithEvents ColumnHeader146 As System.Windows.Forms.ColumnHeader
#End Region
End Class
