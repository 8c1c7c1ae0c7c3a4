' Builds the "System" branch of the side navigation from the current user's permissions and
' plugin-supplied items, and handles adding entries to the "Favorites" top category.
' BuildSystemCategory fills fixed groups (Configuration, General, Solutions, Users & Contacts)
' with only the entries that the global permission object grants, drops empty groups, appends
' plugin items as siblings, and sorts the lot by header. BuildCategoryItemFromPlugin turns a
' plugin's explorer item into a CategoryItem carrying its context menu. FavorAction first asks
' IsAlreadyFavorited, then clones the chosen item into Favorites with a reworked menu. Both
' favorites methods find that category by its literal header "Favorites".
Imports System.Linq
Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor
Imports IxbeDor.Interfaces
Imports IxbeDor.Controls.CategoryExplorer.Classes
Imports IxbeDor.Controls.CategoryExplorer.Interfaces

Namespace ControlCenter.ViewModels
    Partial Public Class ControlCenterSideNavViewModel
        Inherits ViewModelBase

        ''' <summary>
        ''' Returns the finished System category, or Nothing if anything inside throws; the
        ''' exception is only logged, so callers must handle Nothing. pluginCategoryItems must not
        ''' be Nothing, since looping over it would throw and the method would return Nothing.
        ''' </summary>
        Private Function BuildSystemCategory(userId As Integer, pluginCategoryItems As List(Of ICategoryItem)) As ICategory
            Try
                Dim result As New Category(LocalizationService.GetString("Global", "System", True), ControlCenter.Classes.Constants.SystemCategoryGuid, Nothing, Guid.Empty, 269, Nothing, False)
                Dim systemCategories As New List(Of ICategoryItem)

                'Configuration
                Dim m_Configuration As New CategoryItem(LocalizationService.GetString("Global", "Configuration", True), ControlCenter.Classes.Constants.ConfigurationsGuid, Nothing, Nothing)
                ' The Dashboard entry needs just one of these five permissions, because the checks
                ' are joined with OrElse.
                If g_Permissions.SystemAccess(UserPermissions.DataCenter) OrElse g_Permissions.SystemAccess(UserPermissions.ManagedComputers) OrElse g_Permissions.SystemAccess(UserPermissions.Dispatch) OrElse g_Permissions.SystemAccess(UserPermissions.LibraryAccess) OrElse g_Permissions.SystemAccess(UserPermissions.AutoUpdateAccess) Then
                    m_Configuration.Children.Add(New CategoryItem(LocalizationService.GetString("Global", "Dashboard", True), ControlCenter.Classes.Constants.DashboardGuid, LaunchConfigurationWindowCommand, Nothing), False)
                End If
                If g_Permissions.SystemAccess(UserPermissions.LostPatchesAccess) OrElse g_Permissions.SystemAccess(UserPermissions.Background) Then
                    m_Configuration.Children.Add(New CategoryItem(LocalizationService.GetString("ComputerScreen", "NetworkProbe", True), ControlCenter.Classes.Constants.NetworkProbeGuid, ShowNetworkProbeDefaultsCommand, Nothing), False)
                End If

                ' Same as Count > 0. A group is added only if at least one child passed its
                ' permission checks, so no empty heading appears.
                If Not m_Configuration.Children.Count <= 0 Then systemCategories.Add(m_Configuration)

                'General
                Dim m_General As New CategoryItem(LocalizationService.GetString("Global", "General", True), ControlCenter.Classes.Constants.GeneralGuid, Nothing, Nothing)
                ' The nesting means the password change entry needs all three permissions. That is
                ' the same set the full Import group and printer setup require below.
                If g_Permissions.SystemAccess(UserPermissions.AutoUpdateAccess) Then
                    If g_Permissions.SystemAccess(UserPermissions.Passwords) Then
                        If g_Permissions.SystemAccess(UserPermissions.LocalPasswords) Then
                            m_General.Children.Add(New CategoryItem(LocalizationService.GetString("frmMain", "ToolsMenu_ChangeSystemPassword.Text", True), ControlCenter.Classes.Constants.ChangeSystemPasswordGuid, LaunchChangeSystemPasswordWindowCommand, Nothing), False)
                        End If
                    End If
                End If
                ' The command console entry has no permission check. General therefore always has
                ' at least one child and is always added to the System category.
                m_General.Children.Add(New CategoryItem($"{LocalizationService.GetString("Global", "Command", True)} {LocalizationService.GetString("frmMain", "ViewMenu_Console.Text", True)}", ControlCenter.Classes.Constants.CommandConsoleGuid, LaunchConsoleWindowCommand, Nothing), False)
                ' The full Import group needs the same three permissions as the system password
                ' and printer setup entries. A user with only ElnoLin gets an Import group holding
                ' just the XML expansion import. ElseIf keeps Import from being added twice.
                If g_Permissions.SystemAccess(UserPermissions.AutoUpdateAccess) AndAlso g_Permissions.SystemAccess(UserPermissions.Passwords) AndAlso g_Permissions.SystemAccess(UserPermissions.LocalPasswords) Then
                    Dim mImport = New CategoryItem(LocalizationService.GetString("frmMain", "MainMenu_Import.Text", True), ControlCenter.Classes.Constants.ImportGuid, Nothing, Nothing)
                    mImport.Children.Add(New CategoryItem(LocalizationService.GetString("frmMain", "ImportMenu_Clients.Text", True), ControlCenter.Classes.Constants.ImportClientsGuid, LaunchImportClientsWindowCommand, Nothing), False)
                    mImport.Children.Add(New CategoryItem(LocalizationService.GetString("frmMain", "ImportMenu_Contacts.Text", True), ControlCenter.Classes.Constants.ImportContactsGuid, LaunchImportContactsWindowCommand, Nothing), False)
                    mImport.Children.Add(New CategoryItem(LocalizationService.GetString("frmMain", "ImportMenu_Links.Text", True), ControlCenter.Classes.Constants.ImportLinksGuid, LaunchImportLinksWindowCommand, Nothing), False)
                    mImport.Children.Add(New CategoryItem(LocalizationService.GetString("frmMain", "ImportMenu_SQLFile.Text", True), ControlCenter.Classes.Constants.ImportSqlFileGuid, LaunchImportSqlFileWindowCommand, Nothing), False)
                    mImport.Children.Add(New CategoryItem(LocalizationService.GetString("frmMain", "MenuTools_Import_XMLExpansion.Text", True), ControlCenter.Classes.Constants.ImportLtXmlExpansionGuid, LaunchImportXmlExpansionWindowCommand, Nothing), False)

                    m_General.Children.Add(mImport, False)
                ElseIf g_Permissions.SystemAccess(UserPermissions.ElnoLin) Then
                    Dim mImport = New CategoryItem(LocalizationService.GetString("frmMain", "MainMenu_Import.Text", True), ControlCenter.Classes.Constants.ImportGuid, Nothing, Nothing)
                    mImport.Children.Add(New CategoryItem(LocalizationService.GetString("frmMain", "MenuTools_Import_XMLExpansion.Text", True), ControlCenter.Classes.Constants.ImportLtXmlExpansionGuid, LaunchImportXmlExpansionWindowCommand, Nothing), False)

                    m_General.Children.Add(mImport, False)
                End If
                ' The language pack editor entry is gated by the Backup permission.
                If g_Permissions.SystemAccess(UserPermissions.Backup) Then
                    m_General.Children.Add(New CategoryItem(LocalizationService.GetString("frmMain", "ToolsMenu_LanguagePackEditor.Text", True), ControlCenter.Classes.Constants.LanguagePacksGuid, LaunchLanguagePackEditorWindowCommand, Nothing), False)
                End If
                If g_Permissions.SystemAccess(UserPermissions.ManagedServicesLibraryAccess) Then m_General.Children.Add(New CategoryItem(LocalizationService.GetString("Global", "ManagedServiceCatalog", True), ControlCenter.Classes.Constants.ManagedServiceCatalogGuid, LaunchManagedServiceCatalogWindowCommand, Nothing), False)
                ' The MySQL prompt needs both Passwords and ElnoLin.
                If g_Permissions.SystemAccess(UserPermissions.Passwords) AndAlso g_Permissions.SystemAccess(UserPermissions.ElnoLin) Then m_General.Children.Add(New CategoryItem(LocalizationService.GetString("frmMain", "ToolsMenu_MySQLPrompt.Text", True), ControlCenter.Classes.Constants.MysqlPromptGuid, LaunchSQLPromptWindowCommand, Nothing), False)
                If g_Permissions.SystemAccess(UserPermissions.AutoUpdateAccess) AndAlso g_Permissions.SystemAccess(UserPermissions.Passwords) AndAlso g_Permissions.SystemAccess(UserPermissions.LocalPasswords) Then m_General.Children.Add(New CategoryItem(LocalizationService.GetString("frmMain", "MainMenu_PrinterSetup.Text", True), ControlCenter.Classes.Constants.PrinterSetupGuid, LaunchPrinterSetupWindowCommand, Nothing), False)
                ' This check can't fail, because the console entry is always present, but it keeps
                ' General consistent with the other groups.
                If m_General.Children.Count > 0 Then systemCategories.Add(m_General)

                'Solutions
                Dim m_Solutions As New CategoryItem(LocalizationService.GetString("Global", "Solutions", True), ControlCenter.Classes.Constants.SolutionsGuid, Nothing, Nothing)
                ' Solutions holds at most two entries, plugin manager and marketplace, each with
                ' its own permission.
                If g_Permissions.SystemAccess(UserPermissions.PluginManagerAccess) Then m_Solutions.Children.Add(New CategoryItem(LocalizationService.GetString("frmMain", "HelpMenu_PluginManager.Text", True), ControlCenter.Classes.Constants.PluginManagerGuid, LaunchPluginManagerWindowCommand, Nothing), False)
                If g_Permissions.SystemAccess(UserPermissions.Marketplace) Then m_Solutions.Children.Add(New CategoryItem(LocalizationService.GetString("frmMain", "ToolsMenu_Marketplace.Text", True), ControlCenter.Classes.Constants.SolutionCenterGuid, LaunchSolutionCenterWindowCommand, Nothing), False)
                If m_Solutions.Children.Count > 0 Then systemCategories.Add(m_Solutions)

                'Users & Contacts
                Dim m_UsersAndContacts As New CategoryItem(LocalizationService.GetString("Global", "UsersAndContacts", True), ControlCenter.Classes.Constants.UsersAndContactsGuid, Nothing, Nothing)
                ' The header joins two localized strings with a space, e.g. "System" and
                ' "Contacts" give "System Contacts".
                If g_Permissions.SystemAccess(UserPermissions.ContactsAccess) Then m_UsersAndContacts.Children.Add(New CategoryItem($"{LocalizationService.GetString("Global", "System", True)} {LocalizationService.GetString("Global", "Contacts", True)}", ControlCenter.Classes.Constants.SystemContactsGuid, LaunchSystemContactsCommand, Nothing), False)
                If g_Permissions.SystemAccess(UserPermissions.UsersAccess) Then m_UsersAndContacts.Children.Add(New CategoryItem(LocalizationService.GetString("Global", "Users", True), ControlCenter.Classes.Constants.UsersGuid, PresentUsersContentCommand, Nothing), False)
                If g_Permissions.SystemAccess(UserPermissions.UserClassManagerAccess) Then m_UsersAndContacts.Children.Add(New CategoryItem(LocalizationService.GetString("Global", "UserClassManager", True), ControlCenter.Classes.Constants.UserClassManagerGuid, LaunchUserClassManagerWindowCommand, Nothing), False)
                If m_UsersAndContacts.Children.Count > 0 Then systemCategories.Add(m_UsersAndContacts)

                'Plugins
                For Each pluginItem As ICategoryItem In pluginCategoryItems
                    ' Plugin items become top-level siblings of the built-in groups and pass
                    ' through no permission check here.
                    systemCategories.Add(pluginItem)
                Next

                ' Built-in groups and plugin items are sorted together by header. With headers
                ' "General", "Configuration" and a plugin "Backups", the order is Backups,
                ' Configuration, General. OrderBy is stable, so equal headers keep their insertion
                ' order.
                For Each item In systemCategories.OrderBy(Function(x) x.Header)
                    result.Children.Add(item, False)
                Next

                Return result
            Catch ex As Exception
                ' Only the message is logged, so the stack trace is lost, and returning Nothing
                ' leaves the System branch out for the caller to handle.
                LogEvent($"Error in BuildSystemCategory: {ex.Message}")
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Maps a plugin's text, GUID, command and tooltip straight onto a new CategoryItem.
        ''' Returns Nothing on any exception, such as a Nothing source, after logging.
        ''' </summary>
        Private Function BuildCategoryItemFromPlugin(source As IxbeDor.Integrations.Interfaces.ICategoryExplorerItem) As ICategoryItem
            Try
                Dim result As ICategoryItem = New CategoryItem(source.Text, source.MyGuid, source.Command, source.Tooltip)
                ' ContextMenuItems is optional; when it is Nothing the item simply has no menu
                ' entries.
                If source.ContextMenuItems IsNot Nothing Then
                    For Each item In source.ContextMenuItems
                        ' Menu items are added in the plugin's order, so the plugin controls the
                        ' order of its context menu.
                        result.MenuItems.Add(item, False)
                    Next
                End If
                Return result
            Catch ex As Exception
                LogEvent($"Error in BuildCategoryItem: {ex.Message}")
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Appends every menu item of fromItem to toItem in order, except those whose Header equals
        ''' exceptionString. FavorAction uses this to leave out the "Add To Favorites" entry. Either
        ''' argument being Nothing throws before anything is copied.
        ''' </summary>
        Private Sub CopyMenuItems(toItem As ICategoryItem, fromItem As ICategoryItem, Optional exceptionString As String = "")
            If fromItem Is Nothing OrElse toItem Is Nothing Then Throw New ArgumentNullException("Arguments toItem and fromItem cannot be null.")
            For Each menuItem In fromItem.MenuItems
                ' Headers are compared as whole strings, so a localized or reworded header would
                ' not be excluded.
                If Not menuItem.Header = exceptionString Then toItem.MenuItems.Add(menuItem, False)
            Next
        End Sub


        ''' <summary>
        ''' Returns the backing list itself, so whatever a caller adds or removes changes the menu
        ''' this view model shows.
        ''' </summary>
        Public ReadOnly Property LeftNavMenuTopCategories As IList(Of ICategory)
            Get
                Return _leftNavMenuTopCategories
            End Get
        End Property

        Public ReadOnly Property LeftNavMenuBottomCategories As IList(Of ICategory)
            Get
                Return _leftNavMenuBottomCategories
            End Get
        End Property

        ''' <summary>
        ''' Requires a top category with the header "Favorites", because FirstOrDefault returns
        ''' Nothing otherwise and reading Children would throw. Every child is cast to
        ''' ICategoryItem, so a child of another type throws InvalidCastException. The loop never
        ''' stops early; once result is True it stays True.
        ''' </summary>
        Private Function IsAlreadyFavorited(item As ICategoryItem) As Boolean
            Dim result As Boolean = False
            For Each favorite In LeftNavMenuTopCategories.FirstOrDefault(Function(c) c.Header = "Favorites").Children
                Dim castFavorite As ICategoryItem = CType(favorite, ICategoryItem)
                If castFavorite.Guid = item.Guid Then
                    ' Legacy plugin and link entries can share one GUID across many distinct
                    ' targets, so for those two GUIDs a matching GUID is not enough on its own.
                    If item.Guid = ControlCenter.Classes.Constants.LegacyPluginsGuid OrElse item.Guid = ControlCenter.Classes.Constants.LinksGuid Then
                        ' AdditionalData on both items must be non-null and give the same ToString
                        ' text. For example, two link entries whose data print as "42" and "43"
                        ' are different favorites even though their GUIDs are equal.
                        If item.AdditionalData IsNot Nothing AndAlso castFavorite.AdditionalData IsNot Nothing AndAlso item.AdditionalData.ToString = castFavorite.AdditionalData.ToString Then result = True
                    Else
                        result = True
                    End If
                End If
            Next
            Return result
        End Function

        Public ReadOnly Property FavorCommand As IPermissionCommand
            Get
                Return _favorCommand
            End Get
        End Property
        ''' <summary>
        ''' param must be an ICategoryItem that also implements ICloneable; otherwise a CType call
        ''' throws. Calling this for an item already in Favorites does nothing.
        ''' </summary>
        Private Sub FavorAction(param As Object)
            Dim selectedItem = CType(param, ICategoryItem)
            If Not IsAlreadyFavorited(selectedItem) Then

                Dim favorites As ICategory = LeftNavMenuTopCategories.FirstOrDefault(Function(c) c.Header = "Favorites")
                ' The favorite is a clone of the selected item, so the entry in Favorites is a
                ' separate object from the one in its home category.
                Dim favoriteItem = CType(CType(selectedItem, ICloneable).Clone(), ICategoryItem)
                ' The original's menu is copied without its "Add To Favorites" entry, so a
                ' favorite never offers to favorite itself.
                CopyMenuItems(favoriteItem, selectedItem, "Add To Favorites")
                ' "Remove From Favorites" goes at index 0, so it is the first menu entry. It is
                ' bound to the clone, so removing it targets the favorite and not the source item.
                favoriteItem.MenuItems.Insert(0, New CategoryExplorerMenuItem(UnfavorCommand, "Remove From Favorites", favoriteItem))

                If favorites IsNot Nothing Then
                    favorites.Children.Add(favoriteItem, False)
                    ' IsFavorite is set only after the clone has been placed in the Favorites
                    ' list.
                    favoriteItem.IsFavorite = True
                End If
            End If
        End Sub

        ''' <summary>
        ''' Backs the "Remove From Favorites" menu entry that FavorAction inserts into every new
        ''' favorite.
        ''' </summary>
        Public ReadOnly Property UnfavorCommand As IPermissionCommand
            Get
                Return _unfavorCommand
            End Get
        End Property
    End Class
End Namespace
