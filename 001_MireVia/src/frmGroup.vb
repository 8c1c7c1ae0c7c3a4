' Declares the controls and working state of frmGroup, a Windows Forms form split across partial
' class files. The fields cover tab pages, nested tab controls, list views, combo boxes, check
' boxes, buttons, a context menu, and MireVia controls for scheduled scripts, device monitors,
' managed services and permissions. None of the fields has an initializer, so each one holds
' Nothing, zero or False until other members of the partial class assign it. Per-tab state is kept
' in two dictionaries that share TabPage keys.
Imports EvvaLin.Extensions
Imports EvvaLin.Framework.Validations
Imports EvvaLin.Framework.Validations.Validators
Imports EvvaLin.Framework.Validations.Rules
Imports EvvaLin.Properties
Imports EvvaLin.Settings
Imports EvvaLin.Util.ReflectionUtil
Imports EvvaLin.UI
Imports EvvaLin.Util.CollectionUtils
Imports EvvaLin.Classes
Imports EvvaLin.Framework.Logging
Imports EvvaLin.Framework.Security
Imports EvvaLin.Framework
Imports EvvaLin.Framework.Security.Token
Imports EvvaLin.Interfaces
Imports EvvaLin.Extensions.Delegates
Imports EvvaLin.Security
Imports EvvaLin.SplashScreen
Imports EvvaLin.Timers
Imports EvvaLin.UI.Controls

