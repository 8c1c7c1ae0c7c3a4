' Backs the control center's top navigation bar: the "New" drop-down, the user profile menu with
' its avatar, the branded logo and left-column width, the colour theme, and a numeric agent search
' box. A host assigns DoLogoutCommand and calls Initialize. Initialize builds both menus from
' permissions, cache and plugin state, loads the avatar, reads the user's theme id and then
' applies that theme. Menu commands are relay commands bound to private handlers, and each handler
' writes an audit entry, opens a window through windowOpener and logs any failure instead of
' raising it. Two DAL instances are held: _restDal serves user settings and the client, location
' and script lists, while _dal creates groups, checks computers and is handed to the preferences
' window.
Imports DevExpress.Mvvm.UI.Interactivity
Imports EvvaLin
Imports EvvaLin.Data.Access
Imports EvvaLin.Interfaces
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Models
Imports EvvaLin.RepositoryAccess
Imports EvvaLinCommon
Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Controls.ComboButton.Classes
Imports IxbeDor.Controls.ComboButton.Interfaces
Imports IxbeDor.Controls.SearchableTree.Classes
Imports IxbeDor.Controls.SearchableTree.Enums
Imports IxbeDor.Controls.SearchableTree.Interfaces
Imports IxbeDor.Controls.TreeSelector.Classes
Imports IxbeDor.Interfaces
Imports IxbeDor.Integrations.Interfaces
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces
Imports MireVia.ControlCenter.ViewModels.Modals
Imports MireVia.ControlCenter.ViewModels.TreeSelectors
Imports MireVia.Commands
Imports MireVia.Localization
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events.DataEvents
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Input

Namespace ControlCenter.ViewModels
    Public Class ControlCenterTopNavViewModel : Inherits ViewModelBase
#Region "Declarations"

        ''' <summary>
        ''' Held for the constructor's contract; no member below reads it.
        ''' </summary>
        Private _db As IDb
        ''' <summary>
        ''' Used for group creation, the agent-existence check and the preferences window. User
        ''' settings and the tree data come from _restDal instead.
        ''' </summary>
        Private _dal As IControlCenterDAL
        Private _restDal As IControlCenterDAL
        ''' <summary>
        ''' Opens every child window these commands launch. It is declared WithEvents, so the owning
        ''' window assigns it through the constructor and a replacement instance keeps any event
        ''' wiring.
        ''' </summary>
        Friend WithEvents windowOpener As IOpenWindow
        Private ReadOnly _localizationService As ILocalizationService = Localization.LocalizationService.Instance
        Private _cacheRepo As IRepositoryAccessCached
        ''' <summary>
        ''' Written by BuildUserProfileItems from the stored user theme and read by Initialize right
        ''' afterwards. The preferences handler later switches it only between 0 and 1.
        ''' </summary>
        Public userThemeId As Integer
        ''' <summary>
        ''' Compared against the preferences window result so the setting is saved and audited only
        ''' when it changes. Its starting value comes from whoever owns this instance.
        ''' </summary>
        Public autoLaunchCommandConsole As Boolean = False
        Private _windowService As IWindowService
        Private _controlCenterLogo As Byte()
        ''' <summary>
        ''' Starts at 88, the same lower bound the LeftColumnWidth setter enforces.
        ''' </summary>
        Private _leftColumnWidth As Integer = 88
        Private _plusNewComboButtonViewModel As IComboButtonViewModel
        Private _userProfileComboButtonViewModel As IComboButtonViewModel
        Private _userProfileImage As Byte()
        ''' <summary>
        ''' Starts empty rather than Nothing because the setter calls Replace on every assigned
        ''' value.
        ''' </summary>
        Private _searchText As String = String.Empty

#End Region ' Declarations

#Region "Constructors"

        Public Sub New(db As IDb, dal As IControlCenterDAL, windowOpener As IOpenWindow, windowService As IWindowService, restDal As IControlCenterDAL)
            _db = db
            _dal = dal
            _restDal = restDal
            Me.windowOpener = windowOpener
            _windowService = windowService
        End Sub

#End Region ' Constructors

#Region "Properties"

        Private ReadOnly Property LocalizationService As ILocalizationService
            Get
                Return _localizationService
            End Get
        End Property

        Private ReadOnly Property CacheRepo As IRepositoryAccessCached
            Get
                ' Resolved from the IoC container on first use and kept for later calls.
                If _cacheRepo Is Nothing Then _cacheRepo = IoC.Instance.GetInstance(Of IRepositoryAccessCached)()
                Return _cacheRepo
            End Get
        End Property

        Public ReadOnly Property WindowService As IWindowService
            Get
                Return _windowService
            End Get
        End Property

        ''' <summary>
        ''' The getter is lazy. When no logo is held, or an empty array is held, it calls
        ''' ControlCenterLogoValidator, which assigns this property through the setter and fills the
        ''' field before the getter returns it.
        ''' </summary>
        Public Property ControlCenterLogo() As Byte()
            Get
                If _controlCenterLogo Is Nothing OrElse _controlCenterLogo.Length = 0 Then
                    ControlCenterLogoValidator()
                End If
                Return _controlCenterLogo
            End Get
            Set(value As Byte())
                ' A logo is accepted only if it decodes as a bitmap at least 48 pixels tall and 88
                ' to 192 pixels wide. For example, a 150x60 image sets LeftColumnWidth to 150 and
                ' is stored as is. A 200x60 image, a null value or bytes that fail to decode all
                ' fall through to the embedded default logo.
                Try
                    If value IsNot Nothing Then
                        Using memoryStream As New IO.MemoryStream(value)
                            Using logoImage As New Drawing.Bitmap(memoryStream)
                            ' Setting the width before raising the logo change means the column is
                            ' already sized when bindings refresh for the new image.
                            If logoImage.Height >= 48 AndAlso logoImage.Width >= 88 AndAlso logoImage.Width <= 192 Then
                                LeftColumnWidth = logoImage.Width
                                SetProperty(_controlCenterLogo, value, NameOf(ControlCenterLogo))
                                ' Return skips the default-logo fallback below. The Using blocks
                                ' still dispose the stream and bitmap on the way out.
                                Return
                            End If
                            End Using
                        End Using
                    End If
                Catch ex As Exception
                    g_Logger.LogEvent("Error in the setting of ControlCenterLogo() for the New Control Center going to default image: " & ex.Message, EventLogEntryType.Error)
                End Try
                ' The fallback is reached for a rejected image, a null value and a decoding
                ' exception alike. It stores the embedded logo as BMP bytes and sizes the column
                ' from that image, which the width setter then clamps to the allowed range.
                Using defaultStream As New IO.MemoryStream
                    My.Resources.Automate_Logo.Save(defaultStream, Imaging.ImageFormat.Bmp)
                    SetProperty(_controlCenterLogo, defaultStream.ToArray(), NameOf(ControlCenterLogo))
                    LeftColumnWidth = My.Resources.Automate_Logo.Width
                End Using
            End Set
        End Property

        Public Property LeftColumnWidth() As Integer
            Get
                Return _leftColumnWidth
            End Get
            Set(value As Integer)
                ' Keeps the column within 88 to 192 whatever the source. For example, 40 becomes
                ' 88 and 300 becomes 192.
                If value > 192 Then value = 192
                If value < 88 Then value = 88
                SetProperty(_leftColumnWidth, value, NameOf(LeftColumnWidth))
            End Set
        End Property

        Public Property PlusNewComboButtonViewModel As IComboButtonViewModel
            Get
                Return _plusNewComboButtonViewModel
            End Get
            Private Set(value As IComboButtonViewModel)
                SetProperty(_plusNewComboButtonViewModel, value, NameOf(PlusNewComboButtonViewModel))
            End Set
        End Property

        Public Property UserProfileComboButtonViewModel() As IComboButtonViewModel
            Get
                Return _userProfileComboButtonViewModel
            End Get
            Private Set(value As IComboButtonViewModel)
                SetProperty(_userProfileComboButtonViewModel, value, NameOf(UserProfileComboButtonViewModel))
            End Set
        End Property

        Public Property UserProfileImage As Byte()
            Get
                Return _userProfileImage
            End Get
            Private Set(value As Byte())
                SetProperty(_userProfileImage, value, NameOf(UserProfileImage))
            End Set
        End Property

