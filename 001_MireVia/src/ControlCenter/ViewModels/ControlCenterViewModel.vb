Imports System.Data.DataRow
Imports System.Windows
Imports System.Windows.Threading
Imports Devart.Data.MySql
Imports EvvaLin.Data.Access
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Repositories.REST
Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Controls.TreePresenter.Interfaces
Imports IxbeDor.Controls.TreePresenter.Classes
Imports IxbeDor.Services.WindowService.Interfaces
Imports IxbeDor.Services.WindowService.Enums
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Net
Imports IxbeDor.Controls.SearchableTree.Interfaces
Imports MireVia.MessagingService.Interfaces
Imports MireVia.MessagingService.Events.DataEvents
Imports IxbeDor.Controls.TabControl.Classes
Imports IxbeDor.Controls.TabControl.Interfaces
Imports IxbeDor.Services.WindowService.Classes
Imports MireVia.ControlCenter.ViewModels.BrowserTreeItems
Imports MireVia.ControlCenter.ViewModels.BrowserViewModels
Imports MireVia.ControlCenter.ViewModels.TreePresenters
Imports MireVia.ControlCenter.Controls.FooterItems.Views
Imports EvvaLin.Repositories
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor.Services.ViewFinder.Interfaces
Imports IxbeDor.Interfaces
Imports MireVia.ControlCenter.ViewModels.FooterItems
Imports System.ComponentModel
Imports MireVia.ControlCenter.ViewModels.TabControls
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports MireVia.RemoteConnections.Tunnels.Controls.ViewModels

