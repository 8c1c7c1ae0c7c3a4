' Holds the state of the application's main Windows Forms window: the menu, toolbar, tree, panel
' and status-bar controls whose events it handles, plus private fields for tree interaction,
' counters, timers, localization and shared messaging and permission objects. The two methods in
' the Delegates region work through the objFrmMain variable rather than Me, so they act on
' whichever form that variable holds, not on the instance that was called. Both wrap their single
' call in a Try block and pass any exception message to LogEvent with an "Error:" prefix, so that
' call's failure does not reach the caller. The Shared fields have one copy for the whole process,
' while every other field belongs to each form instance.
Option Strict On

Imports EvvaLin
Imports EvvaLin.Data
Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Interfaces.Security
Imports MireVia.BusinessLogic
Imports MireVia.BusinessLogic.Permissions
Imports MireVia.MessagingService
Imports MireVia.MessagingService.InternalCommands
Imports MireVia.MessagingService.RemoteCommands
Imports MireVia.MessagingService.ScriptSchedules
Imports UserContext = MireVia.BusinessLogic.Permissions.UserContext

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An IContainer that components can be added to, so that disposing the container disposes all
    ''' of them together.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' This is the System.Windows.Forms.MainMenu type, the menu bar object itself, as opposed to
    ''' the MenuItem named MainMenu declared below.
    ''' </summary>
    Friend WithEvents MainMainMenu As System.Windows.Forms.MainMenu
    Friend WithEvents treeMain As System.Windows.Forms.TreeView
    Friend WithEvents imgListNav As System.Windows.Forms.ImageList
    Friend WithEvents ViewMenu As System.Windows.Forms.MenuItem
    Friend WithEvents pnlTaskBar As System.Windows.Forms.Panel
    ''' <summary>
    ''' A MenuItem despite its name; the form's menu bar is MainMainMenu, so the two must not be
    ''' confused when wiring or renaming menu code.
    ''' </summary>
    Friend WithEvents MainMenu As System.Windows.Forms.MenuItem
    Friend WithEvents ViewMenu_RefreshClients As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu_Divider1 As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu_Exit As System.Windows.Forms.MenuItem
    Friend WithEvents WindowMenu As System.Windows.Forms.MenuItem
    Friend WithEvents ViewMenu_NavigationMenu As System.Windows.Forms.MenuItem
    Friend WithEvents pnlTree As System.Windows.Forms.Panel
    Friend WithEvents btnTreeClose As System.Windows.Forms.Button
    Friend WithEvents pnlFill As System.Windows.Forms.Panel
    Friend WithEvents ToolsMenu_ShowIDs As System.Windows.Forms.MenuItem
    Friend WithEvents NavSplitter As System.Windows.Forms.Splitter
    Friend WithEvents pnlNavTitle As System.Windows.Forms.Panel
    Friend WithEvents lblNavTitle As System.Windows.Forms.Label
    Friend WithEvents imgListMenu As System.Windows.Forms.ImageList
    Friend WithEvents ViewMenu_Console As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNew As System.Windows.Forms.ContextMenu
    Friend WithEvents WindowMenu_TileHorizontally As System.Windows.Forms.MenuItem
    Friend WithEvents WindowMenu_TileVertically As System.Windows.Forms.MenuItem
    Friend WithEvents WindowMenu_Cascade As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu_LogOff As System.Windows.Forms.MenuItem
    Friend WithEvents ViewMenu_Divider2 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_Options As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu_Import As System.Windows.Forms.MenuItem
    Friend WithEvents ImportMenu_SQLFile As System.Windows.Forms.MenuItem
    Friend WithEvents ViewMenu_Alerts As System.Windows.Forms.MenuItem
    Friend WithEvents imgListExtensions As System.Windows.Forms.ImageList
    Friend WithEvents ImportMenu_Contacts As System.Windows.Forms.MenuItem
    Friend WithEvents ImportMenu_Clients As System.Windows.Forms.MenuItem
    Friend WithEvents ImportMenu_Links As System.Windows.Forms.MenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.MenuItem
    Friend WithEvents HelpMenu_OnlineManual As System.Windows.Forms.MenuItem
    Friend WithEvents HelpMenu_About As System.Windows.Forms.MenuItem
    Friend WithEvents StatusMenu_InTheOffice As System.Windows.Forms.MenuItem
    Friend WithEvents StatusMenu_DoNotDisturb As System.Windows.Forms.MenuItem
    Friend WithEvents StatusMenu As System.Windows.Forms.MenuItem
    Friend WithEvents StatusMenu_OutOffice As System.Windows.Forms.MenuItem
    Friend WithEvents TimersMenu_AddTimer As System.Windows.Forms.MenuItem
    Friend WithEvents TimersMenu_Divider1 As System.Windows.Forms.MenuItem
    Friend WithEvents TimersMenu As System.Windows.Forms.MenuItem
    Friend WithEvents HelpMenu_CheckForUpdates As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu_Timesheet As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu_Search As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu_Quotes As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu_PartsOrder As System.Windows.Forms.MenuItem
    Friend WithEvents HelpMenu_ServerStatus As System.Windows.Forms.MenuItem
    Friend WithEvents StatusMenu_OutOffice_AF As System.Windows.Forms.MenuItem
    Friend WithEvents StatusMenu_OutOffice_GM As System.Windows.Forms.MenuItem
    Friend WithEvents StatusMenu_OutOffice_NS As System.Windows.Forms.MenuItem
    Friend WithEvents StatusMenu_OutOffice_TZ As System.Windows.Forms.MenuItem
    Friend WithEvents LinksMenu As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu_Dashboard As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_Divider1 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can read and change
    ''' controls directly without marshalling.
    ''' </summary>
    Friend WithEvents tmrTreeClick As System.Windows.Forms.Timer
    Friend WithEvents MainMenu_TechCenter As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu_Tickets As System.Windows.Forms.MenuItem
    Friend WithEvents ViewMenu_MonitoringAgents As System.Windows.Forms.MenuItem
    Friend WithEvents ViewMenu_NetworkMap As System.Windows.Forms.MenuItem
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents ViewMenu_Divider1 As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu_PrinterSetup As System.Windows.Forms.MenuItem
    Friend WithEvents prnDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents labelSearch As System.Windows.Forms.Label
    Friend WithEvents HelpMenu_HelpDocs As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_Divider3 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_UploadsDirectory As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_TransferDirectory As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_SnifferLogs As System.Windows.Forms.MenuItem
    Friend WithEvents HelpMenu_SubmitBug As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_Divider4 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_ReloadSystemCache As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_Reporting As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_CrystalReports As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_Access As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_Excel As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_Scribes As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu_TicketWizard As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_QuickConnect As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_Divider5 As System.Windows.Forms.MenuItem
    Friend WithEvents HelpMenu_ShowTips As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread unless SynchronizingObject is
    ''' set, so a handler that touches controls must marshal to the UI thread with Invoke or
    ''' BeginInvoke in that case.
    ''' </summary>
    Friend WithEvents tmMail As System.Timers.Timer
    Friend WithEvents tmRefresh As System.Timers.Timer
    Friend WithEvents ToolsMenu_RefreshNavigationTree As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_ReloadNavigationTree As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_Divider2 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_ChangeSystemPassword As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu_ClientSummary As System.Windows.Forms.MenuItem
    Friend WithEvents HelpMenu_PluginManager As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_Reporting_ReportManager As System.Windows.Forms.MenuItem
    Friend WithEvents HelpMenu_GettingStartedWizard As System.Windows.Forms.MenuItem
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents btnRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnNOC As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDashboard As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnTechCenter As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnMonitors As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnAlerts As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnTimesheet As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnTickets As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSearch As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnMessages As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlNav As System.Windows.Forms.Panel
    Friend WithEvents navMain As MireVia.ucNavigation
    Friend WithEvents MenuTools_Import_XMLExpansion As System.Windows.Forms.MenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pbMain As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents btnMyTickets As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents btnMyTimers As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents btnMyMessages As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents HelpMenu_SubmitLogs As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu_PatchManager As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_ChangePassword As System.Windows.Forms.MenuItem
    Friend WithEvents btnPatchManager As System.Windows.Forms.ToolStripButton
    Friend WithEvents DashboardsMenu As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_DataviewCreator As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_Marketplace As System.Windows.Forms.MenuItem
    Friend WithEvents pnlTunnels As System.Windows.Forms.Panel
    Friend WithEvents MainMenu_ScriptManager As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu_ProbeTemplates As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_URLLinkBuilder As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu_Messages As System.Windows.Forms.MenuItem
    Friend WithEvents HelpMenu_Divider3 As System.Windows.Forms.MenuItem
    Friend WithEvents HelpMenu_Divider1 As System.Windows.Forms.MenuItem
    Friend WithEvents HelpMenu_Divider2 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_DatabaseRestoreUtility As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_LanguagePackEditor As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_ManagedServiceCatalog As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenu_PermissionsManager As System.Windows.Forms.MenuItem
    Friend WithEvents FormLocalizer As EvvaLin.Interfaces.Localization.FormLocalizer
    Friend WithEvents btnLTNews As MireVia.ucLTNewsButton