#Region "SearchProperties"

        Public Property SearchText As String
            Get
                Return _searchText
            End Get
            Set(value As String)
                ' All spaces are removed before storing, so "12 34" is stored as "1234" and can
                ' then parse as an agent id in SearchAction.
                SetProperty(_searchText, value.Replace(" ", String.Empty), NameOf(SearchText))
            End Set
        End Property
#End Region ' SearchProperties


#Region "Commands"
        ' binding Command is specified in xaml
        Public ReadOnly Property LaunchNewClientWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchNewClientWindowAction)

        ''' <summary>
        ''' This is the only New command with a may-execute predicate. BuildNewItems calls that
        ''' predicate to decide whether the Contact entry appears at all.
        ''' </summary>
        Public ReadOnly Property LaunchNewContactWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchNewContactWindowAction, Nothing, AddressOf MayLaunchNewContactWindow)

        Public ReadOnly Property LaunchNewGroupWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchNewGroupWindowAction)

        Public ReadOnly Property LaunchNewLocationWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchNewLocationWindowAction)

        Public ReadOnly Property LaunchNewScriptWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchNewScriptWindowAction)

        ''' <summary>
        ''' These two are resolved from the shared command registry by GUID instead of being built
        ''' here. The script handler also reuses the cache-reload command.
        ''' </summary>
        Public ReadOnly Property BuyNowCommand As IPermissionCommand = CommandHelpers.GetPermissionCommand(Constants.BuyNowCommandGuid)

        Public ReadOnly Property ReloadSystemCacheCommand As IPermissionCommand = CommandHelpers.GetPermissionCommand(Constants.FullReloadSystemCacheCommandGuid)

        Public ReadOnly Property LaunchUserPreferencesCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchUserPreferencesAction)

        Public ReadOnly Property LaunchChangeUserPasswordCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchChangeUserPasswordAction)

        Public ReadOnly Property LaunchProvideFeedbackCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchProvideFeedbackAction)

        ''' <summary>
        ''' Has no default value. It must be assigned before Initialize, because
        ''' BuildUserProfileItems reads it once when it creates the Logout menu item.
        ''' </summary>
        Public Property DoLogoutCommand As IPermissionCommand
#End Region

#Region "TopNav Search Commands"
        Public ReadOnly Property SearchCommand As ICommand = New RelayCommand(AddressOf SearchAction)
#End Region 'TopNav Search Commands

#End Region ' Properties