Namespace ControlCenter.ViewModels

    ''' <summary>
    ''' Acts as the root view model of the Control Center window. The constructor stores its
    ''' data-access, window and unit-of-work dependencies. Initialize then builds the side and top
    ''' navigation view models, points their commands at handlers here, starts a one-second polling
    ''' timer and fills the footer. Each side-nav command builds a tree-plus-tabs presenter on first
    ''' use, caches it and swaps it into BrowserContent, and every tree built is kept in
    ''' _treeViewModels so show-ID messages reach all of them. TasksFollowingLoadCompletion runs the
    ''' startup dialogs and shows the client/locations browser by default, cache reloads disable the
    ''' window behind a timeout, and AttemptClose confirms before detaching the timer and closing
    ''' the side navigation.
    ''' </summary>
    Public Class ControlCenterViewModel
        Inherits ViewModelBase

#Region "Private variables"

        ''' <summary>
        ''' Created once in Initialize and handed to the side nav, top nav and several grid view
        ''' models, so they all open windows through this one instance. The timer also forwards
        ''' incoming messages to it.
        ''' </summary>
        Friend WithEvents windowOpener As IOpenWindow

        Private _db As IDb

        Private _dal As IControlCenterDAL

        Private _restDal As IControlCenterDAL

        ''' <summary>
        ''' Started when a cache reload begins and cancelled when it ends. If it fires first,
        ''' ShutdownWaitingAnimation re-enables the window and reports the timeout.
        ''' </summary>
        Private _timedAnimationShutdownAction As TimedAction

        ''' <summary>
        ''' Each Present*Content action appends the tree it builds, so
        ''' HandleShowIdsChangedEventMessage can reach nodes in all of them. Each tree is added only
        ''' once because each presenter is built only once and then cached.
        ''' </summary>
        Private _treeViewModels As New List(Of ISearchableTreeViewModel)

        ''' <summary>
        ''' Created with the instance so Initialize can set its interval, attach the Tick handler
        ''' and start it.
        ''' </summary>
        Private _incomingLabLinkTimer As New System.Windows.Threading.DispatcherTimer
        ''' <summary>
        ''' Shared by all instances, so each constructor overwrites it. The UnitOfWorkFactory
        ''' property builds one from objConfig only while it is still Nothing.
        ''' </summary>
        Private Shared _unitOfWorkFactory As IUnitOfWorkFactory
        Private _managedServiceRepository As IManagedServiceRepository
        Private _localizationService As ILocalizationService = MireVia.Localization.LocalizationService.Instance
#End Region

        ''' <summary>
        ''' The fields must be set before Initialize, because Initialize passes _db, _dal, _restDal,
        ''' _unitOfWorkFactory and _windowService into the window opener and both navigation view
        ''' models. The message and cache-reload handlers are subscribed last, once the child view
        ''' models exist.
        ''' </summary>
        Public Sub New(database As IDb, dal As IControlCenterDAL, unitOfWorkFactory As IUnitOfWorkFactory, windowService As IWindowService, restDal As IControlCenterDAL)
            _db = database
            _dal = dal
            _restDal = restDal
            _unitOfWorkFactory = unitOfWorkFactory
            _windowService = windowService
            ' The delay value is handed to TimedAction unchanged. The action is only armed and
            ' cancelled in HandleReloadCacheEventMessage.
            _timedAnimationShutdownAction = New TimedAction(600000.0, AddressOf ShutdownWaitingAnimation)
            Initialize()
            MessagingService.MessagingService.Instance.Register(Of ShowIdsChangedEventMessage)(Me, Nothing, AddressOf HandleShowIdsChangedEventMessage)
            AddHandler objCache.ReloadingCache, AddressOf HandleReloadCacheEventMessage
        End Sub

#Region "Properties"
        ''' <summary>
        ''' Creates a factory from the configured web server address, username and password only
        ''' when no constructor has supplied one. The result is stored in the shared field, so later
        ''' instances see it too.
        ''' </summary>
        Private Shared ReadOnly Property UnitOfWorkFactory As IUnitOfWorkFactory
            Get
                If (_unitOfWorkFactory Is Nothing) Then
                    _unitOfWorkFactory = New UnitOfWorkFactory(objConfig.WebServerAddress, objConfig.Username, objConfig.Password)
                End If
                Return _unitOfWorkFactory
            End Get
        End Property

        ''' <summary>
        ''' Built on first access from the global config and cache, then reused for the rest of this
        ''' instance's life.
        ''' </summary>
        Private ReadOnly Property ManagedServiceRepository As IManagedServiceRepository
            Get
                If (_managedServiceRepository Is Nothing) Then
                    _managedServiceRepository = New ManagedServiceRepository(objConfig, objCache)
                End If
                Return _managedServiceRepository
            End Get
        End Property

        Private ReadOnly Property LocalizationService As ILocalizationService
            Get
                Return _localizationService
            End Get
        End Property

        ''' <summary>
        '''  If Set, disables all controls in CC, except for windows which are stated as incapable of being disabled
        ''' </summary>
        Public Property IsWindowDisabled As Boolean
            Get
                Return _isWindowDisabled
            End Get
            Set(value As Boolean)
                SetProperty(Of Boolean)(_isWindowDisabled, value, "IsWindowDisabled")
            End Set
        End Property
        Private _isWindowDisabled As Boolean

        Private _windowService As IWindowService

        Public ReadOnly Property WindowService As IWindowService
            Get
                Return _windowService
            End Get
        End Property

        ''' <summary>
        ''' Builds child view models in dependency order. The window opener comes first because both
        ''' navigation view models take it. The side nav then gets all its commands before its own
        ''' Initialize runs, and the top nav follows. _footerViewFinder is already usable here
        ''' because field initializers run before the constructor body.
        ''' </summary>
        Private Sub Initialize()
            WindowTitle = "Automate Control Center"
            ' Branding replaces the default title only when its entry exists and is not blank. In
            ' either case the WindowTitle setter then appends the server and user details.
            If (objConfig.Branding(BrandedStrings_t.WindowTitle) IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(objConfig.Branding(BrandedStrings_t.WindowTitle).ToString)) Then
                WindowTitle = objConfig.Branding(BrandedStrings_t.WindowTitle).ToString
            End If

            windowOpener = New OpenWindow(_db, _unitOfWorkFactory, _windowService, _restDal)
            _sideNavViewModel = New ControlCenterSideNavViewModel(_dal, _restDal, windowOpener)
            ' Every side-nav command targets a handler in this class, so the side-nav buttons
            ' either toggle the grid or swap the central BrowserContent.
            _sideNavViewModel.BrowserClickCommand = New RelayCommand(AddressOf BrowserClickAction, Nothing, Nothing, False, Nothing)
            _sideNavViewModel.PresentScriptsContentCommand = New RelayCommand(AddressOf DoPresentScriptsContentAction, Nothing, Nothing, False, Nothing)
            _sideNavViewModel.PresentGroupsContentCommand = New RelayCommand(AddressOf DoPresentGroupsContentAction, Nothing, Nothing, False, Nothing)
            _sideNavViewModel.PresentSearchesContentCommand = New RelayCommand(AddressOf DoPresentSearchesContentAction, Nothing, Nothing, False, Nothing)
            _sideNavViewModel.PresentDataviewsContentCommand = New RelayCommand(AddressOf DoPresentDataviewsContentAction, Nothing, Nothing, False, Nothing)
            _sideNavViewModel.PresentUsersContentCommand = New RelayCommand(AddressOf DoPresentUsersContentAction, Nothing, Nothing, False, Nothing)
            _sideNavViewModel.PresentClientLocationsContentCommand = New RelayCommand(AddressOf DoPresentClientLocationsContentAction, Nothing, Nothing, False, Nothing)
            _sideNavViewModel.Initialize()

            _topNavViewModel = New ControlCenterTopNavViewModel(_db, _dal, windowOpener, _windowService, _restDal)
            _topNavViewModel.DoLogoutCommand = New RelayCommand(AddressOf DoLogoutAction, Nothing, Nothing, False, Nothing)
            _topNavViewModel.Initialize()

            ' One-second interval. IncomingLabLinkTimer_Tick disables the timer while it works, so
            ' a slow tick cannot overlap the next one.
            _incomingLabLinkTimer.Interval = New TimeSpan(0, 0, 1)
            AddHandler _incomingLabLinkTimer.Tick, AddressOf IncomingLabLinkTimer_Tick
            _incomingLabLinkTimer.Start()

            ' Registers the DataPointFooterItem view against the DataPointFooterItemViewModel type
            ' in the footer view finder, which FooterViewFinder exposes to the view.
            _footerViewFinder.Register(Of DataPointFooterItem)(GetType(DataPointFooterItemViewModel))

            ' Three footer items are added in fixed order. Clients and locations read through the
            ' REST DAL, and agents read through the direct DAL. Each title comes from the
            ' localization service.
            _footerItems = New BindableCollection(Of FooterItemViewModelBase) From {
                {New ClientsFooterItemViewModel(LocalizationService.GetString("Global", "Clients", True), _restDal), False},
                {New LocationsFooterItemViewModel(LocalizationService.GetString("WebCC", "Locations", True), _restDal), False},
                {New AgentsFooterItemViewModel(LocalizationService.GetString("Global", "Agents", True), _dal), False}
            }

        End Sub

        Public Property WindowTitle As String
            Get
                Return _windowTitle
            End Get
            Set(value As String)
                ' If the formatting below throws, the error is logged and this unformatted title
                ' is stored instead, using the default text when the value is blank.
                Dim title As String = value
                If String.IsNullOrWhiteSpace(title) Then
                    title = "Automate Control Center"
                End If
                Try
                    ' Example: value "Automate Control Center", server "srv1", Encrypt and
                    ' SlowLink on, Compression off, user "bob" gives "Automate Control Center -
                    ' srv1 - ( Encrypted Slow Link ) - User : bob". With none of the three flags
                    ' set, only the server name is inserted.
                    title = String.Format("{0} - {1} - User : {2}", value, (objConfig.ServerName & IIf(objConfig.Encrypt Or objConfig.Compression Or objConfig.SlowLink, " - (" + IIf(objConfig.Encrypt, " Encrypted", "").ToString + IIf(objConfig.SlowLink, " Slow Link", "").ToString + IIf(objConfig.Compression, " Compression", "").ToString + " )", "").ToString), objConfig.Username)
                Catch ex As Exception
                    g_Logger.LogEvent("Error generating Control Center window title. Message: " & ex.Message, EventLogEntryType.Error, 1, False)
                End Try
                SetProperty(Of String)(_windowTitle, title, "WindowTitle")
            End Set
        End Property
        Private _windowTitle As String

        ''' <summary>
        ''' Serializes the branded icon into .ico bytes for binding. It returns Nothing when there
        ''' is no branded icon. It also returns Nothing when saving fails, for example when the
        ''' entry is not an Icon and TryCast yields Nothing; that error is logged.
        ''' </summary>
        Public ReadOnly Property WindowIcon As Byte()
            Get
                Try
                    If (objConfig.Branding.ContainsKey(BrandedImages_t.ControlCenter_Icon)) Then
                        Using ms As New MemoryStream()
                            TryCast(objConfig.Branding(BrandedImages_t.ControlCenter_Icon), Drawing.Icon).Save(ms)
                            Return ms.ToArray()
                        End Using
                    End If
                Catch ex As Exception
                    LogEvent("Error setting Control Center icon: " & ex.Message)
                End Try
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property SideNavViewModel As ControlCenterSideNavViewModel
            Get
                Return _sideNavViewModel
            End Get
        End Property

        Private _sideNavViewModel As ControlCenterSideNavViewModel

        ''' <summary>
        ''' Visible becomes Collapsed, and any other value, Hidden included, becomes Visible.
        ''' Visible is the enum's default value, so the first click collapses the grid.
        ''' </summary>
        Private Sub BrowserClickAction(prop As Object)
            If (_gridVisibility = Visibility.Visible) Then
                GridVisibility = Visibility.Collapsed
            Else
                GridVisibility = Visibility.Visible
            End If
        End Sub

        Public Property GridVisibility As Visibility
            Get
                Return _gridVisibility
            End Get
            Set(value As Visibility)
                SetProperty(Of Visibility)(_gridVisibility, value, "GridVisibility")
            End Set
        End Property
        Private _gridVisibility As Visibility
        ''' <summary>
        ''' Forwards the top nav's command, so it only has a value after Initialize has created
        ''' _topNavViewModel.
        ''' </summary>
        Public ReadOnly Property ReloadSystemCacheCommand As IPermissionCommand
            Get
                Return TopNavViewModel.ReloadSystemCacheCommand
            End Get
        End Property

        Public ReadOnly Property TopNavViewModel As ControlCenterTopNavViewModel
            Get
                Return _topNavViewModel
            End Get
        End Property

        Private _topNavViewModel As ControlCenterTopNavViewModel

        ''' <summary>
        ''' A confirmed logout restarts the Control Center through ControlCenterActions rather than
        ''' just closing this window. Declining leaves everything unchanged.
        ''' </summary>
        Private Sub DoLogoutAction(param As Object)
            'asks for confirmation to logout
            If WindowService.ActionableResult("Are you sure you want to logout?",
                                              "Logout?",
                                              "LOGOUT") Then
                MireVia.ControlCenter.Classes.ControlCenterActions.Restart()
            End If
        End Sub

