Imports System.Data.SqlClient
Imports EvvaLin.Data.SeekingAttributes
Imports System.Web
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports Interfaces.Supportcase
Imports EvvaLin.Data
Imports EvvaLin.Data.Models
Imports DevExpressExtensions.Xtra
Imports DevExpress.Utils
Imports DevExpressExtensions
Imports UI.Presentation
Imports Interfaces.Computers
Imports EvvaLin.Controls.Clients

Partial Public Class frmClients
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each Friend WithEvents field is turned into a property whose setter unhooks any
    ''' Handles-clause handlers from the old control and hooks them to the new one. Reassigning a
    ''' field therefore moves its event wiring to the new control instead of leaving it on the
    ''' discarded one. Friend lets other code in the same assembly reach these controls directly.
    ''' </summary>
    Friend WithEvents txtCountry As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tpgProjects As System.Windows.Forms.TabPage
    ''' <summary>
    ''' In Details view, a ListView shows an item's Text under the first column and each SubItem
    ''' under the next column by index. The subitems added to this list must therefore follow the
    ''' order of the six headers declared after it.
    ''' </summary>
    Friend WithEvents lstProjects As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' ProjectMenu and the other ContextMenu fields use the older MenuItem classes. Their items
    ''' cannot be added to a ContextMenuStrip such as AssociatedComputersContextMenu, which takes
    ''' ToolStripMenuItem entries instead.
    ''' </summary>
    Friend WithEvents ProjectMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    ''' <summary>
    ''' A TextBox's Text is a String, so an hours value read from here has to be parsed before any
    ''' arithmetic. An empty box yields an empty string, not zero, and parsing that needs its own
    ''' handling.
    ''' </summary>
    Friend WithEvents txtSupportHours As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' While no entry is chosen, a ComboBox reports SelectedIndex as -1 and SelectedItem as
    ''' Nothing, so reading the contract selection has to allow for that case.
    ''' </summary>
    Friend WithEvents cbxSupportContract As System.Windows.Forms.ComboBox
    Friend WithEvents txtExternalID As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Unless ThreeState is turned on, a CheckBox only toggles between Checked and Unchecked, so
    ''' the Checked property alone covers its whole state.
    ''' </summary>
    Friend WithEvents chkSupport As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnCRM As System.Windows.Forms.Button
    ''' <summary>
    ''' A Windows Forms Splitter resizes the control docked just before it in the z-order. The
    ''' docking order of these splitters and their neighbouring panels therefore decides which panel
    ''' each one drags.
    ''' </summary>
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter4 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter5 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter6 As System.Windows.Forms.Splitter
    ''' <summary>
    ''' Controls that share this ImageList point at its images by index or by key. Inserting or
    ''' removing an image shifts every later index and changes what any index-based reference
    ''' displays.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnPhone As System.Windows.Forms.Button
    Friend WithEvents chkDisabled As System.Windows.Forms.CheckBox
    Friend WithEvents tpgContacts As System.Windows.Forms.TabPage
    Friend WithEvents tpgExtra As System.Windows.Forms.TabPage
    Friend WithEvents grpExtraData As System.Windows.Forms.GroupBox
    Friend WithEvents tpgProductKeys As System.Windows.Forms.TabPage
    Friend WithEvents tpgLicenses As System.Windows.Forms.TabPage
    ''' <summary>
    ''' As with lstProjects, the four headers that follow set the column order that each license
    ''' item's subitems must match.
    ''' </summary>
    Friend WithEvents lstLicense As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader30 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader31 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader32 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader33 As System.Windows.Forms.ColumnHeader
    Friend WithEvents KeyMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem27 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem30 As System.Windows.Forms.MenuItem
    Friend WithEvents LicenseMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuRefresh As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem33 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem34 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem35 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem36 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem37 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem38 As System.Windows.Forms.MenuItem
    Friend WithEvents tpgPerm As System.Windows.Forms.TabPage
    Friend WithEvents pnlPermissions As System.Windows.Forms.Panel
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents gbxPerm As System.Windows.Forms.GroupBox
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The permChk checkboxes declared in this class are numbered 1 to 21 and 28 to 30. They are
    ''' declared in descending runs of three, each next to a label. Any code that locates one by
    ''' building its name from a number would have to use exactly these numbers.
    ''' </summary>
    Friend WithEvents permChk21 As System.Windows.Forms.CheckBox
    Friend WithEvents permChk20 As System.Windows.Forms.CheckBox
    Friend WithEvents permChk19 As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents permChk18 As System.Windows.Forms.CheckBox
    Friend WithEvents permChk17 As System.Windows.Forms.CheckBox
    Friend WithEvents permChk16 As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents permChk15 As System.Windows.Forms.CheckBox
    Friend WithEvents permChk14 As System.Windows.Forms.CheckBox
    Friend WithEvents permChk13 As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents permChk12 As System.Windows.Forms.CheckBox
    Friend WithEvents permChk11 As System.Windows.Forms.CheckBox
    Friend WithEvents permChk10 As System.Windows.Forms.CheckBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents permChk9 As System.Windows.Forms.CheckBox
    Friend WithEvents permChk8 As System.Windows.Forms.CheckBox
    Friend WithEvents permChk7 As System.Windows.Forms.CheckBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A ListBox stores its items as Object and shows them through ToString unless DisplayMember
    ''' names a property. What appears in the group list therefore depends on the type of each item
    ''' added.
    ''' </summary>
    Friend WithEvents lstUserGroups As System.Windows.Forms.ListBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cmUserGroups As System.Windows.Forms.ContextMenu
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents permChk30 As System.Windows.Forms.CheckBox
    Friend WithEvents permChk29 As System.Windows.Forms.CheckBox
    Friend WithEvents permChk28 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel28 As System.Windows.Forms.Panel
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents permChk6 As System.Windows.Forms.CheckBox
    Friend WithEvents permChk5 As System.Windows.Forms.CheckBox
    Friend WithEvents permChk4 As System.Windows.Forms.CheckBox
    Friend WithEvents permChk3 As System.Windows.Forms.CheckBox
    Friend WithEvents permChk2 As System.Windows.Forms.CheckBox
    Friend WithEvents permChk1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlExtraData As System.Windows.Forms.Panel
    Friend WithEvents mnuTickets As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem40 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem41 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem42 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem43 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem39 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemPassword As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemPassDel As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemLicencedApp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemLicDel As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemProject As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemProjDel As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemProdkey As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemProdDel As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemDocDel As System.Windows.Forms.MenuItem
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtNewTicketNotification As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    ''' <summary>
    ''' Because objTickets, objPasswords and objProductKeys are declared WithEvents, any events
    ''' their types raise can be bound with Handles clauses, in the same way as for the standard
    ''' controls.
    ''' </summary>
    Friend WithEvents objTickets As ucTicketsList
    Friend WithEvents objPasswords As ucPasswords
    Friend WithEvents objProductKeys As LabListView
    Friend WithEvents chkHideClient As CheckBox
    Friend WithEvents tpgStatus As TabPage
    Friend WithEvents UcStatus1 As ucStatus
    Friend WithEvents tpgManagedServices As TabPage
    Friend WithEvents ClientManagedServicesView As ClientManagedServicesControl
    ''' <summary>
    ''' A SplitContainer carries its own two panels and splitter, so unlike the standalone Splitter
    ''' fields its layout does not depend on docking order. SplitterDistance is counted in pixels
    ''' from the left edge when Orientation is Vertical and from the top edge when it is Horizontal.
    ''' </summary>
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents AssociatedComputersLabel As Label
    ''' <summary>
    ''' Unlike the ContextMenu fields above, this ContextMenuStrip holds ToolStripMenuItem entries,
    ''' such as the one declared next.
    ''' </summary>
    Friend WithEvents AssociatedComputersContextMenu As ContextMenuStrip
    Friend WithEvents RemoveAssociatedComputerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Panel1 As Panel
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents tpgComputers As TabPage
    Friend WithEvents tpgNetworkDevices As TabPage
    Friend WithEvents TicketSettingsGroupBox As GroupBox
    Friend WithEvents GlobalTicketCategoryLabel As Label
    Friend WithEvents GlobalTicketLabel As Label
    Friend WithEvents TicketCategoryComboBox As ComboBox
    Friend WithEvents TrayCategoryLabel As Label
    Friend WithEvents MenuItemDocOpen As MenuItem