Imports MireVia.API

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmGroup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Typed as the IContainer interface, so the component container it holds is chosen wherever it
    ''' is assigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' These controls are declared WithEvents so that methods of the class can handle their events
    ''' through Handles clauses. Assigning a new object to one of these fields detaches those
    ''' handlers from the old object and attaches them to the new one.
    ''' </summary>
    Friend WithEvents tpgComputers As System.Windows.Forms.TabPage
    Friend WithEvents tpgNetworkDevices As System.Windows.Forms.TabPage
    Friend WithEvents tpgContacts As System.Windows.Forms.TabPage
    Friend WithEvents tcComputers As System.Windows.Forms.TabControl
    Friend WithEvents tpgComputersInternalMonitors As System.Windows.Forms.TabPage
    Friend WithEvents tpgComputersRemoteMonitors As System.Windows.Forms.TabPage
    Friend WithEvents tpgComputersPatches As System.Windows.Forms.TabPage
    Friend WithEvents AutoJoinSearchesGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents AutoJoinSearchesComputersLabel As System.Windows.Forms.Label
    Friend WithEvents TemplatesNameLabel As System.Windows.Forms.Label
    Friend WithEvents RunNetworkDeviceJoinButton As System.Windows.Forms.Button
    Friend WithEvents chkLimitNetworkDevicesToSearches As System.Windows.Forms.CheckBox
    Friend WithEvents AutoJoinSearchesNetworkDevicesLabel As System.Windows.Forms.Label
    Friend WithEvents cbxAutoJoinNetworkDevices As System.Windows.Forms.ComboBox
    Friend WithEvents chkLimitContactsToSearches As System.Windows.Forms.CheckBox
    Friend WithEvents AutoJoinSearchesContactsLabel As System.Windows.Forms.Label
    Friend WithEvents cbxAutoJoinContacts As System.Windows.Forms.ComboBox
    Friend WithEvents RunContactJoinButton As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents MainTabOuterTableLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents AutoJoinSearchesTableLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tcNetworkDevices As System.Windows.Forms.TabControl
    Friend WithEvents tpgNetworkDevicesScheduledScripts As System.Windows.Forms.TabPage
    Friend WithEvents tpgNetworkDevicesMonitors As System.Windows.Forms.TabPage
    Friend WithEvents tcContacts As System.Windows.Forms.TabControl
    Friend WithEvents tpgContactsScheduledScripts As System.Windows.Forms.TabPage
    Friend WithEvents chkContactsJoinComputers As System.Windows.Forms.CheckBox
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' ContextMenu and MenuItem are the older Windows Forms menu classes, not ContextMenuStrip and
    ''' ToolStripMenuItem. Their items are handled through MenuItem events.
    ''' </summary>
    Friend WithEvents ComputerRemoteMonitorsContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents CompRemoteMonitorDeleteMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents CompRemoteMonitorDuplicateMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents tpgComputerScheduledScripts As System.Windows.Forms.TabPage
    Friend WithEvents ComputersScheduledScripts As MireVia.GroupScheduledScripts
    Friend WithEvents GroupNetDevScheduledScripts As MireVia.GroupScheduledScripts
    Friend WithEvents GroupContactScheduledScripts As MireVia.GroupScheduledScripts
    Friend WithEvents PermsEdit As MireVia.PermissionsDetailEdit
    Friend WithEvents tpgComputersMembers As System.Windows.Forms.TabPage
    Friend WithEvents ComputersListView As MireVia.LabListView
    Friend WithEvents tpgNetworkDevicesMembers As System.Windows.Forms.TabPage
    Friend WithEvents NetworkDevicesListView As MireVia.LabListView
    Friend WithEvents tpgContactsMembers As System.Windows.Forms.TabPage
    Friend WithEvents ContactsListView As MireVia.LabListView
    Friend WithEvents tpgManagedServices As System.Windows.Forms.TabPage
    Friend WithEvents GroupManagedServicesControl As MireVia.GroupManagedServicesControl
    Friend WithEvents RemoteMonitorDetailsTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupDeviceMonitors As MireVia.GroupDeviceMonitors
    Friend WithEvents advancedOptionsBtn As System.Windows.Forms.Button

    Private objDB As db
    ''' <summary>
    ''' Integers default to 0, so any code that reads this field before it is assigned sees 0.
    ''' </summary>
    Private m_GroupID As Integer
    Private m_PermId As Integer
    ''' <summary>
    ''' This list is Nothing until it is created, so any Add or loop over it must wait until it has
    ''' been assigned.
    ''' </summary>
    Private m_ParentGroupIDs As List(Of Integer)
    Private tTip As System.Windows.Forms.ToolTip
    Private parents As String
    Private children As String
    ''' <summary>
    ''' Booleans start as False, so this flag reads False until it is set.
    ''' </summary>
    Private m_Loading As Boolean
    Private m_beenWarned As Boolean
    ''' <summary>
    ''' Holds a TabPage reference that stays Nothing until a tab is stored in it.
    ''' </summary>
    Private TopTabControl_LastSelectedTab As System.Windows.Forms.TabPage
    Private NewLine As String
    ''' <summary>
    ''' TabPage does not override Equals, so keys match by object reference. Reading a missing key
    ''' through the indexer throws KeyNotFoundException, while TryGetValue or ContainsKey avoid that
    ''' exception.
    ''' </summary>
    Private tabLoaded As Dictionary(Of System.Windows.Forms.TabPage, Boolean)
    Private _groupPreviewForm As GroupPreview

    ''' <summary>
    ''' Keyed by the same TabPage objects as tabLoaded, so a page can have an entry in either
    ''' dictionary, both, or neither.
    ''' </summary>
    Private tabLoaders As Dictionary(Of System.Windows.Forms.TabPage, TabLoader)
    Private permsDao As GroupPermissionDAO
    Private permViewModel As PermissionsViewModel


    ''' <summary>
    ''' KeyValuePair is a structure, so this field is never Nothing. Until it is assigned, both its
    ''' Key and its Value are Nothing.
    ''' </summary>
    Private pair As KeyValuePair(Of String, String)

#Region "Declarations"
    ''' <summary>
    ''' Dim at class level declares a Private field, so stateBased is visible only inside this
    ''' class.
    ''' </summary>
    Dim stateBased As Boolean

    Private LanguageOverrideValues As Dictionary(Of String, String)

    Private __GetLocalizedPerfNameFromRegistry As PerfCounterRegistryNameCollection

    ''' <summary>
    ''' The field is typed as an interface, so any IManagedServiceRepository implementation can be
    ''' assigned to it.
    ''' </summary>
    Dim m_ManagedServiceRepository As IManagedServiceRepository

#End Region
End Class