#Region "Browser Presentation"
        ''' <summary>
        ''' Created on first access and kept. Unlike the footer finder, it comes from the standard
        ''' factory, and no types are registered on it here.
        ''' </summary>
        Public ReadOnly Property BrowserViewFinder As IViewFinder(Of Type)
            Get
                If _browserViewFinder Is Nothing Then
                    _browserViewFinder = (New IxbeDor.Services.ViewFinder.Classes.StandardViewFinderFactory()).Create()
                End If
                Return _browserViewFinder
            End Get
        End Property
        Private _browserViewFinder As IViewFinder(Of Type)
        ''' <summary>
        ''' The setter is private, so only the Present*Content actions change the central content.
        ''' Each change raises PropertyChanged, which lets the view switch to the new presenter.
        ''' </summary>
        Public Property BrowserContent As INotifyPropertyChanged
            Get
                Return _browserContent
            End Get
            Private Set(value As INotifyPropertyChanged)
                SetProperty(Of INotifyPropertyChanged)(_browserContent, value, "BrowserContent")
            End Set
        End Property
        Private _browserContent As INotifyPropertyChanged

#End Region

#Region "FooterItems Presentation"
        Public ReadOnly Property FooterViewFinder As IViewFinder(Of Type)
            Get
                Return _footerViewFinder
            End Get
        End Property
        Private _footerViewFinder As IViewFinder(Of Type) = (New IxbeDor.Services.ViewFinder.Classes.TypeViewFinderFactory()).Create()

        Public ReadOnly Property FooterItems As IBindableCollection(Of FooterItemViewModelBase)
            Get
                Return _footerItems
            End Get
        End Property
        Private _footerItems As IBindableCollection(Of FooterItemViewModelBase)