#Region "Variables"
    ''' <summary>
    ''' At class level, Dim declares a Private field. m_GUID starts as Nothing, and VB's = operator
    ''' on strings treats Nothing as equal to "", so a test such as m_GUID = "" is True both before
    ''' assignment and after an empty value is stored.
    ''' </summary>
    Dim m_GUID As String
    ''' <summary>
    ''' Like m_GUID, m_permid starts as Nothing and compares equal to "" under =.
    ''' </summary>
    Dim m_permid As String
    ''' <summary>
    ''' Hashtable keys and values are typed as Object, so every read needs a cast. Looking up a
    ''' missing key returns Nothing instead of throwing. Calling Add with a key that is already
    ''' present throws ArgumentException, while assigning through the indexer replaces the old
    ''' value.
    ''' </summary>
    Dim Perms As Hashtable
    ''' <summary>
    ''' Boolean fields start as False, so m_ShowFinishedProjects and m_beenWarned both begin False
    ''' until code sets them. Writing Private, as on the next line, has the same effect as Dim here.
    ''' </summary>
    Dim m_ShowFinishedProjects As Boolean
    Private m_beenWarned As Boolean
    ''' <summary>
    ''' This field starts at 0, which is also the index of the first tab. A stored 0 alone therefore
    ''' cannot tell "never recorded" apart from "the first tab was the last one shown".
    ''' </summary>
    Dim m_lastTabIndex As Integer
    ''' <summary>
    ''' DateTime is a value type, so this holds DateTime.MinValue rather than Nothing until it is
    ''' set.
    ''' </summary>
    Dim RecordDate As DateTime

    ''' <summary>
    ''' One ToolTip component can hold text for many controls through SetToolTip. This field is
    ''' Nothing until an instance is assigned, so calling a member on it before then throws
    ''' NullReferenceException.
    ''' </summary>
    Dim tTip As ToolTip
    ''' <summary>
    ''' mLimitBy is Nothing until assigned. Under the = operator, Nothing and "" compare equal, so a
    ''' test against "" cannot tell an unset value from an empty one.
    ''' </summary>
    Private mLimitBy As String
    ''' <summary>
    ''' Int32 is the same type as Integer. PageNo and PageCount both start at 0. While PageCount is
    ''' 0, integer division by it with \ throws DivideByZeroException, whereas / converts to Double
    ''' and returns Infinity or NaN without throwing.
    ''' </summary>
    Private PageNo As Int32
    Private PageCount As Int32

    ''' <summary>
    ''' It is held by its interface type, so any IManagedServiceRepository implementation can be
    ''' assigned. It is Nothing until one is.
    ''' </summary>
    Private m_ManagedServiceRepository As IManagedServiceRepository
#End Region

End Class