#Region "Methods"
        Public Sub Initialize()
            'The master Top Nav binding relies on three separate properties
            'ITEM #1 is the List referenced in the XAML as ComboButtonList
            'ITEM #2 is the Profile Image referenced in the XAML as ProfileImage
            'ITEM #3 is the Profile Items (Menu list in #3 referenced in the XAML as ProfileItems)
            'Creating a BuildMasterTopNav to add new properties in the specific order required.
            Dim plusNewitems As IBindableCollection(Of IxbeDor.Interfaces.IContextMenuItem) = Nothing
            ' The two collections start as Nothing and are filled through ByRef by BuildTopNav.
            Dim userProfileItems As IBindableCollection(Of IxbeDor.Interfaces.IContextMenuItem) = Nothing
            BuildTopNav(plusNewitems, userProfileItems)
            PlusNewComboButtonViewModel = New ComboButtonViewModel(plusNewitems, "New", Guid.Empty, 270)
            ' ApplyTheme below depends on userThemeId, which BuildUserProfileItems set during
            ' BuildTopNav, so this order must stay.
            UserProfileComboButtonViewModel = New ComboButtonViewModel(userProfileItems)
            'Do theme work
            ApplyTheme(userThemeId)
        End Sub

        ''' <summary>
        ''' Fills both menu collections through ByRef parameters and sets UserProfileImage along the
        ''' way. It runs the builders in the order the existing numbered comments describe.
        ''' </summary>
        Private Sub BuildTopNav(ByRef newButtonItems As IBindableCollection(Of IxbeDor.Interfaces.IContextMenuItem), ByRef userProfileItems As IBindableCollection(Of IxbeDor.Interfaces.IContextMenuItem))
            'List 1 built here
            newButtonItems = BuildNewItems()

            'Add Image 1 to Property 2 here
            Dim profileImage = _restDal.GetUserAvatar(g_Permissions.User.UserID)
            ' A missing or zero-length avatar from the REST DAL is replaced by the embedded
            ' default avatar, saved as BMP bytes, so the profile image binding always gets data.
            If profileImage IsNot Nothing AndAlso profileImage.Length > 0 Then
                Me.UserProfileImage = profileImage
            Else
                Using memoryStream As New IO.MemoryStream
                    My.Resources.Default_Avatar.Save(memoryStream, Imaging.ImageFormat.Bmp)
                    Me.UserProfileImage = memoryStream.ToArray()
                End Using
            End If

            'Menu List 3 built here
            userProfileItems = BuildUserProfileItems()
        End Sub

        ''' <summary>
        ''' Each entry is added only when the user's permissions allow it. The list is then sorted
        ''' alphabetically by header, so plugin entries mix in with the built-in ones. If any step
        ''' throws outside the per-plugin guard, the error is logged and an empty menu is returned.
        ''' </summary>
        Private Function BuildNewItems() As IBindableCollection(Of IxbeDor.Interfaces.IContextMenuItem)
            Try
                Dim newItems As New List(Of IxbeDor.Interfaces.IContextMenuItem)
                ' Client, Group and Script entries are gated on system permissions. Contact goes
                ' through its command's predicate, and Location needs per-client checks below.
                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CLIENT) Then newItems.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Client"), LaunchNewClientWindowCommand))
                If LaunchNewContactWindowCommand.MayExecute(Nothing) Then newItems.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Contact"), LaunchNewContactWindowCommand))
                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.GROUP_CenterStage) AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.GROUP_ADD) Then newItems.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Group"), LaunchNewGroupWindowCommand))

                ' The Location entry needs at least one cached client that grants both location
                ' add/edit and computer add/edit. It also needs at least one cached location. The
                ' loop stops at the first client that qualifies.
                Dim locationPermission As Boolean = False
                'EvvaLin 12 - permissions revamp - if any clients allow computer add/edit AND location add/edit, location menu item will be enabled
                For Each clientId In objCache.Clients.Keys
                    If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.ADD_EDIT_LOCATION, clientId) AndAlso g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.ADD_EDIT_COMPUTER, clientId) Then
                        locationPermission = True
                        Exit For
                    End If
                Next
                If locationPermission AndAlso objCache.Locations IsNot Nothing AndAlso objCache.Locations.Count > 0 Then
                    newItems.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Location"), LaunchNewLocationWindowCommand))
                End If

                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.SCRIPT_DISPLAY) And g_Permissions.SystemAccess(PermissionsManager.UserPermissions.SCRIPT_EDIT) Then newItems.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Script"), LaunchNewScriptWindowCommand))
                ' Plugin-supplied entries are each added inside their own Try. One faulty plugin
                ' is logged by name and skipped without losing the rest of the menu.
                If objPlugin.NewActionPlugins.Count > 0 Then
                    For Each newactionitem As INewActionItem In objPlugin.NewActionPlugins.Values
                        Try
                            newItems.Add(New ContextMenuItem(newactionitem.Text, newactionitem.Command))
                        Catch ex As Exception
                            LogEvent($"Error building plugin New Action Item for {newactionitem.Text}. {ex.Message}")
                        End Try
                    Next
                End If
                ' The sorted results are copied into a bindable collection because the combo
                ' button view model takes that type.
                Dim newbc As New BindableCollection(Of IxbeDor.Interfaces.IContextMenuItem)
                For Each item In newItems.OrderBy(Function(x) x.Header)
                    newbc.Add(item)
                Next
                Return newbc
            Catch ex As Exception
                LogEvent($"Error in BuildNewItems: {ex.Message}")
                Return New BindableCollection(Of IxbeDor.Interfaces.IContextMenuItem)
            End Try
        End Function

        ''' <summary>
        ''' Builds the profile menu in a fixed display order: user name header, optional licence
        ''' entry, cache reload, preferences, password, feedback, logout. It also loads two user
        ''' settings from the REST DAL as side effects. On any exception the menu comes back empty,
        ''' and those settings may not be loaded.
        ''' </summary>
        Private Function BuildUserProfileItems() As IBindableCollection(Of IxbeDor.Interfaces.IContextMenuItem)
            Try
                Dim ProfileItems As New BindableCollection(Of IxbeDor.Interfaces.IContextMenuItem)
                ProfileItems.Add(New ContextMenuHeader(g_Permissions.User.Name))
                ' The licence purchase entry appears only when the configuration has the
                ' ShowBuyNow feature flag.
                If objConfig.HasFeatureFlag("ShowBuyNow") Then ProfileItems.Add(New ContextMenuItem(LocalizationService.GetString("Global", "AddLicenses"), BuyNowCommand))
                ProfileItems.Add(New ContextMenuItem(Localization.LocalizationService.Instance.GetString("frmMain", "ToolsMenu_ReloadSystemCache.Text"), ReloadSystemCacheCommand))
                ProfileItems.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Preferences"), LaunchUserPreferencesCommand))
                ' Loaded here, not in Initialize, so the theme id is known before Initialize
                ' applies the theme.
                userThemeId = _restDal.GetUserTheme(g_Permissions.User.UserID)
                ' The stored value is inverted when it is copied into the shared cache flag, and
                ' the preferences handler reads that flag as the window's starting state.
                objCache.DisableComputerContextSwitching = Not _restDal.GetUserContextSwitching(g_Permissions.User.UserID)
                ProfileItems.Add(New ContextMenuItem(LocalizationService.GetString("frmMain", "ToolsMenu_ChangePassword.Text"), LaunchChangeUserPasswordCommand))
                ProfileItems.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Feedback"), LaunchProvideFeedbackCommand))
                ProfileItems.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Logout"), DoLogoutCommand))
                Return ProfileItems
            Catch ex As Exception
                LogEvent($"Error in BuildUserProfileItems: {ex.Message}")
                Return New BindableCollection(Of IxbeDor.Interfaces.IContextMenuItem)
            End Try
        End Function

        ''' <summary>
        ''' Picks the branding entry with key 12 when configuration holds one, and otherwise the
        ''' embedded logo. Either way it assigns through the ControlCenterLogo setter, so size
        ''' checks and width clamping apply. A branding value that is not a byte array becomes
        ''' Nothing there and falls back to the default.
        ''' </summary>
        Public Sub ControlCenterLogoValidator()
            Try
                If objConfig.Branding.ContainsKey(12) Then
                    ControlCenterLogo = TryCast(objConfig.Branding(12), Byte())
                Else
                    Using memoryStream As New IO.MemoryStream
                        My.Resources.Automate_Logo.Save(memoryStream, Imaging.ImageFormat.Bmp)
                        ControlCenterLogo = memoryStream.ToArray()
                    End Using
                End If
            Catch ex As Exception
                g_Logger.LogEvent("Error in the ControlCenterLogoValidator() for the New Control Center going to default image: " & ex.Message, EventLogEntryType.Error)
            End Try
        End Sub

        Private Sub ApplyTheme()
            Try
                'Saving this Code in case there are future displaced references to Files within the Theme Resource Dictionary
                Dim oResourceDictionary As New ResourceDictionary
                oResourceDictionary = Application.Current.Resources.MergedDictionaries(0)

                Dim themeDictionary As New ResourceDictionary
                Dim currentThemeResource = _restDal.GetUserTheme(g_Permissions.User.UserID)
                'Bring in the proper theme resource
                If (currentThemeResource = 1) Then
                    themeDictionary.Source = New Uri("pack://application:,,,/IxbeDor;component/Themes/Colors/LightColorTheme.xaml")
                ElseIf (currentThemeResource = 2) Then
                    themeDictionary.Source = New Uri("pack://application:,,,/IxbeDor;component/Themes/Colors/CWColorTheme.xaml")
                ElseIf (currentThemeResource = 3) Then
                    themeDictionary.Source = New Uri("pack://application:,,,/IxbeDor;component/Themes/Colors/CWDarkColorTheme.xaml")
                Else
                    themeDictionary.Source = New Uri("pack://application:,,,/IxbeDor;component/Themes/Colors/DefaultColorTheme.xaml")
                End If

                'Loop through the Resources within the MergedDictionaries looking for the Themes tied to the Application Context
                Dim dictCount = 0
                For Each d In oResourceDictionary.MergedDictionaries.ToList()
                    If (d.Source.ToString.Contains("/Themes/Colors/")) Then
                        oResourceDictionary.MergedDictionaries(dictCount) = themeDictionary
                    Else
                        'Neat trick to find Nested Controls that could have any color resource tied to it!
                        Dim nestedDictCount As Integer = 0
                        For Each nestedDictionary In d.MergedDictionaries.ToList()
                            If nestedDictionary.Source.ToString.Contains("/Themes/Colors/") Then
                                d.MergedDictionaries(nestedDictCount) = themeDictionary
                            Else
                                d.MergedDictionaries(nestedDictCount) = nestedDictionary
                            End If
                            nestedDictCount += 1
                        Next
                        'End of Neat Trick code to find Nested Controls Resources
                        oResourceDictionary.MergedDictionaries(dictCount) = d
                    End If
                    dictCount += 1
                Next
                'Assign the New Theme settings to the Current Library
                CurrentlyAppliedThemeLibrary.ThemeLibrary = oResourceDictionary
                Application.Current.Resources.MergedDictionaries(0) = oResourceDictionary
            Catch ex As Exception
                LogEvent($"Error in ApplyTheme(): {ex.Message}")
            End Try
        End Sub

        ''' <summary>
        ''' Swaps colour theme dictionaries inside the application's first merged resource
        ''' dictionary. It looks one level down as well as at the top, so nested control
        ''' dictionaries that pulled in a colour theme are switched too. Any exception, including a
        ''' missing dictionary at index 0, is logged and the current theme stays.
        ''' </summary>
        Private Sub ApplyTheme(themeId As Integer)
            Try
                'Saving this Code in case there are future displaced references to Files within the Theme Resource Dictionary
                Dim oResourceDictionary As New ResourceDictionary
                oResourceDictionary = Application.Current.Resources.MergedDictionaries(0)
                ' Ids 1, 2 and 3 each select their own colour theme file. Every other id,
                ' including 0, selects the default file. For example, themeId 3 loads the third
                ' file and themeId 7 loads the default.
                Dim themeDictionary As New ResourceDictionary

                'Bring in the proper theme resource
                If (themeId = 1) Then
                    themeDictionary.Source = New Uri("pack://application:,,,/IxbeDor;component/Themes/Colors/LightColorTheme.xaml")
                ElseIf (themeId = 2) Then
                    themeDictionary.Source = New Uri("pack://application:,,,/IxbeDor;component/Themes/Colors/CWColorTheme.xaml")
                ElseIf (themeId = 3) Then
                    themeDictionary.Source = New Uri("pack://application:,,,/IxbeDor;component/Themes/Colors/CWDarkColorTheme.xaml")
                Else
                    themeDictionary.Source = New Uri("pack://application:,,,/IxbeDor;component/Themes/Colors/DefaultColorTheme.xaml")
                End If

                'Loop through the Resources within the MergedDictionaries looking for the Themes tied to the Application Context
                Dim dictCount = 0
                ' ToList takes a snapshot, so assigning entries by index inside the loop does not
                ' disturb the enumeration. dictCount follows the snapshot's position so each write
                ' lands in the slot being visited.
                For Each d In oResourceDictionary.MergedDictionaries.ToList()
                    ' A dictionary whose source path holds "/Themes/Colors/" is treated as a
                    ' colour theme and replaced whole. Every other dictionary has its own merged
                    ' dictionaries searched the same way and is then written back to its slot.
                    If (d.Source.ToString.Contains("/Themes/Colors/")) Then
                        oResourceDictionary.MergedDictionaries(dictCount) = themeDictionary
                    Else
                        'Neat trick to find Nested Controls that could have any color resource tied to it!
                        Dim nestedDictCount As Integer = 0
                        ' Non-colour nested entries are written back unchanged. Only entries whose
                        ' path marks them as colour themes receive the new dictionary, and the
                        ' counter keeps each write at its matching slot.
                        For Each nestedDictionary In d.MergedDictionaries.ToList()
                            If nestedDictionary.Source.ToString.Contains("/Themes/Colors/") Then
                                d.MergedDictionaries(nestedDictCount) = themeDictionary
                            Else
                                d.MergedDictionaries(nestedDictCount) = nestedDictionary
                            End If
                            nestedDictCount += 1
                        Next
                        'End of Neat Trick code to find Nested Controls Resources
                        oResourceDictionary.MergedDictionaries(dictCount) = d
                    End If
                    dictCount += 1
                Next
                'Assign the New Theme settings to the Current Library
                CurrentlyAppliedThemeLibrary.ThemeLibrary = oResourceDictionary
                ' The modified dictionary is recorded as the current theme library and then
                ' assigned back to slot 0 of the application resources.
                Application.Current.Resources.MergedDictionaries(0) = oResourceDictionary
            Catch ex As Exception
                LogEvent($"Error in ApplyTheme(themeId): {ex.Message}")
            End Try
        End Sub

#End Region

#Region "CommandHandlingSubs"

#Region "NewItemHelperFunctionality"
        ''' <summary>
        ''' Each New handler records an audit entry with category 185 and its own sub-code before
        ''' opening a form. Failures are logged rather than raised to the command caller.
        ''' </summary>
        Private Sub LaunchNewClientWindowAction(ByVal prop As Object)
            Try
                Dim auditCategory = "Shell Toolbar - New - Client"
                g_Audit.AuditAction(auditCategory, 185, 1, Nothing, "", "", auditCategory)
                windowOpener.ClientForm(0)
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchUserClassManagerWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error)
            End Try
        End Sub

        ''' <summary>
        ''' Opens the contact form with the -1 id and the other default arguments.
        ''' </summary>
        Private Sub LaunchNewContactWindowAction(ByVal prop As Object)
            Try
                Dim auditCategory = "Shell Toolbar - New - Contact"
                g_Audit.AuditAction(auditCategory, 185, 2, Nothing, "", "", auditCategory)
                windowOpener.ContactForm(-1, "", ContactLoadModeType.None, 0)
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchNewContactWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error)
            End Try
        End Sub

        ''' <summary>
        ''' Used both to show or hide the Contact entry and as the command's may-execute check. It
        ''' needs both the contact and contact-add system permissions.
        ''' </summary>
        Private Function MayLaunchNewContactWindow(ByVal param As Object) As Boolean
            Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CONTACT) AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CONTACT_ADD)
        End Function

        ''' <summary>
        ''' Asks the user where to create the group, has _dal create a group under the chosen node,
        ''' and opens that new group's form. Cancelling the selector does nothing further. Being
        ''' Async Sub, it must catch its own errors, which the outer Try does.
        ''' </summary>
        Private Async Sub LaunchNewGroupWindowAction(ByVal prop As Object)
            Try
                Dim auditCategory = "Shell Toolbar - New - Group"
                g_Audit.AuditAction(auditCategory, 185, 3, Nothing, "", "", auditCategory)
                ' The group tree is fetched asynchronously and wrapped as the single root of the
                ' selector tree.
                Dim searchableTreeitem = Await windowOpener.GetGroupTreeAsync(False, False, True, False)
                Dim groupSelectorViewModel = New TreeSelectorViewModel(New SearchableTreeViewModel({searchableTreeitem}, False), "Select where to create group", "NEXT")
                Dim result = WindowService.ShowModal(groupSelectorViewModel, "Create Group")
                ' Exceptions of those two types raised while reading the selection are logged and
                ' end the handler early, so no group is created. Any other exception reaches the
                ' outer Catch.
                If result = DialogResult.Ok Then
                    Dim selectedGroup As ISearchableTreeItem = Nothing
                    Try
                        selectedGroup = groupSelectorViewModel.SearchableTreeViewModel.SelectedItem
                    Catch ex As NullReferenceException
                        g_Logger.LogEvent($"Could not find GroupId in +New Group. Message: {ex.Message}", EventLogEntryType.Error)
                        Exit Sub
                    Catch ex As InvalidCastException
                        g_Logger.LogEvent($"Error casting Group to TreeItem in +New Group. Message: {ex.Message}", EventLogEntryType.Error)
                        Exit Sub
                    End Try
                    ' The value CreateNewGroup returns is passed straight to GroupForm, so the
                    ' form opens on whatever that call produced.
                    windowOpener.GroupForm(_dal.CreateNewGroup(selectedGroup.Key))
                End If
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchNewGroupWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error)
            End Try
        End Sub

        ''' <summary>
        ''' Builds a two-level tree with clients at the top and their locations beneath, lets the
        ''' user pick a node, and opens a new location form for the picked node's key. Both lists
        ''' come from the REST DAL, not from the in-memory cache.
        ''' </summary>
        Private Async Sub LaunchNewLocationWindowAction(ByVal prop As Object)
            Try
                Dim auditCategory = "Shell Toolbar - New - Location"
                g_Audit.AuditAction(auditCategory, 185, 4, Nothing, "", "", auditCategory)

                ' Indexed by client id so each location can find its parent in one lookup. A
                ' duplicate client id makes Add throw, and the outer Catch then logs it and no
                ' dialog is shown.
                Dim clientTreeItemsKV As New Dictionary(Of Integer, ISearchableTreeItem)

                Dim clients = Await _restDal.GetAllClientsAsync
                For Each client In clients
                    Dim cId = Convert.ToInt32(client.Id)
                    clientTreeItemsKV.Add(cId, New SearchableTreeItem(client.Name, cId, True, False, Nothing, Nothing, False, True))
                Next

                ' Locations are sorted by name, with id breaking ties, before they are attached.
                ' Each client's children are therefore alphabetical; two locations both named
                ' "Main" with ids 9 and 4 appear as 4 then 9.
                Dim orderedLocations = (Await _restDal.GetAllLocationsAsync).OrderBy(Function(order) order.Name).ThenBy(Function(secondOrder) secondOrder.Id)
                For Each loc As EvvaLin.Models.Location In orderedLocations
                    Dim locationId = Convert.ToInt32(loc.Id)
                    Dim clientId = Convert.ToInt32(loc.Client.Id)
                    ' A location whose client is not in the fetched client list is left out of the
                    ' tree.
                    If clientTreeItemsKV.ContainsKey(clientId) Then
                        Dim parent = clientTreeItemsKV(clientId)
                        parent.Children.Add(New SearchableTreeItem(loc.Name, locationId, False, False, Nothing, Nothing, False, True) With {.ParentKey = clientId, .Parent = parent})
                    End If
                Next

                ' Top-level client nodes are sorted by header and then by key.
                Dim clientTreeItems = clientTreeItemsKV.Values.OrderBy(Function(c) c.Header).ThenBy(Function(x) x.Key)

                Dim locationSelectorViewModel = New TreeSelectorViewModel(New SearchableTreeViewModel(clientTreeItems, False), "Select where to create location", "NEXT")

                Dim result = WindowService.ShowModal(locationSelectorViewModel, "Create Location")
                If result = DialogResult.Ok Then
                    Dim selectedLocation As ISearchableTreeItem = Nothing
                    Try
                        selectedLocation = locationSelectorViewModel.SearchableTreeViewModel.SelectedItem
                    Catch ex As NullReferenceException
                        g_Logger.LogEvent($"Could not find ClientId: {ex.Message}", EventLogEntryType.Error)
                        Exit Sub
                    Catch ex As InvalidCastException
                        g_Logger.LogEvent($"Error casting Location to TreeItem: {ex.Message}", EventLogEntryType.Error)
                        Exit Sub
                    End Try
                    ' The selected node's key is passed on together with a second argument of 0.
                    windowOpener.LocationForm(selectedLocation.Key, 0)
                End If
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchNewLocationWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error)
            End Try
        End Sub

        ''' <summary>
        ''' Builds a folder tree with scripts inside it under a single expanded "Scripts" root with
        ''' key 0. The user picks where to create the script, the system cache is reloaded, and a
        ''' script form opens for the chosen node. The cache reload runs whether the dialog is
        ''' confirmed or cancelled.
        ''' </summary>
        Private Async Sub LaunchNewScriptWindowAction(ByVal prop As Object)
            Try
                Dim auditCategory = "Shell Toolbar - New - Script"
                g_Audit.AuditAction(auditCategory, 185, 5, Nothing, "", "", auditCategory)
                Dim scriptFoldersList = Await _restDal.GetAllScriptFoldersAsync
                Dim scriptFolders As IEnumerable(Of ScriptFolder) = scriptFoldersList

                Dim keyValueScripts As New Dictionary(Of Integer, ISearchableTreeItem)
                Dim rootTreeList As New List(Of ISearchableTreeItem)

                ' First pass: one node per folder, keyed by id and tagged with its parent id.
                ' Sorting by name and then id fixes the order in which children are linked in the
                ' next pass.
                For Each folder In scriptFolders.OrderBy(Function(order) order.Name).ThenBy(Function(secondOrder) secondOrder.Id)
                    Dim sfid = Convert.ToInt32(folder.Id)
                    Dim sfpid = Convert.ToInt32(folder.ParentId)
                    keyValueScripts.Add(sfid, New SearchableTreeItem(folder.Name, sfid, True, False, Nothing, Nothing, False, True) With {.ParentKey = sfpid})
                Next

                ' Second pass: each folder with a positive parent id is added under that parent
                ' when the parent is present. A folder whose parent is absent is not attached, and
                ' it is not a root either, so it is not shown.
                For Each folderItems In keyValueScripts.Values
                    If folderItems.ParentKey > 0 Then
                        If keyValueScripts.ContainsKey(folderItems.ParentKey) Then
                            keyValueScripts(folderItems.ParentKey).Children.Add(folderItems)
                        End If
                    End If
                Next
                ' Roots are the folders with parent id 0. They come first in the root list, and
                ' scripts placed at the root are appended after them.
                rootTreeList.AddRange(keyValueScripts.Values.Where(Function(f) f.ParentKey = 0))

                Dim scripts = Await _restDal.GetAllScriptsAsync

                Dim orderedScripts = scripts.OrderBy(Function(order) order.Name).ThenBy(Function(secondOrder) secondOrder.Id)
                For Each script In orderedScripts
                    Dim sid = Convert.ToInt32(script.Id)
                    ' A script with no folder gets folder id 0. For example, script 31 in folder 7
                    ' goes under folder 7 when folder 7 was loaded, and otherwise lands at the
                    ' root list.
                    Dim scriptFolderId As Integer = If(script.Folder IsNot Nothing, Convert.ToInt32(script.Folder.Id), 0)
                    Dim newTreeItem = New SearchableTreeItem(script.Name, sid, False, False, Nothing, Nothing, False, True) With {.Tag = script}
                    'If the folder the script resides in is not loaded due to security permissions lets display the scripts we have permission to see at the root level only.
                    If scriptFolderId = 0 OrElse Not keyValueScripts.ContainsKey(scriptFolderId) Then
                        rootTreeList.Add(newTreeItem)
                    Else
                        keyValueScripts(scriptFolderId).Children.Add(newTreeItem)
                    End If
                Next

                'The tree will have a ROOT Node of "All Scripts" represented by Key = 0 (zero)
                'Then it's Children will be the Ordered Scripts
                'Because this item exists, the treeview in the ScriptTreeSelectorViewModel.vb will automatically expand it because ROOT is
                Dim allScriptsRoot As New SearchableTreeItem(LocalizationService.GetString("Global", "Scripts"), 0, True, False, Nothing, Nothing, False, True) With {.IsExpanded = True, .IsSelected = False}
                allScriptsRoot.Children.ReplaceWith(rootTreeList)
                Dim scriptSelectorViewModel = New ScriptTreeSelectorViewModel(New ScriptSearchableTreeViewModel({allScriptsRoot}, _restDal), "Select where to create script")

                Dim result = WindowService.ShowModal(scriptSelectorViewModel, "Create Script")
                ' Anything other than OK still reloads the system cache before leaving.
                If result <> DialogResult.Ok Then
                    ReloadSystemCacheCommand.Execute(Nothing)
                    Exit Sub
                End If
                Dim selectedFolder As ISearchableTreeItem = Nothing
                Try
                    selectedFolder = scriptSelectorViewModel.SearchableTreeViewModel.SelectedItem
                Catch ex As NullReferenceException
                    g_Logger.LogEvent($"Could not find FolderId: {ex.Message}", EventLogEntryType.Error)
                    Exit Sub
                Catch ex As InvalidCastException
                    g_Logger.LogEvent($"Error casting Script to TreeItem: {ex.Message}", EventLogEntryType.Error)
                    Exit Sub
                End Try
                'Call The ReloadSystemCache to run the Command and Reload the Cache with the new information being created below
                ReloadSystemCacheCommand.Execute(Nothing)
                ' The cache is reloaded before the form opens. The script form receives 0 and the
                ' key of the selected node.
                windowOpener.ScriptForm(0, selectedFolder.Key)
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchNewScriptWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error)
            End Try
        End Sub