#End Region

#Region "Tunnels Control Presentation"

        Public ReadOnly Property TunnelsControlViewModel As TunnelsControlViewModel
            Get
                Return _tunnelsControlViewModel
            End Get
        End Property
        Private _tunnelsControlViewModel As New TunnelsControlViewModel()

#End Region

#End Region

#Region "Tasks Following Load Completion"
        ''' <summary>
        ''' Runs the startup steps in order. Read the dialog flag, show the branded startup note,
        ''' open the SQL debugger and the getting-started wizard when permitted, auto-launch the
        ''' console, load MIB files, present the default content, force a password change if needed,
        ''' and finally show the notification dialog. All of it sits in one Try, so an exception in
        ''' any step is logged and skips every step after it.
        ''' </summary>
        Public Sub TasksFollowingLoadCompletion()
            Try
                Dim hideNotifcationDialog As Boolean = False
                ' When the key or value is missing, Convert.ToBoolean(Nothing) returns False, so
                ' the notification dialog is shown by default.
                Using optionsKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\EvvaLin\Client\Config\Options")
                    If optionsKey IsNot Nothing Then hideNotifcationDialog = Convert.ToBoolean(optionsKey.GetValue("HideNotificationDialog"))
                End Using

                ' The note is shown only when the branding entry exists and is longer than one
                ' character.
                If objConfig.Branding.ContainsKey(BrandedStrings_t.Login_StartupNote) AndAlso CStr(objConfig.Branding(BrandedStrings_t.Login_StartupNote)).Length > 1 Then
                    _windowService.ShowDialog(objConfig.Branding(BrandedStrings_t.Login_StartupNote).ToString, LocalizationService.GetString("frmMain", "StartupMessage", True), DialogButtons.Ok)
                End If

                If g_Permissions.SystemAccess(UserPermissions.SQL_Debug) AndAlso CBool(objConfig.Windows("SQLDebug")) Then
                    ' sqlDebuggerWindow lives outside this class, so the debugger is opened at
                    ' most once while that reference stays set. It also requires both the
                    ' SQL_Debug permission and the SQLDebug window setting.
                    If sqlDebuggerWindow Is Nothing Then ' don't open more than 1..
                        sqlDebuggerWindow = New frmSqlDebug
                        sqlDebuggerWindow.Show()
                    End If
                End If

                ' Run Getting Started Wizard
                If g_Permissions.SystemAccess(UserPermissions.Start_the_Getting_Started_Wizard) AndAlso objConfig.Prop("RanGettingStarted", "0") = "0" Then _
                    windowOpener.GettingStartedWizard()

                ' The per-user setting is stored on the top nav before the console is launched, so
                ' the top nav keeps the same value.
                _topNavViewModel.autoLaunchCommandConsole = _restDal.GetUserLaunchCommandConsole(g_Permissions.User.UserID)
                If _topNavViewModel.autoLaunchCommandConsole Then
                    windowOpener.Console(Nothing)
                End If

                frmMain.LoadMIBFilesIntoGlobalTable(True)

                ' Present the client locations content to user by default
                DoPresentClientLocationsContentAction(Nothing)

                ' The client-locations task started above is not awaited, so its data may still be
                ' loading here. CheckDefaultPassword may block in a modal loop until a new
                ' password is accepted, so the notification dialog below appears only afterwards.
                CheckDefaultPassword()

                Try
                    ' This inner Try confines a failure in showing the notification dialog to an
                    ' information log entry.
                    If hideNotifcationDialog = False Then
                        Dim dialog As New MireVia.ControlCenter.Views.Modals.NotificationDialog(objConfig.ServerName)
                        dialog.Show()
                        dialog.Activate()
                        dialog.Focus()
                    End If
                Catch ex As Exception
                    g_Logger.LogEvent("Unable to get setting for notification dialog: " & ex.Message, EventLogEntryType.Information, 1, False)
                End Try

            Catch ex As Exception
                g_Logger.LogEvent("Error in TasksFollowingLoadCompletion for the new Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try
        End Sub

        'CheckDefaultPassword 
        Private Sub CheckDefaultPassword()
            ' Acts only outside QAMode and only when the session uses Admin/Admin. It then loops
            ' until a password passes three checks: both entries match, it is longer than five
            ' characters (so six or more), and no policy plugin rejects it. Each failed check
            ' shows a message and prompts again. Any other exception ends the routine with a log
            ' entry.
            Try
                If Not CBool(objConfig.Prop("QAMode", "False")) Then
                    If objConfig.Username = "Admin" AndAlso objConfig.Password = "Admin" Then
                        System.Windows.Forms.MessageBox.Show("The Admin password is set to the default. It must be changed to continue.", "Update Admin Password", MessageBoxButtons.OK,
                                        MessageBoxIcon.Warning)
                        Dim quitloop As Boolean = False
                        Dim NewPass As String
                        Do
                            NewPass = InputBox("Enter new password", "New Password", "", "*"c, Nothing)
                            Dim ConfirmNewPass As String = InputBox("Confirm new password", "New Password", "", "*"c, Nothing)
                            If Not NewPass = ConfirmNewPass Then
                                System.Windows.Forms.MessageBox.Show("Passwords do not match. Please try again.", "Password Mismatch", MessageBoxButtons.OK,
                                              MessageBoxIcon.Error)
                            Else
                                If Not NewPass.Length > 5 Then
                                    System.Windows.Forms.MessageBox.Show("Password was too short. Please try again.", "Password Too Short", MessageBoxButtons.OK,
                                                MessageBoxIcon.Error)
                                Else
                                    Dim passwordRejected As Boolean = False
                                    ' An exception from the plugin checks is swallowed. Whatever
                                    ' rejections were recorded before it still count.
                                    Try
                                        If objPlugin IsNot Nothing Then
                                            For Each PolicyPlugin As EvvaLin.Interfaces.IPolicy In objPlugin.PolicyPlugin
                                                ' A True result means the plugin rejects the
                                                ' password. Every plugin is consulted, so one
                                                ' attempt can show several rejection messages.
                                                If PolicyPlugin.CheckPassword(objPlugin.GetUserInfo(g_Permissions.User.UserID), NewPass) Then
                                                    ' if passwd isn't OK
                                                    passwordRejected = True
                                                    System.Windows.Forms.MessageBox.Show("Password did not meet complexity requirements of the " & PolicyPlugin.Name & " plugin. Please try again.", "Password Too Simple", MessageBoxButtons.OK,
                                                        MessageBoxIcon.Error)
                                                End If
                                            Next
                                        End If
                                    Catch
                                    End Try

                                    ' On acceptance, the code queues a row in dbaseagentcontrol
                                    ' with Command 11 and parameters built from the new password
                                    ' and user ID joined by a pipe, passed through CheckString.
                                    ' INSERT IGNORE skips the row instead of failing when it
                                    ' collides with an existing key. Because the change is applied
                                    ' later, the user is told to restart.
                                    If Not passwordRejected AndAlso NewPass.Length() > 5 Then
                                        'QUERY ClientMon DB FROM HERE - Dbase DB task
                                        objdbCMD.Execute("INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (11," & CheckString(NewPass & "|" & g_Permissions.User.UserID, ");", True), False)
                                        System.Windows.Forms.MessageBox.Show("You must close and restart the Control Center. Please allow up to two minutes for the changes to take effect.", "Relaunch Control Center", MessageBoxButtons.OK,
                                                        MessageBoxIcon.Information)
                                        quitloop = True
                                    End If
                                End If
                            End If
                        Loop Until quitloop
                    End If
                End If
            Catch ex As Exception
                LogEvent("Error Changing Admins Password - " & ex.Message)
            End Try
        End Sub
#End Region

#Region "Closing"
        ''' <summary>
        ''' Returns False only when the user declines the confirmation. When forced or confirmed, it
        ''' detaches the timer's Tick handler so polling stops reaching this instance, then lets the
        ''' side nav close. An exception here is logged and the method still returns True, so
        ''' closing goes ahead.
        ''' </summary>
        Public Function AttemptClose(force As Boolean) As Boolean
            Try
                If force OrElse _windowService.ActionableResult(LocalizationService.GetString("frmMain", "ControlCenterClosingDialogText", True),
                                                                LocalizationService.GetString("frmMain", "ControlCenterClosingTitle", True),
                                                                "CLOSE") Then
                    RemoveHandler _incomingLabLinkTimer.Tick, AddressOf IncomingLabLinkTimer_Tick
                    SideNavViewModel.PerformClosing()
                Else
                    Return False
                End If
            Catch ex As Exception
                g_Logger.LogEvent("Error in OnClosing for the new Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try
            Return True
        End Function
#End Region
        ''' <summary>
        ''' Applies the new show-key state to every node of every tree built so far, recursing
        ''' through SetShowKey. Trees built after this message keep their own default.
        ''' </summary>
        Private Sub HandleShowIdsChangedEventMessage(message As ShowIdsChangedEventMessage)
            For Each viewModel In _treeViewModels
                For Each item As ISearchableTreeItem In viewModel.Items
                    SetShowKey(item, message.State)
                Next
            Next
        End Sub

        ''' <summary>
        ''' Depth-first: sets the node itself, then each descendant, at any depth.
        ''' </summary>
        Private Sub SetShowKey(item As ISearchableTreeItem, state As Boolean)
            item.ShowKey = state
            For Each child In item.Children
                SetShowKey(child, state)
            Next
        End Sub