#Region "Delegates"
    ''' <summary>
    ''' Passes the given window handle and objFrmMain's handle to LibWrap.SetParent and stores the
    ''' Integer it returns in a local. An exception from that call or from reading objFrmMain.Handle
    ''' is logged as "Error:" plus its message and the method returns normally.
    ''' </summary>
    Public Sub SetHandle(ByVal Handle As IntPtr)
        Try
            Dim i As Integer
            i = LibWrap.SetParent(Handle, objFrmMain.Handle)
        Catch ex As System.Exception
            LogEvent("Error:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a modal message box and returns the button the user picked. Message is bracketed only
    ''' so the parameter can share its name with the keyword-like identifier; it is used as an
    ''' ordinary string.
    ''' </summary>
    Public Function PopUpMessage(ByVal [Message] As String, ByVal Title As String, ByVal btns As MessageBoxButtons) As System.Windows.Forms.DialogResult
        Dim r As DialogResult
        Try
            ' Passing objFrmMain as the owner makes the box modal to that window rather than
            ' free-floating, so the user must answer it before returning to the main form.
            r = MessageBox.Show(objFrmMain, Message, Title, btns)
        Catch ex As System.Exception
            LogEvent("Error:" & ex.Message)
        End Try
        ' If MessageBox.Show threw, r was never assigned and still holds the enum default of zero,
        ' DialogResult.None, so a caller testing for OK or Yes sees a failed display as no choice
        ' rather than as consent.
        Return r
    End Function


