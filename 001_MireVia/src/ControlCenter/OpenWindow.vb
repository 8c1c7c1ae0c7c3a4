' Opens the control center's tool windows and dialogs on request, keeping at most one instance per
' window key. Most public methods follow the same path: check a system or computer permission and
' show the denied dialog on failure, then build a title string that doubles as the key in the
' shared g_OpenWindows.List. If the key is present they bring the existing window forward;
' otherwise they construct the form or WPF window, register it under the key, call SetupWindow and
' record an audit entry. Services and repositories come from the constructor, field initializers,
' or lazy creation on first property access. Exceptions are caught and written to the log instead
' of reaching the caller.
Option Explicit On
Imports System.Threading.Tasks
Imports EvvaLin.ServiceLite.Interfaces
Imports EvvaLinCommon
Imports MireVia.ControlCenter.ViewModels.Modals
Imports MireVia.ControlCenter.ViewModels.ToolWindows
Imports MireVia.ControlCenter.Views.Modals
Imports MireVia.ControlCenter.Views.ToolWindows

Namespace ControlCenter
Partial Public Class OpenWindow
    Implements IOpenWindow

    ''' <summary>
    ''' Database handle used for the patch group insert and passed to most of the audit calls.
    ''' </summary>
    Private _db As IDb
    ''' <summary>
    ''' REST data access layer handed to both grid control view models.
    ''' </summary>
    Private _restDal As IControlCenterDAL

    ''' <summary>
    ''' Stores the injected services, enables Windows Forms interop for the process and registers
    ''' view mappings with the window service. The factory goes into a Shared field, so the most
    ''' recently constructed instance decides what UnitOfWorkFactory returns for every instance.
    ''' </summary>
    Sub New(database As IDb, unitOfWorkFactory As EvvaLin.Data.Access.Interfaces.IUnitOfWorkFactory, windowService As IxbeDor.Services.WindowService.Interfaces.IWindowService, restDal As IControlCenterDAL)
        _db = database
        _unitOfWorkFactory = unitOfWorkFactory

        ' Lets Windows Forms windows opened from WPF code receive keyboard input; it runs before
        ' any window is created by this class.
        System.Windows.Forms.Integration.WindowsFormsHost.EnableWindowsFormsInterop()

        _windowService = windowService
        _restDal = restDal

        ' These pairings let the window service choose ChangePasswordView or UserPreferencesView
        ' when asked to show the matching view model, so they must be registered before such a
        ' request.
        _windowService.RegisterType(Of ChangePasswordViewModel, ChangePasswordView)()
        _windowService.RegisterType(Of UserPreferencesViewModel, UserPreferencesView)()
    End Sub

    ''' <summary>
    ''' Reads the marketplace host from the current user's registry hive, defaulting to
    ''' "marketplace.example" when the value is absent. If the subkey itself is missing, OpenSubKey
    ''' returns Nothing and the GetValue call throws; the Catch logs that exception and returns the
    ''' same default.
    ''' </summary>
    Private Shared ReadOnly Property MarketplaceServer As String
        Get
            Try
                Using key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\EvvaLin\Client")
                    Return key.GetValue("MarketplaceServer", "marketplace.example").ToString()
                End Using
            Catch ex As Exception
                LogEvent(ex.ToString())
                Return "marketplace.example"
            End Try
        End Get
    End Property

    ''' <summary>
    ''' The localization and messaging singletons and the connection factory are bound when the
    ''' instance is created, before the constructor body runs.
    ''' </summary>
    Private _localizationService As EvvaLin.Interfaces.Localization.ILocalizationService = MireVia.Localization.LocalizationService.Instance
    Private ReadOnly Property LocalizationService As EvvaLin.Interfaces.Localization.ILocalizationService
        Get
            Return _localizationService
        End Get
    End Property

    ''' <summary>
    ''' Shared by all instances: each constructor overwrites it, and the property below builds one
    ''' from objConfig only while it is still Nothing.
    ''' </summary>
    Private Shared _unitOfWorkFactory As EvvaLin.Data.Access.Interfaces.IUnitOfWorkFactory
    Public ReadOnly Property UnitOfWorkFactory As EvvaLin.Data.Access.Interfaces.IUnitOfWorkFactory Implements IOpenWindow.UnitOfWorkFactory
        Get
            ' Reached only when the constructor received Nothing. For example, New OpenWindow(db,
            ' Nothing, ws, dal) makes the first read create a factory from objConfig's
            ' WebServerAddress, Username and Password, and later reads reuse it.
            If _unitOfWorkFactory Is Nothing Then
                _unitOfWorkFactory = New EvvaLin.Data.Access.UnitOfWorkFactory(objConfig.WebServerAddress, objConfig.Username, objConfig.Password)
            End If

            Return _unitOfWorkFactory
        End Get
    End Property

    Private _managedServiceRepository As IManagedServiceRepository
    Private ReadOnly Property ManagedServiceRepository As IManagedServiceRepository Implements IOpenWindow.ManagedServiceRepository
        Get
            ' Built from objConfig and objCache on first access and reused afterward;
            ' ManagedServiceCatalog hands it to the form's Init.
            If _managedServiceRepository Is Nothing Then
                _managedServiceRepository = New ManagedServiceRepository(objConfig, objCache)
            End If
            Return _managedServiceRepository
        End Get
    End Property

    Private _windowService As IxbeDor.Services.WindowService.Interfaces.IWindowService
    Private ReadOnly Property WindowService As IxbeDor.Services.WindowService.Interfaces.IWindowService Implements IOpenWindow.WindowService
        Get
            Return _windowService
        End Get
    End Property

    Private _messagingService As MireVia.MessagingService.Interfaces.IMessagingService = MireVia.MessagingService.MessagingService.Instance
    Private ReadOnly Property MessageService As MireVia.MessagingService.Interfaces.IMessagingService
        Get
            Return _messagingService
        End Get
    End Property

    Private _evvaLinConnectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory = New MireVia.EvvaLinConnection.EvvaLinConnectionFactory()
    Private ReadOnly Property EvvaLinConnectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory
        Get
            Return _evvaLinConnectionFactory
        End Get
    End Property

    ''' <summary>
    ''' Captures the objConfig reference at construction, so a later reassignment of objConfig is
    ''' not seen through this property.
    ''' </summary>
    Private _connectionSettings As EvvaLinCommon.IEvvaLinConnectionSettings = objConfig
    Public ReadOnly Property ConnectionSettings As EvvaLinCommon.IEvvaLinConnectionSettings
        Get
            Return _connectionSettings
        End Get
    End Property

    Private _cacheRepo As EvvaLin.RepositoryAccess.IRepositoryAccessCached
    Private ReadOnly Property CacheRepo As EvvaLin.RepositoryAccess.IRepositoryAccessCached
        Get
            ' Resolved from the IoC container on first use and cached for the lifetime of this
            ' instance.
            If _cacheRepo Is Nothing Then
                _cacheRepo = IoC.Instance.GetInstance(Of EvvaLin.RepositoryAccess.IRepositoryAccessCached)()
            End If

            Return _cacheRepo
        End Get
    End Property

    ''' <summary>
    ''' Opens the WPF patch manager window or reactivates it, restoring it first if minimized. A new
    ''' window is built in a fixed order: seed patch group policies, create the view model, register
    ''' and read back the window, enable keyboard interop, run SetupWindow, log the Open step, and
    ''' finally start background setup on the view model.
    ''' </summary>
    Public Sub PatchManager(Optional upgrade As Boolean = False) Implements IOpenWindow.PatchManager
        Try
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.PatchManager) Then
                ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                Return
            End If
            ' The wait cursor is reset both after the If block and in the Catch, so a failure
            ' partway through does not leave the main form showing busy.
            objFrmMain.Cursor = Cursors.WaitCursor


            Dim windowName = "Patch Manager"
            If g_OpenWindows.List.ContainsKey(windowName) Then
                Dim window = CType(g_OpenWindows.List(windowName), PatchManagerWindow)
                If (window.WindowState = System.Windows.WindowState.Minimized) Then
                    window.WindowState = System.Windows.WindowState.Normal
                End If
                window.Activate()
            Else
                LogBackgroundEvent("Starting Patching Manager")
                ' For each Mastergroups row with GroupType 3, the insert adds a policy row with
                ' Membership 0 when AutoJoinScript is above zero and 1 otherwise. INSERT IGNORE
                ' skips rows that would duplicate an existing unique key, so reopening the window
                ' does not fail or overwrite earlier rows. For example, a group with
                ' AutoJoinScript 12 gets Membership 0 and one with 0 gets Membership 1.
                IndicatorService.PatchManagerActivityId = IndicatorService.LogActivityStart(IndicatorService.Activities.PatchManagerLoad, "")

                ' Create the auto-join patch groups first
                _db.Execute("INSERT IGNORE INTO PatchGroupPolicies (GroupID, GroupName, Membership) (SELECT GroupID, `Name`, IF(AutoJoinScript > 0, 0, 1) FROM Mastergroups WHERE GroupType = 3)", False)

                LogBackgroundEvent("Starting Patching Manager - Creating ViewModel")
                Dim viewModel = New MireVia.ViewModels.PatchManagerViewModel(UnitOfWorkFactory)

                ' The window is registered under its key and then cast back from the list, so the
                ' remaining steps act on exactly the registered instance.
                g_OpenWindows.List.Add(windowName, New PatchManagerWindow(viewModel))
                Dim patchManager = CType(g_OpenWindows.List(windowName), PatchManagerWindow)
                LogBackgroundEvent("Starting Patching Manager - Calling EnableModelessKeyboardInterop")
                ' Lets this WPF window receive keyboard input while it runs alongside the Windows
                ' Forms message loop.
                System.Windows.Forms.Integration.ElementHost.EnableModelessKeyboardInterop(patchManager)
                LogBackgroundEvent("Starting Patching Manager - Calling SetupWindow")
                SetupWindow(patchManager, windowName, False)
                LogBackgroundEvent("Starting Patching Manager - Calling Indicator Service")
                ' Reuses the activity ID stored on IndicatorService before the insert, which ties
                ' the Open step to that same load activity.
                IndicatorService.LogEntry(IndicatorService.PatchManagerActivityId, IndicatorService.Activities.PatchManagerLoad, IndicatorService.ActivitySequence.Open, "")

                ' Runs on a thread-pool task that is not awaited: the method returns right away,
                ' and an exception thrown inside AfterInitialCreationSetup is not caught by this
                ' method's Catch.
                Task.Factory.StartNew(AddressOf viewModel.AfterInitialCreationSetup)
            End If
            objFrmMain.Cursor = Cursors.Default
        Catch ex As Exception
            objFrmMain.Cursor = Cursors.Default
            g_Logger.LogEvent(String.Format("Error at: {0} : {1}", ex.TargetSite, ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub ViewAllMonitors() Implements IOpenWindow.ViewAllMonitors
        ' Here the permission check sits outside the Try, so an exception raised by it is not
        ' logged by this method and propagates to the caller.
        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EventInternalMons) Then
            ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
            Return
        End If
        Try
            Dim sTitle As String = "All Monitors"
            If g_OpenWindows.List.ContainsKey(sTitle) Then
                BringFormToFront(CType(g_OpenWindows.List(sTitle), frmAgentsList))
            Else
                Dim frm As New frmAgentsList(0, 0, 0)
                g_OpenWindows.List.Add(sTitle, frm)
                ' The third argument is the "Monitors" entry of objConfig.Windows passed through
                ' CBool; a value CBool cannot convert throws and ends in the Catch, leaving the
                ' form already registered under the key.
                SetupWindow(frm, sTitle, CBool(objConfig.Windows("Monitors")), False, False)
                g_Audit.AuditAction(sTitle & "-" & frm.Text, LTAuditingLib.AUDIT_EVENTS.Control_Center_Window_Opened, 0, _db, "", "", "")
            End If
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening Monitors List Window.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub Schedule(Optional ByVal id As Integer = 0) Implements IOpenWindow.Schedule
        Try
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanAccessAgentTemplates) Then
                ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                Return
            End If

            Dim sTitle As String
            ' An id of 0 maps to one fixed "New Schedule" key, so only one new schedule window
            ' exists at a time. A nonzero id such as 15 gives "frmSchedule\Schedule - 15", one
            ' window per schedule, and that id is also passed to the audit call.
            If id = 0 Then
                sTitle = "New Schedule\New Schedule"
            Else
                sTitle = String.Format("frmSchedule\Schedule - {0}", id.ToString)
            End If
            If g_OpenWindows.List.ContainsKey(sTitle) Then
                BringFormToFront(CType(g_OpenWindows.List(sTitle), frmSchedule))
            Else
                Dim frm As New frmSchedule(id)
                g_OpenWindows.List.Add(sTitle, frm)
                SetupWindow(frm, sTitle, False, True, False)
                g_Audit.AuditAction(sTitle & "-" & frm.Text, LTAuditingLib.AUDIT_EVENTS.Control_Center_Window_Opened, id, _db, "", "", "")
            End If
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening Schedules Window.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the schedules grid as a WPF window created by the window service. This method makes no
    ''' permission check and does not call SetupWindow. Later calls find the
    ''' "GridControl\SchedulesWindow" key and raise the existing window through clsWinControl.
    ''' </summary>
    Public Sub ScheduleGridControl(ByVal dal As IControlCenterDAL) Implements IOpenWindow.ScheduleGridControl
        Try
            If g_OpenWindows.List.ContainsKey("GridControl\SchedulesWindow") Then
                clsWinControl.BringWindowToFront(CType(g_OpenWindows.List("GridControl\SchedulesWindow"), System.Windows.Window))
            Else
                ' The view model receives this class's REST data access layer and g_WindowOpener,
                ' and the window title comes from the "Schedules" entry of the "Global"
                ' localization group.
                Dim win As Windows.Window = WindowService.CreateWindow(New ViewModels.Dataviews.ScheduleGridControlViewModel(_restDal, g_WindowOpener), LocalizationService.GetString("Global", "Schedules", True), True, 500, 400)

                ' RemoveWindowFromWinControl is attached to Closed and the Tag is set to the
                ' dictionary key, both before the window is registered in g_OpenWindows.
                AddHandler win.Closed, AddressOf RemoveWindowFromWinControl
                win.Tag = "GridControl\SchedulesWindow"

                g_OpenWindows.List.Add("GridControl\SchedulesWindow", win)
            End If
        Catch ex As Exception
            g_Logger.LogEvent("Error opening ScheduleGridControl: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub Reports() Implements IOpenWindow.Reports
        Try
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Reports) Then
                ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                Return
            End If
            Dim sTitle As String = "Reports\Reports"
            If g_OpenWindows.List.ContainsKey(sTitle) Then
                ' An existing report center is given Focus here, where the other openers call
                ' BringFormToFront.
                CType(g_OpenWindows.List(sTitle), frmViewReports).Focus()
            Else
                Dim frm As New frmViewReports(New System.Windows.Forms.Form)
                g_OpenWindows.List.Add(sTitle, frm)
                SetupWindow(frm, sTitle, False, True, False)
                g_Audit.AuditAction(sTitle & "-" & frm.Text, LTAuditingLib.AUDIT_EVENTS.Control_Center_Window_Opened, 0, _db, "", "", "")
            End If
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening Report Center.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub ReportManager(Optional ByRef reportId As Integer = 0) Implements IOpenWindow.ReportManager
        Try
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Reports) Then
                ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                Return
            End If

            Dim sTitle As String = "Report Manager\Report Manager"
            ' When the window already exists, reportId is not used; the existing form is only
            ' brought to the front.
            If g_OpenWindows.List.ContainsKey(sTitle) Then
                BringFormToFront(CType(g_OpenWindows.List(sTitle), frmReport))
            Else
                Dim frm As New frmReport(reportId)
                g_OpenWindows.List.Add(sTitle, frm)
                SetupWindow(frm, sTitle, False, True, False)
                ' The audit records a Dataview_Opened event with the fixed report manager GUID and
                ' Nothing for the database, and reportId is not part of the entry.
                g_Audit.AuditAction("Open Legacy Report Manager", LTAuditingLib.AUDIT_EVENTS.Dataview_Opened, 8, Nothing, "", MireVia.ControlCenter.Classes.Constants.ReportManagerGuid.ToString(), "Report Manager")
            End If
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening Report Manager window.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub ScheduledScripts(Optional ByVal computerId As Integer = 0) Implements IOpenWindow.ScheduledScripts
        Try
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Scripts) Then
                ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                Return
            End If
            Dim sTitle As String
            ' computerId 0 selects the single "All Scheduled Scripts" key. A value such as 308
            ' gives "ScheduledScripts\Scheduled Scripts for Computer - 308", so each computer gets
            ' its own window.
            If computerId = 0 Then
                sTitle = "ScheduledScripts\All Scheduled Scripts"
            Else
                sTitle = String.Format("ScheduledScripts\Scheduled Scripts for Computer - {0}", computerId)
            End If

            If g_OpenWindows.List.ContainsKey(sTitle) Then
                BringFormToFront(CType(g_OpenWindows.List(sTitle), frmScheduledCommands))
            Else
                Dim frm As New frmScheduledCommands(computerId)
                g_OpenWindows.List.Add(sTitle, frm)
                SetupWindow(frm, sTitle, CBool(objConfig.Windows("ScheduledScripts")), True, False)
                g_Audit.AuditAction(sTitle & "-" & frm.Text, LTAuditingLib.AUDIT_EVENTS.Control_Center_Window_Opened, computerId, _db, "", "", "")
            End If
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening Scheduled Scripts window.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub


    ''' <summary>
    ''' No permission is checked before the catalog opens.
    ''' </summary>
    Public Sub ManagedServiceCatalog() Implements IOpenWindow.ManagedServiceCatalog
        Try
            Dim sTitle As String = "ManagedServiceCatalog"
            If g_OpenWindows.List.ContainsKey(sTitle) Then
                BringFormToFront(CType(g_OpenWindows.List(sTitle), ManagedServiceCatalogForm))
            Else
                Dim frm As New ManagedServiceCatalogForm()
                ' Init receives the lazily created repository before SetupWindow shows the form.
                frm.Init(ManagedServiceRepository)
                SetupWindow(frm, sTitle, False, False, False)
                g_Audit.AuditAction("ManagedServiceCatalog-" & frm.Text, LTAuditingLib.AUDIT_EVENTS.Control_Center_Window_Opened, 0, Nothing, "", "", "")
                ' Registration comes after SetupWindow and the audit, so if either throws, the
                ' form is never added to g_OpenWindows and the next call builds a new one.
                g_OpenWindows.List.Add(sTitle, frm)
            End If
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening Managed Service Catalog window.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub ProbeTemplates() Implements IOpenWindow.ProbeTemplates
        Try
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ProbeTemplates) Then
                ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                Return
            End If

            Dim sTitle As String = "Probe Templates"
            If g_OpenWindows.List.ContainsKey(sTitle) Then
                BringFormToFront(CType(g_OpenWindows.List(sTitle), frmProbeControlCenter))
            Else
                Dim frm As New frmProbeControlCenter()
                g_OpenWindows.List.Add(sTitle, frm)
                ' The third SetupWindow argument comes from the "ProbeTemplates" entry of
                ' objConfig.Windows through CBool.
                SetupWindow(frm, sTitle, CBool(objConfig.Windows("ProbeTemplates")), True, False)
                g_Audit.AuditAction(sTitle & "-" & frm.Text, LTAuditingLib.AUDIT_EVENTS.Control_Center_Window_Opened, 0, _db, "", "", "")
            End If
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening Probe Templates window.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub AlertTemplates() Implements IOpenWindow.AlertTemplates
        Try
            ' Passes the "tpMgmt" and "tpgAlertTemplates" arguments to Configuration; this method
            ' itself makes no permission check.
            Configuration("tpMgmt", "tpgAlertTemplates")
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening AlertTemplates. Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub AgentTemplate(Optional ByVal id As Integer = 0, Optional computerId As Integer = 0) Implements IOpenWindow.AgentTemplate
        Try
            ' A positive computerId requires the Edit_Template right on that specific computer;
            ' otherwise the system-wide CanAccessAgentTemplates right is required.
            If computerId > 0 Then
                If Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Edit_Template, computerId) Then
                    ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                    Return
                End If
            Else
                If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanAccessAgentTemplates) Then
                    ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                    Return
                End If
            End If

            Dim sTitle As String
            ' Key examples: a positive computerId gives "ComputerConfig\Config " followed by that
            ' computer's name, so the key follows the name and not the ID. computerId 0 with id 7
            ' gives "Templates\Template - 7", and both 0 give the single "New Template" key.
            If computerId > 0 Then
                sTitle = "ComputerConfig\Config " & getComputerName(computerId).ToString()
            Else
                If id > 0 Then
                    sTitle = "Templates\Template - " & id.ToString
                Else
                    sTitle = "New Template\New Template"
                End If
            End If
            If g_OpenWindows.List.ContainsKey(sTitle) Then
                BringFormToFront(CType(g_OpenWindows.List(sTitle), frmTemplate))
            Else
                Dim frm As frmTemplate
                ' These branches come down to frmTemplate(id, computerId) when computerId is
                ' positive and frmTemplate(id, 0) otherwise, so a negative computerId reaches the
                ' form as 0.
                If id = 0 AndAlso computerId = 0 Then
                    frm = New frmTemplate(0, 0)
                Else
                    If computerId > 0 Then
                        frm = New frmTemplate(id, computerId)
                    Else
                        frm = New frmTemplate(id, 0)
                    End If
                End If
                g_OpenWindows.List.Add(sTitle, frm)
                SetupWindow(frm, sTitle, False, True, False)
                ' The audit is given the template id even when the window was opened for a
                ' computer.
                g_Audit.AuditAction(sTitle & "-" & frm.Text, LTAuditingLib.AUDIT_EVENTS.Control_Center_Window_Opened, id, _db, "", "", "")
            End If
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening AgentTemplate. Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub AgentTemplateGridControl(ByVal dal As IControlCenterDAL) Implements IOpenWindow.AgentTemplateGridControl
        Try
            If g_OpenWindows.List.ContainsKey("GridControl\AgentTemplatesWindow") Then
                clsWinControl.BringWindowToFront(CType(g_OpenWindows.List("GridControl\AgentTemplatesWindow"), System.Windows.Window))
            Else
                Dim win As Windows.Window = WindowService.CreateWindow(New ViewModels.Dataviews.AgentTemplateGridControlViewModel(_restDal, g_WindowOpener), LocalizationService.GetString("Global", "AgentTemplates", True), True, 500, 400)

                AddHandler win.Closed, AddressOf RemoveWindowFromWinControl
                win.Tag = "GridControl\AgentTemplatesWindow"

                g_OpenWindows.List.Add("GridControl\AgentTemplatesWindow", win)
            End If
        Catch ex As Exception
            g_Logger.LogEvent("Error lauinching AgentTemplateGridControl: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub Tickets(Optional ByVal userId As Integer = 0) Implements IOpenWindow.Tickets
        Try

            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Tickets) Then
                ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                Return
            End If
            ' A userId of 0 stands for the signed-in user. The key is built from the user name, so
            ' each user's tickets get their own window.
            If userId = 0 Then userId = g_Permissions.User.UserID

            Dim sTitle As String = getUserName(userId) & " Tickets"
            If g_OpenWindows.List.ContainsKey(sTitle) Then
                BringFormToFront(CType(g_OpenWindows.List(sTitle), frmTickets))
            Else
                Dim frm As New frmTickets(userId)
                g_OpenWindows.List.Add(sTitle, frm)
                Dim bWin As Boolean = False
                ' Only the signed-in user's own tickets window uses the "Tickets" entry of
                ' objConfig.Windows; windows for other users pass False.
                If userId = g_Permissions.User.UserID Then
                    bWin = CBool(objConfig.Windows("Tickets"))
                End If
                SetupWindow(frm, sTitle, bWin, False, False)
                g_Audit.AuditAction("Open legacy Tickets window", LTAuditingLib.AUDIT_EVENTS.Control_Center_Window_Opened, 0, Nothing, "", "",
                                    "Service Desk - Tickets")
            End If
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening the Tickets window.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try

    End Sub

    Public Sub TicketToSection(Optional ByVal ticketId As Integer = 0 _
                               , Optional ByVal section As String = "" _
                               , Optional ByVal node As TreeNode = Nothing _
                               , Optional ByVal list As ListView = Nothing) Implements IOpenWindow.TicketToSection
        Try
            ' All three rights are required: viewing, creating and editing tickets.
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Tickets) OrElse Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CreateTickets) OrElse Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditTickets) Then
                ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                Return
            End If

            Dim sTitle As String = "Ticket\New Ticket"
            Dim UserId As Integer = g_Permissions.User.UserID

            ' Precedence of inputs: a tree node overrides ticketId, and a list is consulted only
            ' when no node is given. Without either, a nonzero ticketId selects "Tickets\Ticket -
            ' n" for the signed-in user.
            If ticketId <> 0 Then sTitle = String.Format("Tickets\Ticket - {0}", ticketId.ToString)
            If node IsNot Nothing Then
                ' Under the localized "Clients" root, depth 4 sets UserId -1 with the ticket taken
                ' from the node's Tag. Depth 3 sets -2 and takes the parent's Tag, and depth 2
                ' sets -2 and takes the node's Tag. Other depths keep the current user and
                ' incoming ticketId, but the title is still rebuilt. For example, a depth 3 node
                ' whose parent Tag is 88 opens "Tickets\Ticket - 88" with UserId -2.
                If node.FullPath.StartsWith(LocalizationService.GetString("Global", "Clients", True)) Then
                    Dim depth As Integer = NodeDepth(node.FullPath)
                    If depth = 4 Then
                        UserId = -1
                        ticketId = CInt(node.Tag)
                    ElseIf depth = 3 Then
                        UserId = -2
                        ticketId = CInt(node.Parent.Tag)
                    ElseIf depth = 2 Then
                        UserId = -2
                        ticketId = CInt(node.Tag)
                    End If
                    sTitle = String.Format("Tickets\Ticket - {0}", ticketId.ToString)
                ElseIf node.FullPath.StartsWith(LocalizationService.GetString("Global", "Tickets", True)) Then
                    UserId = g_Permissions.User.UserID
                    ticketId = CInt(node.Tag)
                    sTitle = String.Format("Tickets\Ticket - {0}", node.Tag.ToString)
                Else
                    UserId = -1
                    ticketId = CInt(node.Tag)
                    sTitle = String.Format("Tickets\Ticket - {0}", node.Tag.ToString)
                End If
            ElseIf list IsNot Nothing Then
                ' Only the first selected item is used. With nothing selected the method returns
                ' without opening or focusing any window.
                If list.SelectedItems.Count > 0 Then
                    Dim item As ListViewItem = list.Items(list.SelectedIndices(0))
                    UserId = g_Permissions.User.UserID
                    ticketId = CInt(item.Tag)
                    sTitle = String.Format("Tickets\Ticket - {0}", item.Tag.ToString)
                Else
                    Return
                End If
            End If

            Dim win As Windows.Forms.Form
            If g_OpenWindows.List.ContainsKey(sTitle) Then
                win = CType(g_OpenWindows.List(sTitle), Windows.Forms.Form)
                BringFormToFront(win)
            Else
                win = New frmNTicket(ticketId, UserId)
                g_OpenWindows.List.Add(sTitle, win)
                SetupWindow(win, sTitle, CBool(objConfig.Windows("Ticket")), False, False)
                g_Audit.AuditAction(sTitle & "-" & win.Text, LTAuditingLib.AUDIT_EVENTS.Control_Center_Window_Opened, ticketId, _db, "", "", "")
            End If
            ' The section is applied to both new and already open windows, since win is assigned
            ' in both branches.
            If Not String.IsNullOrEmpty(section) Then
                FocusTabOnWindow(win, section)
            End If
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening the Ticket To Section window.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub Alerts(ByVal id As Integer, ByVal alertType As AlertType) Implements IOpenWindow.Alerts
        ' These three IDs start at 0; the Select Case below sets at most one of them.
        Dim LocationId As Integer, ClientId As Integer, ComputerId As Integer
        Try
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Alerts) Then
                ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                Return
            End If

            Dim sTitle As String = "Alerts"
            ' An alertType matching none of the cases keeps the plain "Alerts" key and all IDs at
            ' 0. For example, Alerts(42, AlertType.Location) gives "Alerts\Location - 42" and
            ' frmAlerts(0, 42, 0, "", that title).
            Select Case alertType
                Case AlertType.Computer
                    sTitle = String.Format("Alerts\Computer - {0}", id.ToString)
                    ComputerId = id
                Case AlertType.Location
                    sTitle = String.Format("Alerts\Location - {0}", id.ToString)
                    LocationId = id
                Case AlertType.Client
                    sTitle = String.Format("Alerts\Client - {0}", id.ToString)
                    ClientId = id
            End Select
            ' An id of 0 overrides the key with "All Alerts" for every alertType; all three IDs
            ' stay 0, so every such call shares one window.
            If id = 0 Then sTitle = "Alerts\All Alerts"
            If g_OpenWindows.List.ContainsKey(sTitle) Then
                BringFormToFront(CType(g_OpenWindows.List(sTitle), frmAlerts))
            Else
                Dim frm As New frmAlerts(ComputerId, LocationId, ClientId, "", sTitle)
                g_OpenWindows.List.Add(sTitle, frm)
                SetupWindow(frm, sTitle, CBool(objConfig.Windows("Alerts")), False, False)
                ' The audit entry is fixed text with Nothing for the database; it records neither
                ' the id nor the alert type.
                g_Audit.AuditAction("Open Alerts Dataview", LTAuditingLib.AUDIT_EVENTS.Control_Center_Window_Opened, 0, Nothing, "", "",
                                    "Service Desk - Alerts")
            End If
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening the Alerts window.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

End Class
End Namespace