#Region "STream Receiver"

        ''' <summary>
        ''' Returns early once the main form is disposed, without touching the timer. Otherwise it
        ''' disables the timer for the duration, maintains tunnels and reads at most one pending
        ''' datagram. The re-enable sits after the Try, so an error is logged and polling continues.
        ''' </summary>
        Private Sub IncomingLabLinkTimer_Tick(ByVal sender As Object, ByVal e As EventArgs)
            Try
                If (objFrmMain.IsDisposed) Then Exit Sub
                _incomingLabLinkTimer.IsEnabled = False

                MaintainTunnels()

                ' Receive is attempted only when data is already waiting, so the tick does not
                ' block the UI thread.
                If (sSock IsNot Nothing AndAlso sSock.Available <> 0) Then
                    ' Is there data waiting?
                    Dim endpoint As New System.Net.IPEndPoint(System.Net.IPAddress.Any, 0)
                    Dim buffer As Byte() = sSock.Receive(endpoint)
                    ' Decoding as Windows-1252 maps one byte to one character. Only text starting
                    ' with "0420" is forwarded, with those four characters removed, so "0420ABC"
                    ' is passed on as "ABC". Anything else is dropped.
                    Dim sIncData As String = System.Text.Encoding.GetEncoding(1252).GetString(buffer)
                    ' Filter Out only strings that start with 0420
                    If sIncData <> "" AndAlso sIncData.StartsWith("0420") Then
                        ' Process it.
                        windowOpener.ProcessMessages(sIncData.Substring(4))
                    End If
                    endpoint = Nothing
                    buffer = Nothing
                    sIncData = Nothing
                End If

            Catch ex As Exception
                g_Logger.LogEvent("Error in IncomingLabLinkTimer_Tick. Message: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try
            _incomingLabLinkTimer.IsEnabled = True
        End Sub
#End Region

        ''' <summary>
        ''' Set by DoPresentClientLocationsContentAction, which attaches GroupsTree_PropertyChanged
        ''' to it. DoPresentGroupsContentAction builds a separate tree in a local of the same name,
        ''' so selections in that tree are not relayed.
        ''' </summary>
        Private _groupTree As GroupsBrowserViewModel

        ''' <summary>
        ''' Relays selection changes in the client-locations group tree to other listeners as a
        ''' GroupTreeSelectionChangedEventMessage. Changes to other properties are ignored.
        ''' </summary>
        Private Sub GroupsTree_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
            If e.PropertyName = "SelectedItem" Then
                MessagingService.MessagingService.Instance.Publish(New MireVia.MessagingService.Events.UIEvents.ControlCenter.GroupTreeSelectionChangedEventMessage(_groupTree.SelectedItem))
            End If
        End Sub