#End Region

#Region "UserProfileHelperFunctionality"
        ''' <summary>
        ''' Opens the preferences window seeded with the current settings and then compares the
        ''' result field by field. Each changed setting is updated in memory, saved through the REST
        ''' DAL where it has a stored counterpart, and audited under category 184 with its own
        ''' sub-code. A Nothing result means nothing is changed.
        ''' </summary>
        Private Sub LaunchUserPreferencesAction(ByVal prop As Object)
            Try
                ' The light-theme flag is passed as userThemeId <> 0, so any non-zero theme id
                ' opens the window with that box ticked.
                Dim preferences As UserPreferencesViewModel = windowOpener.LaunchUserPreferences(g_Permissions.User.UserID, _dal, objConfig.globallyShowIds, userThemeId <> 0, objCache.DisableComputerContextSwitching, UserProfileImage, autoLaunchCommandConsole)
                If preferences Is Nothing Then Exit Sub
                Dim auditCategory As String = ""
                If objConfig.globallyShowIds <> preferences.ShowObjectIds Then
                    objConfig.globallyShowIds = preferences.ShowObjectIds
                    MessagingService.MessagingService.Instance.Publish(New ShowIdsChangedEventMessage(preferences.ShowObjectIds))
                    auditCategory = If(preferences.ShowObjectIds, "User Preferences - Object IDs - Show", "User Preferences - Object IDs - Hide")
                    g_Audit.AuditAction(auditCategory, 184, 1, Nothing, "", "", auditCategory)
                End If
                ' The cache flag is set straight from the dialog value, while the stored setting
                ' is saved inverted. This matches the inversion made when the flag was first
                ' loaded in BuildUserProfileItems.
                If objCache.DisableComputerContextSwitching <> preferences.EnableContextSwitching Then
                    objCache.DisableComputerContextSwitching = preferences.EnableContextSwitching
                    _restDal.SaveUserContextSwitching(g_Permissions.User.UserID, Not preferences.EnableContextSwitching)
                    auditCategory = If(preferences.EnableContextSwitching, "User Preferences - CMS Window - Open in Same Window", "User Preferences - CMS Window - Open in New Window")
                    g_Audit.AuditAction(auditCategory, 184, 2, Nothing, "", "", auditCategory)
                End If
                ' Turning auto-launch on also opens the command console right away. Turning it off
                ' only saves the setting.
                If autoLaunchCommandConsole <> preferences.AutoLaunchCommandConsole Then
                    autoLaunchCommandConsole = preferences.AutoLaunchCommandConsole
                    _restDal.SaveUserLaunchCommandConsole(g_Permissions.User.UserID, autoLaunchCommandConsole)
                    If autoLaunchCommandConsole Then
                        windowOpener.Console(Nothing)
                    End If
                    auditCategory = If(preferences.AutoLaunchCommandConsole, "User Preferences - Command Console - Show", "User Preferences - Command Console - Hide")
                    g_Audit.AuditAction(auditCategory, 184, 3, Nothing, "", "", auditCategory)
                End If
                ' Only the change between id 0 and id 1 is handled. For example, id 0 with the
                ' light box ticked becomes 1, is saved and is applied at once. An id of 2 or 3
                ' makes both tests false, so the theme stays as it is.
                If (userThemeId = 0 AndAlso preferences.UseLightTheme) OrElse (userThemeId = 1 AndAlso Not preferences.UseLightTheme) Then
                    If preferences.UseLightTheme Then
                        userThemeId = 1
                    Else
                        userThemeId = 0
                    End If
                    _restDal.SaveUserTheme(g_Permissions.User.UserID, userThemeId)
                    ApplyTheme(userThemeId)
                    auditCategory = If(preferences.UseLightTheme, "User Preferences - Theme - Light (On)", "User Preferences - Theme - Dark (On)")
                    g_Audit.AuditAction(auditCategory, 184, 4, Nothing, "", "", auditCategory)
                End If
                ' The profile image is always replaced by the window's picture, even when it did
                ' not change.
                UserProfileImage = preferences.ProfilePicture
            Catch ex As Exception
                LogEvent($"Error in LaunchUserPreferencesAction: {ex.Message}")
            End Try
        End Sub

        Private Sub LaunchChangeUserPasswordAction(ByVal prop As Object)
            Try
                ' A True result from the password window triggers the logout command, which the
                ' host assigned to DoLogoutCommand.
                If windowOpener.ChangeUserPassword() Then
                    DoLogoutCommand.Execute(Nothing)
                End If
            Catch ex As Exception
                LogEvent($"Error in LaunchChangeUserPasswordAction: {ex.Message}")
            End Try
        End Sub

        ''' <summary>
        ''' Only opens the feedback window; failures are logged.
        ''' </summary>
        Private Sub LaunchProvideFeedbackAction(ByVal prop As Object)
            Try
                windowOpener.ProvideFeedback()
            Catch ex As Exception
                LogEvent($"Error in LaunchProvideFeedback: {ex.Message}")
            End Try
        End Sub
#End Region

#Region "SearchHelperFunctionality"
        ''' <summary>
        ''' Acts only when the space-stripped search text parses as an integer. If a computer with
        ''' that agent id exists, its computer screen opens; otherwise a not-found dialog is shown.
        ''' Other text, such as "abc", does nothing. As an Async Sub it relies on its own Try for
        ''' errors.
        ''' </summary>
        Private Async Sub SearchAction(ByVal param As Object)
            'Here search functionality for TopNav Search can be added.
            Dim agentId As Integer = 0
            Try
            If Integer.TryParse(SearchText, agentId) Then
                Dim doesExist = Await _dal.DoesComputerExistAsync(agentId)
                If doesExist Then
                    modMain.objFrmMain.OpenWindow_NewComputerScreen(New Integer() {agentId}, False, Nothing, Nothing, Nothing)
                Else
                    WindowService.ShowDialog($"Agent ID {agentId} not found.", "Agent Not Found")
                End If
                ' An audit entry is written whether or not the agent was found, with the agent id
                ' as the sub-code.
                g_Audit.AuditAction("Global Search (Agent ID)", 186, agentId, Nothing, "", "", $"Agent ID Search - ({agentId})")
            End If
            Catch ex As Exception
                LogEvent($"Error in SearchAction: {ex.Message}")
            End Try
        End Sub
#End Region

#End Region

    End Class

End Namespace