#End Region

#Region "Tree-Rewrite"

    ''' <summary>
    ''' The trailing space keeps any text appended after the prefix separated from the final word.
    ''' </summary>
    Private Const TITLE_PREFIX As String = "EvvaLin Control Center "
    Private mSlot As Integer
    Private objDB As db
    Private tTip As ToolTip
    Private CloseMEDown As Boolean
    ''' <summary>
    ''' System.Threading.Timer has no events, so it cannot be WithEvents; its callback is supplied
    ''' at construction and runs on a thread-pool thread. Holding it in a field keeps the timer
    ''' reachable, since an unreferenced Threading.Timer can be garbage collected and stop firing.
    ''' </summary>
    Private tmrStatus As System.Threading.Timer
    Private tmrMailSlot As System.Threading.Timer

    ''' <summary>
    ''' The task context menu and its items are WithEvents so that Handles clauses can bind their
    ''' Click events; assigning a new object to one of these fields moves those bindings to the new
    ''' object.
    ''' </summary>
    Friend WithEvents mnuTask As ContextMenu
    Friend WithEvents mnuAgents As System.Windows.Forms.MenuItem
    Friend WithEvents mnuComputerScripts As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNetDeviceScripts As System.Windows.Forms.MenuItem
    Friend WithEvents mnuContactScripts As System.Windows.Forms.MenuItem
    Friend WithEvents mnuClientScripts As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReports As System.Windows.Forms.MenuItem
    Friend WithEvents mnuClients As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLocations As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRouterConfig As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCCommands As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCMenus As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCommands As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInstallApp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProbeCommands As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReportGen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDataView As System.Windows.Forms.MenuItem
#End Region

#Region "Structures"
#Region "Constants"

    Private Const GroupNode As Integer = 6
    Private Const ClientNode As Integer = 5
    Private Const contactNode As Integer = 4
    Private Const AdminNode As Integer = 2
#End Region

#Region "Friend Variables"
    ''' <summary>
    ''' Until first assigned this is DateTime.MinValue, so an elapsed-time check such as Now minus
    ''' LastClick made before any click yields an interval of many centuries and will pass any
    ''' threshold.
    ''' </summary>
    Private LastClick As DateTime