#Region "Shutdown Animations"
        ''' <summary>
        ''' Called with True when a cache reload starts and with False when it ends. It sets
        ''' IsWindowDisabled, then awaits an empty Send-priority dispatcher call before arming or
        ''' cancelling the timeout. Because this is an Async Sub, exceptions after the await do not
        ''' reach the raiser of the event.
        ''' </summary>
        Private Async Sub HandleReloadCacheEventMessage(starting As Boolean)

            IsWindowDisabled = starting

            Await System.Windows.Application.Current.Dispatcher.BeginInvoke(DispatcherPriority.Send, Sub() Return)

            If IsWindowDisabled Then
                _timedAnimationShutdownAction.Start()
            Else
                _timedAnimationShutdownAction.Cancel()
            End If
        End Sub

        ''' <summary>
        ''' Runs when the reload timeout elapses. It marshals onto the UI dispatcher, so re-enabling
        ''' the window and showing the dialog happen on the UI thread whichever thread TimedAction
        ''' calls from.
        ''' </summary>
        Private Async Sub ShutdownWaitingAnimation()
            Await System.Windows.Application.Current.Dispatcher.BeginInvoke(DispatcherPriority.Render, Sub()
                                                                                                        IsWindowDisabled = False
                                                                                                        WindowService.ShowDialog("Reload System Cache timeout has been reached. Please check logs in case of errors.", "Timeout Reached", DialogButtons.Ok)
                                                                                                    End Sub)
        End Sub
#End Region

#Region "Central Content Presentation"

        Private _groupsPresenterViewModel As ITreePresenterViewModel
        ''' <summary>
        ''' On first use it loads a new groups tree, registers it for show-key updates and wraps it
        ''' with an empty tab control. Later calls reuse the cached presenter and only swap
        ''' BrowserContent.
        ''' </summary>
        Private Async Function DoPresentGroupsContentAction(prop As Object) As Task

            If _groupsPresenterViewModel Is Nothing Then
                Dim _groupTree = New GroupsBrowserViewModel(_restDal)
                Await _groupTree.LoadDataAsync()

                _treeViewModels.Add(_groupTree)
                _groupsPresenterViewModel = New TreePresenterViewModel(_groupTree, New TabControlViewModel(Nothing, Nothing), Nothing)
            End If

            BrowserContent = _groupsPresenterViewModel
        End Function

        Private _searchesPresenterViewModel As ITreePresenterViewModel
        ''' <summary>
        ''' On first use it loads the searches tree (which also gets the window service), registers
        ''' it, and pairs it with a single localized Searches grid tab. Later calls only swap
        ''' BrowserContent.
        ''' </summary>
        Private Async Function DoPresentSearchesContentAction(prop As Object) As Task

            If _searchesPresenterViewModel Is Nothing Then
                Dim _searchesTree = New SearchesBrowserViewModel(_restDal, _windowService)
                Await _searchesTree.LoadDataAsync()

                _treeViewModels.Add(_searchesTree)

                Dim TabControlVM = New TabControlViewModel(Nothing, Nothing)
                TabControlVM.Children.Add(New GridControlTabItem(LocalizationService.GetString("Global", "Searches", True), New SearchesGridControlViewModel(_restDal, WindowService)), False)

                _searchesPresenterViewModel = New TreePresenterViewModel(_searchesTree, TabControlVM, Nothing)
            End If

            BrowserContent = _searchesPresenterViewModel
        End Function


        Private _dataviewsPresenterViewModel As ITreePresenterViewModel
        ''' <summary>
        ''' On first use it loads the dataviews tree, registers it, and pairs it with one grid tab
        ''' whose title is the literal "Dataviews", not a localized string. Later calls only swap
        ''' BrowserContent.
        ''' </summary>
        Private Async Function DoPresentDataviewsContentAction(prop As Object) As Task

            If _dataviewsPresenterViewModel Is Nothing Then
                Dim _dataviewsTree = New DataviewsBrowserViewModel(_restDal)
                Await _dataviewsTree.LoadDataAsync()

                _treeViewModels.Add(_dataviewsTree)

                Dim tabControllerVM As New TabControlViewModel(Nothing, Nothing)
                tabControllerVM.Children.Add(New GridControlTabItem("Dataviews", New DataviewsGridControlViewModel(_restDal)), False)

                Dim browserPresenterVM = New TreePresenterViewModel(_dataviewsTree, tabControllerVM, Nothing)

                _dataviewsPresenterViewModel = browserPresenterVM
            End If

            BrowserContent = _dataviewsPresenterViewModel
        End Function

        Private _usersPresenterViewModel As ITreePresenterViewModel
        ''' <summary>
        ''' On first use it loads the users tree, registers it, and pairs it with one localized
        ''' Users tab holding a UserDataviewViewModel. Later calls only swap BrowserContent.
        ''' </summary>
        Private Async Function DoPresentUsersContentAction(prop As Object) As Task

            If _usersPresenterViewModel Is Nothing Then
                Dim _usersTree = New UsersBrowserViewModel(_restDal, _windowService)
                Await _usersTree.LoadDataAsync()

                _treeViewModels.Add(_usersTree)

                Dim tabControllerVM As New TabControlViewModel(Nothing, Nothing)
                tabControllerVM.Children.Add(New GridControlTabItem(LocalizationService.GetString("Global", "Users", True), New UserDataviewViewModel(_restDal, WindowService)), False)

                _usersPresenterViewModel = New TreePresenterViewModel(_usersTree, tabControllerVM, Nothing)
            End If

            BrowserContent = _usersPresenterViewModel
        End Function

