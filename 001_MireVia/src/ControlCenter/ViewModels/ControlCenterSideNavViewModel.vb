' Builds the data behind a control-center side navigation menu: a Guid-keyed dictionary of
' categories, the top and bottom menu category lists, and context menu items, along with a large
' set of relay commands bound to window-launching and content handlers. The constructor only
' stores the two data access objects and the window opener, so Initialize must be called before
' the category fields hold anything. Initialize passes the category fields ByRef to
' BuildCategoryExplorer, which builds the master collection from plugin items, adds favorites,
' derives the top and bottom lists from their GUID lists, and then builds context menus for the
' current user ID.
Imports System.Windows
Imports Automate.HttpClients
Imports EvvaLin.Controls
Imports EvvaLin.Interfaces.Localization
Imports IxbeDor
Imports IxbeDor.Controls.CategoryExplorer.Classes
Imports IxbeDor.Controls.CategoryExplorer.Interfaces
Imports IxbeDor.Integrations.Classes
Imports IxbeDor.Integrations.Interfaces
Imports IxbeDor.Interfaces
Imports MireVia.ControlCenter.BaseClasses
Imports MireVia.ControlCenter.Classes
Imports MireVia.ControlCenter.Interfaces
Imports MireVia.Localization
Imports Newtonsoft.Json
Imports Interfaces