#End Region
#End Region

#Region "Tree Procedures"
#Region "Locals"
    Private TreeLeftClick As String
    Private TreeLastClick As String
    Private mTreeCursor As System.Windows.Forms.Cursor
    Private mTreeImage As System.Drawing.Bitmap
    Private mTreeIcon As System.Drawing.Icon
    ''' <summary>
    ''' Nothing until assigned, so code reading it must allow for no node being set.
    ''' </summary>
    Private TreeDrag As TreeNode
    Private TreeOverCount As Integer
#End Region

#End Region
    ''' <summary>
    ''' Both counters start at zero with each new form instance and are not shared between
    ''' instances.
    ''' </summary>
    Private RefreshCount As Integer
    Private LimitCounter As Integer


    Private m_ComputerCount As Integer
    Private m_ClientCount As Integer
    Private m_LocationCount As Integer
    ''' <summary>
    ''' Nothing until a node is assigned; code dereferencing it before that would throw
    ''' NullReferenceException.
    ''' </summary>
    Private m_ActiveNode As TreeNode
    ''' <summary>
    ''' Public, so code outside the form can read or set it; it starts as False.
    ''' </summary>
    Public bShowIDs As Boolean
    ''' <summary>
    ''' Defaults to TreeViewAction.Unknown, the enum's zero value, until assigned.
    ''' </summary>
    Private m_TreeAction As TreeViewAction

    Private localizer As MireVia.Localization.LocalizationService
    Private m_ManagedServiceRepository As IManagedServiceRepository

#Region "Permission Repositories"

    ''' <summary>
    ''' Shared, so one factory serves every frmMain instance, and a value assigned through any
    ''' instance is seen by all of them.
    ''' </summary>
    Private Shared _unitOfWorkFactory As IUnitOfWorkFactory
    Private Shared _permissionsFactory As IPermissionsFactory


    ''' <summary>
    ''' These three managers are also Shared, so all forms in the process use the same instances;
    ''' replacing one affects every open instance.
    ''' </summary>
    Private Shared _remoteCommandManager As RemoteCommandMessageManager
    Private Shared _internalCommandManager As InternalCommandMessageManager
    Private Shared _scriptScheduleManager As ScriptScheduleMessageManager


    ''' <summary>
    ''' A nullable Boolean has three states: Nothing until assigned, then True or False. Reading
    ''' .Value while it is Nothing throws InvalidOperationException, so code must test HasValue
    ''' first or use GetValueOrDefault.
    ''' </summary>
    Private _useNewComputerScreen As Boolean?


#End Region

End Class