#Region "Global Client Browser View"
        Private _scriptsPresenterViewModel As ITreePresenterViewModel
        ''' <summary>
        ''' On first use it loads the script folders tree, registers it, and pairs it with one
        ''' localized Scripts grid tab. Later calls only swap BrowserContent.
        ''' </summary>
        Private Async Function DoPresentScriptsContentAction(prop As Object) As Task

            If _scriptsPresenterViewModel Is Nothing Then
                Dim _scriptsTree = New ScriptFoldersBrowserViewModel(_restDal, _windowService)
                Await _scriptsTree.LoadDataAsync()

                _treeViewModels.Add(_scriptsTree)

                Dim tabControllerVM As New TabControlViewModel(Nothing, Nothing)
                tabControllerVM.Children.Add(New GridControlTabItem(LocalizationService.GetString("Global", "Scripts", True), New ScriptsGridControlViewModel(_restDal)), False)

                Dim browserPresenterVM = New TreePresenterViewModel(_scriptsTree, tabControllerVM, Nothing)
                _scriptsPresenterViewModel = browserPresenterVM
            End If

            BrowserContent = _scriptsPresenterViewModel
        End Function

        ''' <summary>
        ''' Holds a two-tab container with Clients and Groups tabs, not a single tree presenter,
        ''' because this view combines two browsers.
        ''' </summary>
        Private _browsePresenterViewModel As ITabControlViewModel
        ''' <summary>
        ''' Shown by default at startup. The first call loads the client/location tree and the group
        ''' tree, registers both for show-key updates, and builds a separate set of grid tabs for
        ''' each. A Contacts tab is added to each set only with the Contacts_View permission. Later
        ''' calls reuse the container.
        ''' </summary>
        Private Async Function DoPresentClientLocationsContentAction(prop As Object) As Task

            If _browsePresenterViewModel Is Nothing Then
                Dim _clientLocationsTree As New ClientLocationsBrowserViewModel(_restDal)
                Await _clientLocationsTree.LoadData()
                _treeViewModels.Add(_clientLocationsTree)

                Dim clientGroupVM As New ClientGroupTabControlViewModel
                Dim clientTabControlVM As New TabControlViewModel(Nothing, Nothing)
                ' Change notifications are suppressed while a batch of tabs is added. Every batch
                ' in this method switches suppression back off afterwards.
                clientTabControlVM.Children.SuppressCollectionChanged = True

                ' The client-side tabs are tagged SelectionMode.ClientsLocations, and the
                ' group-side tabs below are tagged SelectionMode.Groups.
                clientTabControlVM.Children.Add(New TaggedGridControlTabItem(LocalizationService.GetString("WebCC", "Computers", True), New ComputerGridControlViewModel(_dal, _restDal)) With {.Mode = TaggedGridControlTabItem.SelectionMode.ClientsLocations}, False)
                clientTabControlVM.Children.Add(New TaggedGridControlTabItem(LocalizationService.GetString("Global", "NetworkDevices", True), New NetworkDeviceGridControlViewModel(_restDal, WindowService, windowOpener)) With {.Mode = TaggedGridControlTabItem.SelectionMode.ClientsLocations}, False)
                clientTabControlVM.Children.Add(New TaggedGridControlTabItem(LocalizationService.GetString("Global", "RetiredAssets", True), New RetiredAssetsGridControlViewModel(_restDal, WindowService)) With {.Mode = TaggedGridControlTabItem.SelectionMode.ClientsLocations}, False)
                If g_Permissions.SystemAccess(UserPermissions.Contacts_View) Then
                    clientTabControlVM.Children.Add(New TaggedGridControlTabItem(LocalizationService.GetString("Global", "Contacts", True), New ContactGridControlViewModel(_restDal, windowOpener)) With {.Mode = TaggedGridControlTabItem.SelectionMode.ClientsLocations}, False)
                End If
                clientTabControlVM.Children.SuppressCollectionChanged = False

                ' The client tree and its tabs are joined by a ClientLocationTreePresenter,
                ' whereas the groups side uses the generic TreePresenterViewModel.
                Dim clientLocationTreePresenter As New ClientLocationTreePresenter(_clientLocationsTree, clientTabControlVM)

                clientGroupVM.Children.SuppressCollectionChanged = True
                ' Notifications on clientGroupVM stay suppressed until both outer tabs have been
                ' added.
                clientGroupVM.Children.Add(New TabItem(LocalizationService.GetString("Global", "Clients", True), clientLocationTreePresenter, True, True), False)

                ' Assigned to the field, not to a local, so GroupsTree_PropertyChanged can read
                ' its SelectedItem. The handler is attached before the data loads.
                _groupTree = New GroupsBrowserViewModel(_restDal)
                AddHandler _groupTree.PropertyChanged, AddressOf GroupsTree_PropertyChanged
                Await _groupTree.LoadDataAsync()
                _treeViewModels.Add(_groupTree)

                Dim groupTabControlVM As New TabControlViewModel(Nothing, Nothing)
                groupTabControlVM.Children.SuppressCollectionChanged = True

                ' These grid view models are new instances, separate from the client-side ones, so
                ' each outer tab keeps its own grid state.
                Dim computersGridControlVM As New ComputerGridControlViewModel(_dal, _restDal)
                Dim networkDevicesGridControlVM As New NetworkDeviceGridControlViewModel(_restDal, WindowService, windowOpener)
                groupTabControlVM.Children.Add(New TaggedGridControlTabItem(LocalizationService.GetString("WebCC", "Computers", True), computersGridControlVM) With {.Mode = TaggedGridControlTabItem.SelectionMode.Groups}, False)
                groupTabControlVM.Children.Add(New TaggedGridControlTabItem(LocalizationService.GetString("Global", "NetworkDevices", True), networkDevicesGridControlVM) With {.Mode = TaggedGridControlTabItem.SelectionMode.Groups}, False)
                If g_Permissions.SystemAccess(UserPermissions.Contacts_View) Then
                    Dim contactGridVM As New ContactGridControlViewModel(_restDal, windowOpener)
                    groupTabControlVM.Children.Add(New TaggedGridControlTabItem(LocalizationService.GetString("Global", "Contacts", True), contactGridVM) With {.Mode = TaggedGridControlTabItem.SelectionMode.Groups}, False)
                End If

                groupTabControlVM.Children.SuppressCollectionChanged = False

                Dim browserPresenterVM = New TreePresenterViewModel(_groupTree, groupTabControlVM, Nothing)

                clientGroupVM.Children.Add(New TabItem(LocalizationService.GetString("Global", "Groups", True), browserPresenterVM, True, True), False)

                clientGroupVM.Children.SuppressCollectionChanged = False

                _browsePresenterViewModel = clientGroupVM
            End If

            BrowserContent = _browsePresenterViewModel
        End Function
#End Region

#End Region
    End Class
End Namespace
