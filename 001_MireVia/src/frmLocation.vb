' Declares, as one part of a partial Windows Forms form class, the fields that hold the form's
' child controls and a small set of private state values. No method bodies appear here. Each
' control field is Friend WithEvents, so event handlers in the class can bind to it with Handles
' clauses. Assigning a new control instance to such a field detaches those handlers from the old
' instance and attaches them to the new one. The private fields at the end have no initializers,
' so each starts at its type's default (False, 0, DateTime.MinValue or Nothing) until a method
' assigns it.
Imports System.ComponentModel
Imports AxVisioViewer
Imports EvvaLinAnalytics.Models
Imports EvvaLinCommon
Imports IxbeDor
Imports MireVia.LandeFen
Imports MireVia.Location
Imports MireVia.TCP_Classes
Imports MySql.Data.MySqlClient
Imports nsoftware.IPWorks
Imports INamesCache = EvvaLinCommon.INamesCache


Partial Public Class frmLocation
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend rather than Private lets any code in the same assembly reach these controls directly,
    ''' so renaming or removing one can break references outside this class as well as the Handles
    ''' clauses that name it.
    ''' </summary>
    Friend WithEvents boxClients As System.Windows.Forms.GroupBox
    Friend WithEvents pnlNotes As System.Windows.Forms.Panel
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents lblNotes As System.Windows.Forms.Label
    Friend WithEvents pnlContact As System.Windows.Forms.Panel
    Friend WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents lblFax As System.Windows.Forms.Label
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents lblPhone As System.Windows.Forms.Label
    Friend WithEvents pnlCityInfo As System.Windows.Forms.Panel
    Friend WithEvents txtZip As System.Windows.Forms.TextBox
    Friend WithEvents lblZip As System.Windows.Forms.Label
    Friend WithEvents txtState As System.Windows.Forms.TextBox
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents pnlAddress1 As System.Windows.Forms.Panel
    Friend WithEvents Address2Panel As System.Windows.Forms.Panel
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents Address2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents pnlCompany As System.Windows.Forms.Panel
    Friend WithEvents cbxContact As System.Windows.Forms.ComboBox
    Friend WithEvents lblContact As System.Windows.Forms.Label
    Friend WithEvents pnlDspName As System.Windows.Forms.Panel
    Friend WithEvents lblLastedit As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnAddNew As System.Windows.Forms.Button
    Friend WithEvents TabControlLocationSettings As System.Windows.Forms.TabControl
    Friend WithEvents tpgGeneral As System.Windows.Forms.TabPage
    Friend WithEvents tpgVisio As System.Windows.Forms.TabPage
    Friend WithEvents tpgVisio2 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' ContextMenu and MenuItem are the older System.Windows.Forms menu classes rather than
    ''' ContextMenuStrip and ToolStripMenuItem, so their handlers use the Click and Popup events of
    ''' those classes.
    ''' </summary>
    Friend WithEvents MenuVisio As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnMapQuest As System.Windows.Forms.Button
    Friend WithEvents txtCountry As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tpgInfo As System.Windows.Forms.TabPage
    Friend WithEvents pnlSchedule As System.Windows.Forms.Panel
    Friend WithEvents lblSchedule As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtRouterPort As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbxRouters As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cbxPasswords As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grpExtraData As System.Windows.Forms.GroupBox
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents btnPhone As System.Windows.Forms.Button
    Friend WithEvents MenuPasswords As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents tpgPasswords As System.Windows.Forms.TabPage
    Friend WithEvents tpgBackup As System.Windows.Forms.TabPage
    Friend WithEvents gbxExtensions As System.Windows.Forms.GroupBox
    Friend WithEvents pnFilter4 As System.Windows.Forms.Panel
    ''' <summary>
    ''' These check boxes are split across four panels in uneven runs, and their numbers do not
    ''' follow panel order, so code that walks a panel's Controls collection will not see them in
    ''' numeric order.
    ''' </summary>
    Friend WithEvents CheckBox31 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox32 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox33 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox34 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox35 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox36 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox37 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox38 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox39 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox40 As System.Windows.Forms.CheckBox
    Friend WithEvents pnFilter3 As System.Windows.Forms.Panel
    Friend WithEvents CheckBox21 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox22 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox23 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox24 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox25 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox26 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox27 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox28 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox29 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox30 As System.Windows.Forms.CheckBox
    Friend WithEvents pnFilter2 As System.Windows.Forms.Panel
    Friend WithEvents CheckBox16 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox17 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox18 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox19 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox20 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox15 As System.Windows.Forms.CheckBox
    Friend WithEvents pnFilter1 As System.Windows.Forms.Panel
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel54 As System.Windows.Forms.Panel
    Friend WithEvents tbSize As System.Windows.Forms.TrackBar
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Panel49 As System.Windows.Forms.Panel
    Friend WithEvents txtBackupSize As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Panel47 As System.Windows.Forms.Panel
    Friend WithEvents txtBackupPass As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dtpNextRun As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbxInterval As System.Windows.Forms.ComboBox
    Friend WithEvents lblRepeat As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chkbackup As System.Windows.Forms.CheckBox
    Friend WithEvents btnBackup As System.Windows.Forms.Button
    Friend WithEvents gbxBackup As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbxGroup As System.Windows.Forms.ComboBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents txtBackupDir As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents pnlExtraData As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tpgDeployment As System.Windows.Forms.TabPage
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents cbxTemplate As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents txtSCExtra2 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtSCExtra1 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtSCRouterIP As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents txtSCPass As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtSCUser As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtSCDrive As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    ''' <summary>
    ''' These fields are typed as the program's own control classes rather than framework controls,
    ''' and WithEvents still applies, but a Handles clause can only name events that these types
    ''' expose.
    ''' </summary>
    Friend WithEvents MaintenanceWindowSelector As ucMaintenanceWindowSelector
    Friend WithEvents AlertTemplateSelector As ucAlertTemplateSelector
    Friend WithEvents objPasswords As ucPasswords
    Friend WithEvents tpgSnmpSettings As System.Windows.Forms.TabPage
    Friend WithEvents gbMainSnmpV3Settings As System.Windows.Forms.GroupBox
    Friend WithEvents textBoxSelfProbingV1ComunityName As System.Windows.Forms.TextBox
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents cbSelfProbeSnmpVersion As System.Windows.Forms.ComboBox
    Friend WithEvents Label116 As System.Windows.Forms.Label
    Friend WithEvents gbSelfProbingSnmpV3 As System.Windows.Forms.GroupBox
    Friend WithEvents checkBoxSelfProbeRevealPassword As System.Windows.Forms.CheckBox
    Friend WithEvents comboBoxSelfProbeEncrMethod As System.Windows.Forms.ComboBox
    Friend WithEvents comboBoxSelfProbeAuthMethod As System.Windows.Forms.ComboBox
    Friend WithEvents Label121 As System.Windows.Forms.Label
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents TextBoxSelfProbeV3EncPassword As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxSelfProbeV3AuthPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label123 As System.Windows.Forms.Label
    Friend WithEvents TextBoxSelfProbeV3UserName As System.Windows.Forms.TextBox
    Friend WithEvents Label124 As System.Windows.Forms.Label
    Friend WithEvents Label125 As System.Windows.Forms.Label
    Friend WithEvents tpgStatus As System.Windows.Forms.TabPage
    Friend WithEvents UcStatus1 As ucStatus
    Friend WithEvents ManagedServicesTabPage As System.Windows.Forms.TabPage
    Friend WithEvents LocationManagedServicesView As LocationManagedServicesControl
    Friend WithEvents tpgComputers As System.Windows.Forms.TabPage
    Friend WithEvents tpgNetworkDevices As System.Windows.Forms.TabPage
    Friend WithEvents tpgContacts As System.Windows.Forms.TabPage
    ''' <summary>
    ''' All three list views share one type, so a single handler can list several of them in one
    ''' Handles clause and use its sender argument to tell them apart.
    ''' </summary>
    Friend WithEvents ComputersListView As LabListView
    Friend WithEvents NetworkDevicesListView As LabListView
    Friend WithEvents ContactsListView As LabListView
    Friend WithEvents TicketSettingsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ClientTicketLabel As System.Windows.Forms.Label
    Friend WithEvents TicketCategoryComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents TrayCategoryLabel As System.Windows.Forms.Label
    Friend WithEvents Address2Label As System.Windows.Forms.Label
    Friend WithEvents ClientTicketCategoryLabel As System.Windows.Forms.Label

    ''' <summary>
    ''' Boolean fields with no initializer start as False.
    ''' </summary>
    Private V1Loaded As Boolean
    Private V2Loaded As Boolean
    ''' <summary>
    ''' Integer fields start at 0, so a zero here cannot by itself tell an unassigned value from one
    ''' deliberately set to 0.
    ''' </summary>
    Private m_LocationID As Integer
    Private m_ClientID As Integer
    ''' <summary>
    ''' Starts as Nothing, and any member access through it before it is assigned throws a
    ''' NullReferenceException.
    ''' </summary>
    Private objDB As db

    ''' <summary>
    ''' Unlike the designer controls, this is Private and not WithEvents, so Handles clauses cannot
    ''' bind to its events, and it stays Nothing until an instance is created and assigned.
    ''' </summary>
    Private tTip As ToolTip


    ''' <summary>
    ''' Both start at 0 until assigned.
    ''' </summary>
    Private V1ID As Integer
    Private V2ID As Integer
    ''' <summary>
    ''' All three DateTime fields start at DateTime.MinValue, so comparisons against them before
    ''' assignment treat them as earlier than any real timestamp.
    ''' </summary>
    Private V1Date As DateTime
    Private V2Date As DateTime
    Private RecordDate As DateTime

    ''' <summary>
    ''' Starts as False.
    ''' </summary>
    Private m_beenWarned As Boolean
    ''' <summary>
    ''' Starts at 0, which is also the index of a TabControl's first page, so before any assignment
    ''' this field reads the same as if the first tab had been recorded.
    ''' </summary>
    Private m_lastTabIndex As Integer
    ''' <summary>
    ''' Typed as an interface, so any implementation can be assigned here. It stays Nothing until
    ''' assigned, and calls through it before then throw a NullReferenceException.
    ''' </summary>
    Private m_ManagedServiceRepository As IManagedServiceRepository

End Class