Namespace ControlCenter.ViewModels
    Partial Public Class ControlCenterSideNavViewModel
        Inherits ViewModelBase

        Private _dal As IControlCenterDAL
        Private _restDal As IControlCenterDAL
        Private _actionsHashtable As New Hashtable()

        ''' <summary>
        ''' Because this field is declared WithEvents, assigning it in the constructor attaches any
        ''' Handles clauses in this class to the new opener's events. Reassigning it moves those
        ''' handlers to the new object.
        ''' </summary>
        Friend WithEvents windowOpener As IOpenWindow

        ''' <summary>
        ''' The Global qualifier is needed because, inside this class, the bare name
        ''' LocalizationService resolves to the property declared below rather than to the service
        ''' type.
        ''' </summary>
        Private _localizationService As ILocalizationService = Global.MireVia.Localization.LocalizationService.Instance

        ''' <summary>
        ''' Guids whose categories make up the upper part of the side menu.
        ''' BuildCategoryExplorerTopList receives this list together with the master collection.
        ''' </summary>
        Private _topCategoryGUIDs As New List(Of Guid) From {
            Constants.FavoritesCategoryGuid,
            Constants.BrowseCategoryGuid,
            Constants.AutomationCategoryGuid,
            Constants.ToolsCategoryGuid,
            Constants.ServiceDeskCategoryGuid,
            Constants.LegacyCategoryGuid,
            Constants.HelpCategoryGuid}
        ''' <summary>
        ''' Only the System category is listed for the bottom of the menu. It is resolved against
        ''' the master collection the same way as the top list.
        ''' </summary>
        Private _bottomCategoryGUIDs As New List(Of Guid) From {
            Constants.SystemCategoryGuid}
        Private _ltPluginGUIDs As New List(Of Guid) From {
            Constants.StandardsAndHealthGuid,
            Constants.LicenseManagerGuid,
            Constants.ScreenConnectSessionWindowGuid,
            Constants.ReportCenterGuid,
            Constants.DeploymentManagerGuid}

        ''' <summary>
        ''' This stays Nothing until Initialize runs, because BuildCategoryExplorer assigns it
        ''' through a ByRef parameter.
        ''' </summary>
        Private _masterCategoryCollection As Dictionary(Of Guid, ICategory)
        Private _favoritesCategory As Category = New Category("Favorites", Guid.Empty, Nothing, Guid.Empty, 2, Nothing, True)
        Private _leftNavMenuTopCategories As IList(Of ICategory)
        Private _leftNavMenuBottomCategories As IList(Of ICategory)

        ''' <summary>
        ''' Each command below wraps a single handler method in a RelayCommand. Every one is built
        ''' with the same remaining arguments: Nothing, Nothing, False, Nothing.
        ''' </summary>
        Private _favorCommand As IPermissionCommand = New RelayCommand(AddressOf FavorAction, Nothing, Nothing, False, Nothing)
        Private _unfavorCommand As IPermissionCommand = New RelayCommand(AddressOf UnfavorAction, Nothing, Nothing, False, Nothing)
        ''' <summary>
        ''' Commands declared without an initializer, such as this one and the present-content
        ''' commands, are Nothing until something assigns them.
        ''' </summary>
        Private _browserClickCommand As IPermissionCommand
        Private _launchAboutWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchAboutWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchOnlineManualWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchOnlineManualAction, Nothing, Nothing, False, Nothing)
        Private _launchGettingStartedWizardCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchGettingStartedWizardAction, Nothing, Nothing, False, Nothing)
        Private _launchServerStatusWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchServerStatusAction, Nothing, Nothing, False, Nothing)
        Private _launchPatchManagerWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchPatchManagerWindowAction, Nothing, Nothing, False, Nothing)
        Private _presentScriptsContentCommand As IPermissionCommand
        Private _presentGroupsContentCommand As IPermissionCommand
        Private _presentSearchesContentCommand As IPermissionCommand
        Private _launchAdvancedSearchWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchAdvancedSearchWindowAction, Nothing, Nothing, False, Nothing)
        Private _presentDataviewsContentCommand As IPermissionCommand
        Private _presentClientLocationsContentCommand As IPermissionCommand
        Private _launchMonitorsWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchMonitorsWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchAgentTemplatesWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchAgentTemplatesWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchAlertTemplatesWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchAlertTemplatesWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchSchedulesWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchSchedulesWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchLegacyLinkWindowCommand As IPermissionCommand
        Private _launchLegacyCustomCommandWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchLegacyCustomCommandWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchDataViewCreatorWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchDataviewCreatorWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchLegacyProjectsDataviewCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchLegacyProjectsDataviewAction, Nothing, Nothing, False, Nothing)
        Private _launchLegacyPartsWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchLegacyPartsWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchLegacyQuoteWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchLegacyQuoteWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchLegacyReportManagerCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchLegacyReportManagerWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchLegacyRouterListWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchLegacyRouterListWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchLegacyMessagingSystemWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchLegacyMessagingSystemWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchDataviewsWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchDataviewsWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchProbeTemplatesWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchProbeTemplatesWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchScheduledScriptsWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchScheduledScriptsWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchManagedServiceCatalogWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchManagedServiceCatalogWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchActiveTimeslipsDataviewCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchActiveTimeslipsDataviewAction, Nothing, Nothing, False, Nothing)
        Private _launchTicketsWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchTicketsAction, Nothing, Nothing, False, Nothing)
        Private _launchAlertsWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchAlertsAction, Nothing, Nothing, False, Nothing)
        Private _launchHeadsUpDisplayWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchHeadsUpDisplayWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchTicketWizardCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchTicketWizardAction, Nothing, Nothing, False, Nothing)
        Private _launchTechCenterWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchTechCenterAction, Nothing, Nothing, False, Nothing)
        Private _launchTimeSheetWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchTimeSheetAction, Nothing, Nothing, False, Nothing)
        Private _launchConfigurationWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchConfigurationWindowAction, Nothing, Nothing, False, Nothing)
        Private _showNetworkProbeDefaultsCommand As IPermissionCommand = New RelayCommand(AddressOf ShowNetworkProbeDefaults, Nothing, Nothing, False, Nothing)
        Private _presentUsersContentCommand As IPermissionCommand
        Private _launchChangeSystemPasswordWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchChangeSystemPasswordWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchPrinterSetupWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchPrinterSetupWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchImportSqlFileWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchImportSqlFileWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchImportContactsWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchImportContactsWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchImportClientsWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchImportClientsWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchImportLinksWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchImportLinksWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchImportXmlExpansionWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchImportXmlExpansionWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchSolutionCenterWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchSolutionCenterWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchPluginManagerWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchPluginManagerWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchUsersWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchUsersWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchSystemContacts As IPermissionCommand = New RelayCommand(AddressOf LaunchSystemContactsAction, Nothing, Nothing, False, Nothing)
        Private _launchLanguagePackEditorWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchLanguagePackEditorWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchSQLPromptWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchSQLPromptWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchUserClassManagerWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchUserClassManagerWindowAction, Nothing, Nothing, False, Nothing)
        Private _launchConsoleWindowCommand As IPermissionCommand = New RelayCommand(AddressOf LaunchConsoleWindowAction, Nothing, Nothing, False, Nothing)

        ''' <summary>
        ''' Returns the service instance captured when the object was constructed. Later changes to
        ''' LocalizationService.Instance are not seen here.
        ''' </summary>
        Private ReadOnly Property LocalizationService As ILocalizationService
            Get
                Return _localizationService
            End Get
        End Property

        ''' <summary>
        ''' Only stores its arguments and builds no categories. Callers must follow construction
        ''' with Initialize.
        ''' </summary>
        Public Sub New(
            ByVal dal As IControlCenterDAL,
            ByVal restDal As IControlCenterDAL,
            ByVal windowOpener As IOpenWindow)
            _dal = dal
            _restDal = restDal
            ' Me is required because the parameter has the same name as the field and would
            ' otherwise shadow it.
            Me.windowOpener = windowOpener
        End Sub

        ''' <summary>
        ''' Fills the category fields by passing them ByRef. Calling it again rebuilds the master
        ''' collection and both menu lists from scratch and replaces the earlier references.
        ''' </summary>
        Public Sub Initialize()
            BuildCategoryExplorer(
                _masterCategoryCollection,
                _topCategoryGUIDs,
                _leftNavMenuTopCategories,
                _bottomCategoryGUIDs,
                _leftNavMenuBottomCategories)
        End Sub

        ''' <summary>
        ''' Every parameter is ByRef, so the assignments in this method write straight back into
        ''' whichever fields the caller passed. The order matters: favorites are looked up against
        ''' the completed master collection, and the menu lists and context menus both receive that
        ''' collection after favorites have been added.
        ''' </summary>
        Private Sub BuildCategoryExplorer(
            ByRef masterCategoryCollection As Dictionary(Of Guid, ICategory),
            ByRef topCategoryGUIDs As List(Of Guid),
            ByRef leftNavTopCategories As IList(Of ICategory),
            ByRef bottomCategoryGUIDs As List(Of Guid),
            ByRef leftNavBottomCategories As IList(Of ICategory))

            ' The master collection is built for the current user from the plugin items grouped by
            ' parent category, so plugin entries exist before any lookup below.
            masterCategoryCollection = BuildMasterCategoryCollection(
                g_Permissions.User.UserID,
                BuildPluginCategoryExplorerItems(objPlugin.CategoryExplorerPlugins))

            Dim favoritesCategory As ICategory =
                BuildFavoritesCategory(
                    g_Permissions.User.UserID,
                    masterCategoryCollection)
            ' BuildFavoritesCategory may return Nothing, and then no favorites entry is added.
            ' Dictionary.Add throws if the collection already holds a category with the same Guid.
            If favoritesCategory IsNot Nothing Then
                masterCategoryCollection.Add(
                    favoritesCategory.Guid,
                    favoritesCategory)
            End If

            ' Built after favorites are added, so the top-list builder receives a collection that
            ' already includes the favorites category when one exists.
            leftNavTopCategories =
                BuildCategoryExplorerTopList(
                    topCategoryGUIDs,
                    masterCategoryCollection)

            leftNavBottomCategories =
                BuildCategoryExplorerBottomList(
                    bottomCategoryGUIDs,
                    masterCategoryCollection)

            ' Context menu items are built last, using the same user ID and the fully populated
            ' collection that now includes favorites.
            BuildContextMenuItems(g_Permissions.User.UserID, masterCategoryCollection)
        End Sub

        ''' <summary>
        ''' Groups plugin-supplied category explorer items under five fixed parent categories:
        ''' Automation, Tools, ServiceDesk, Legacy and System. Each group's categories then have
        ''' their children sorted by header. All five keys are present in the result, even when a
        ''' group's list stays empty.
        ''' </summary>
        Private Function BuildPluginCategoryExplorerItems(
            ByVal categoryExplorerPlugins As Hashtable) _
            As Dictionary(Of Guid, List(Of ICategoryItem))

            ' Capacity 5 matches the five parent Guids added right after.
            Dim pluginCategoryExplorerItems As New Dictionary(
                Of Guid, List(Of ICategoryItem))(5)
            pluginCategoryExplorerItems.Add(
                Constants.AutomationCategoryGuid,
                New List(Of ICategoryItem))
            pluginCategoryExplorerItems.Add(
                Constants.ToolsCategoryGuid,
                New List(Of ICategoryItem))
            pluginCategoryExplorerItems.Add(
                Constants.ServiceDeskCategoryGuid,
                New List(Of ICategoryItem))
            pluginCategoryExplorerItems.Add(
                Constants.LegacyCategoryGuid,
                New List(Of ICategoryItem))
            pluginCategoryExplorerItems.Add(
                Constants.SystemCategoryGuid,
                New List(Of ICategoryItem))

            ' Collects only the plugin values that implement ICategoryExplorerItem, so the
            ' dispatch loop below can use ParentGuid without casting.
            Dim pluginItems As New List(Of ICategoryExplorerItem)
            For Each o As Object In categoryExplorerPlugins.Values
                ' Values of any other type are logged together with their runtime type name and
                ' skipped. One bad plugin entry therefore does not stop the rest from being
                ' grouped.
                If Not TypeOf o Is ICategoryExplorerItem Then
                    logEvent(String.Format(
                            "Error in BuildPluginCategoryExplorerItems, invalid type {0}",
                            o.GetType()))
                    Continue For
                End If
                Dim p = CType(o, ICategoryExplorerItem)
                pluginItems.Add(p)
            Next

            ' Routes each item by its ParentGuid to the matching one of the five groups. An item
            ' whose ParentGuid matches none of them is not placed by this loop.
            ' PopulateCategoryDict also receives the full list of plugin items, not just the
            ' current item.
            For Each cat In pluginItems
                Select Case cat.ParentGuid
                    Case Constants.AutomationCategoryGuid
                        PopulateCategoryDict(
                            pluginCategoryExplorerItems,
                            Constants.AutomationCategoryGuid, cat, pluginItems)
                        Exit Select
                    Case Constants.ToolsCategoryGuid
                        PopulateCategoryDict(
                            pluginCategoryExplorerItems,
                            Constants.ToolsCategoryGuid, cat, pluginItems)
                        Exit Select
                    Case Constants.ServiceDeskCategoryGuid
                        PopulateCategoryDict(
                            pluginCategoryExplorerItems,
                            Constants.ServiceDeskCategoryGuid, cat, pluginItems)
                        Exit Select
                    Case Constants.LegacyCategoryGuid
                        PopulateCategoryDict(
                            pluginCategoryExplorerItems,
                            Constants.LegacyCategoryGuid, cat, pluginItems)
                        Exit Select
                    Case Constants.SystemCategoryGuid
                        PopulateCategoryDict(
                            pluginCategoryExplorerItems,
                            Constants.SystemCategoryGuid, cat, pluginItems)
                        Exit Select
                End Select
            Next

            ' Each item in every group list is treated as an ICategory. The For Each conversion
            ' throws InvalidCastException for any item that does not implement it.
            For Each GroupList As List(Of ICategoryItem) In pluginCategoryExplorerItems.Values
                For Each c As ICategory In GroupList
                    ' The snapshot is taken before Clear, because after clearing, the original
                    ' children could only be recovered from this copy.
                    Dim copy = c.Children.ToList
                    c.Children.Clear()
                    ' Children are re-added in ascending Header order, so headers "Zeta", "Alpha",
                    ' "Mid" come back as Alpha, Mid, Zeta. OrderBy is stable, so two children with
                    ' equal headers keep their original relative order.
                    For Each child In copy.OrderBy(Function(x As INamedItem) x.Header)
                        c.Children.Add(child)
                    Next
                Next
            Next

            ' Returns the dictionary with all five keys present. Groups that received no plugin
            ' items keep their empty lists.
            Return pluginCategoryExplorerItems

        End Function

    End Class

End Namespace
