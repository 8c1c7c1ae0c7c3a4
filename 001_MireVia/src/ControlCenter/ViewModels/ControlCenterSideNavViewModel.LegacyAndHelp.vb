' Builds two side-navigation categories for the control center, Legacy and Help, as Category
' objects whose children are CategoryItems bound to launch commands. Each item is included only
' when g_Permissions.SystemAccess grants its permission set, or when a configuration flag enables
' it. The Legacy builder also turns the cached link rows into a two-level tree grouped by category
' text, merges in plugin-supplied items, and sorts all children by header before attaching them.
' Both builders catch any exception, log its message and return Nothing, so the caller must accept
' a missing category.
Imports Devart.Data.MySql
Imports EvvaLin.Data.Access
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Models
Imports EvvaLin.Repositories
Imports EvvaLin.Repositories.REST
Imports EvvaLin.RepositoryAccess
Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor.Controls.CategoryExplorer
Imports IxbeDor.Controls.CategoryExplorer.Classes
Imports IxbeDor.Controls.CategoryExplorer.Interfaces
Imports IxbeDor.Interfaces
Imports MireVia.ControlCenter.Classes
Imports MireVia.UserGroupSecurity

Namespace ControlCenter.ViewModels
    Partial Public Class ControlCenterSideNavViewModel
        Inherits IxbeDor.ViewModelBase

        ''' <summary>
        ''' Returns Nothing when the LegacyCategory window setting is false, or when any step
        ''' throws. This includes a setting that CBool cannot convert, which lands in the Catch
        ''' below.
        ''' </summary>
        Private Function BuildLegacyCategory(ByVal userId As Integer,
                                             ByVal pluginCategoryItems As List(Of ICategoryItem)) As ICategory
            Try
                If Not CBool(objConfig.Windows("LegacyCategory")) Then Return Nothing

                ' The category has no command and no access Guid. Its sort value is 267, where the
                ' Help category uses 273.
                Dim legacyCategory = New Category(LocalizationService _
                                                      .GetString("Global", "Legacy"),
                                                  Constants.LegacyCategoryGuid, ' ID
                                                  Nothing, ' command
                                                  Guid.Empty, ' access
                                                  267, ' sort
                                                  Nothing, ' additional data
                                                  False) ' always allow launch

                ' Items are collected in a plain list first so they can be sorted by header before
                ' being attached to the category.
                Dim legacyItems As New List(Of ICategoryItem)

                'Validate user permissions
                If g_Permissions.SystemAccess(UserPermissions.ViewTickets) AndAlso
                   g_Permissions.SystemAccess(UserPermissions.CreateTickets) AndAlso
                   g_Permissions.SystemAccess(UserPermissions.EditTickets) Then
                    ' Same permission set (ViewTickets, CreateTickets, EditTickets) as Tech Center
                    ' and Ticket Wizard. Keep them in step if one changes.
                    legacyItems.Add(New CategoryItem(LocalizationService _
                                        .GetString("Global", "ActiveTimeslips"), Constants.ActiveTimeslipsGuid _
                                        , LaunchActiveTimeslipsDataviewCommand))
                End If

                'Validate user permissions
                If g_Permissions.SystemAccess(UserPermissions.CanUseTools) AndAlso
                   g_Permissions.SystemAccess(UserPermissions.AccessScripts) Then
                    ' Custom Commands needs both CanUseTools and AccessScripts. A user with only
                    ' one of them does not see it.
                    legacyItems.Add(New CategoryItem(LocalizationService _
                                        .GetString("Global", "CustomCommands"), Constants.CustomCommandsGuid _
                                        , LaunchLegacyCustomCommandsWindow))
                End If

                ' Links is a grouping node with no command of its own. It is attached only if the
                ' loops below give it at least one group.
                Dim linksItem = New CategoryItem(LocalizationService _
                                                 .GetString("Global", "Links"), Constants.LinksGuid)
                ' Runs two passes over the same cached rows. The first pass creates one group per
                ' distinct category text, and the second hangs each link under its matching group.
                If objCache.RSLinks IsNot Nothing AndAlso objCache.RSLinks.Tables(0).Rows.Count > 0 Then
                    For Each drwCommands As DataRow In objCache.RSLinks.Tables(0).Rows
                        ' Column 3 holds the category text. A row with an empty category produces
                        ' a group whose header is empty.
                        Dim category As String = drwCommands.Item(3).ToString()
                        Dim requiresAdd As Boolean = True
                        ' Duplicates are found by a linear, case-insensitive scan. For example,
                        ' rows with "Tools" and "tools" share one group, and it keeps the header
                        ' of whichever row came first.
                        For Each item As CategoryItem In linksItem.Children
                            If String.Equals(item.Header, category, StringComparison.CurrentCultureIgnoreCase) Then
                                requiresAdd = False
                            End If
                        Next
                        If requiresAdd Then
                            ' Group IDs come from Guid.NewGuid, so they differ on every rebuild.
                            linksItem.Children.Add(New CategoryItem(category, Guid.NewGuid()), False)
                        End If
                    Next
                    For Each drwCommands As DataRow In objCache.RSLinks.Tables(0).Rows
                        ' Column 1 is the link title and column 2 its target.
                        Dim title As String = drwCommands.Item(1).ToString()
                        Dim target As String = drwCommands.Item(2).ToString()
                        Dim category As String = drwCommands.Item(3).ToString()
                        ' Rows with a blank title or target add no link. Their group from the
                        ' first pass still exists, so that group can stay empty.
                        If (Not String.IsNullOrWhiteSpace(title)) AndAlso (Not String.IsNullOrWhiteSpace(target)) Then
                            ' Group headers are unique after the first pass, so each link lands
                            ' under at most one group.
                            For Each item As CategoryItem In linksItem.Children
                                If String.Equals(item.Header, category, StringComparison.CurrentCultureIgnoreCase) Then
                                    Dim command = New LinkCommand(target)

                                    ' Every link item reuses Constants.LinksGuid as its ID.
                                    ' AdditionalData tells them apart: a title of "Docs" in
                                    ' category "Tools" gives "Docs:Tools".
                                    item.Children.Add(New CategoryItem(title, Constants.LinksGuid, command) _
                                                          With {.AdditionalData = $"{title}:{category}"}, False)
                                End If
                            Next
                        End If
                    Next
                End If
                ' The test counts groups, not links. A Links node whose groups are all empty is
                ' still added.
                If linksItem.Children.Count > 0 Then
                    legacyItems.Add(linksItem)
                End If

                'Validate user permissions
                If g_Permissions.SystemAccess(UserPermissions.AccessScripts) AndAlso
                   g_Permissions.SystemAccess(UserPermissions.ViewClients) Then
                    ' The Messages entry is gated on AccessScripts together with ViewClients.
                    legacyItems.Add(New CategoryItem(LocalizationService _
                                        .GetString("frmMain", "MainMenu_Messages.Text"), Constants.MessagingSystemGuid _
                                        , LaunchLegacyMessagingSystemWindowCommand))
                End If

                'Validate user permissions
                If g_Permissions.SystemAccess(UserPermissions.ViewTickets) AndAlso
                   g_Permissions.SystemAccess(UserPermissions.EditTickets) AndAlso
                   g_Permissions.SystemAccess(UserPermissions.TicketRequests) Then
                    ' Same permission set (ViewTickets, EditTickets, TicketRequests) as Quote Requests.
                    legacyItems.Add(New CategoryItem(LocalizationService _
                                        .GetString("Global", "PartsOnOrder"), Constants.PartsOnOrderGuid _
                                        , LaunchLegacyPartsWindowCommand))
                End If

                ' Projects has no permission check and is always added. The same holds for
                ' Timesheet further down.
                legacyItems.Add(New CategoryItem(LocalizationService _
                                    .GetString("Global", "Projects"), Constants.ProjectsGuid _
                                    , LaunchLegacyProjectsDataviewCommand))

                'Validate user permissions
                If g_Permissions.SystemAccess(UserPermissions.ViewTickets) AndAlso
                   g_Permissions.SystemAccess(UserPermissions.EditTickets) AndAlso
                   g_Permissions.SystemAccess(UserPermissions.TicketRequests) Then
                    legacyItems.Add(New CategoryItem(LocalizationService _
                                        .GetString("Global", "QuoteRequests"), Constants.QuoteRequestGuid _
                                        , LaunchLegacyQuoteWindowCommand))
                End If

                'Validate user permissions
                Dim notUseNewReportManager As Boolean
                ' The variable holds the value of uselegacyreportmanager, which defaults to
                ' "True". A value that fails to parse also counts as True. For example, "false"
                ' hides Report Manager, while "yes" fails to parse, becomes True, and shows it to
                ' users with ViewReports.
                If Not Boolean.TryParse(objConfig.Prop("uselegacyreportmanager", "True"),
                                        notUseNewReportManager) Then notUseNewReportManager = True
                If notUseNewReportManager AndAlso g_Permissions.SystemAccess(UserPermissions.ViewReports) Then
                    legacyItems.Add(New CategoryItem(LocalizationService _
                                        .GetString("frmMain", "ToolsMenu_Reporting_ReportManager.Text"), Constants.ReportManagerGuid _
                                        , LaunchLegacyReportManagerWindowCommand))
                End If

                'Validate user permissions
                If g_Permissions.SystemAccess(UserPermissions.ConfigureSystem) Then
                    legacyItems.Add(New CategoryItem(LocalizationService _
                                        .GetString("Global", "RouterList"), Constants.RouterListGuid _
                                        , LaunchLegacyRouterListWindowCommand))
                End If

                'Validate user permissions
                If g_Permissions.SystemAccess(UserPermissions.ViewTickets) AndAlso
                   g_Permissions.SystemAccess(UserPermissions.CreateTickets) AndAlso
                   g_Permissions.SystemAccess(UserPermissions.EditTickets) Then
                    legacyItems.Add(New CategoryItem(LocalizationService _
                                        .GetString("Global", "TechCenter"), Constants.TechCenterGuid _
                                        , LaunchTechCenterWindowCommand))
                End If

                'Validate user permissions
                If g_Permissions.SystemAccess(UserPermissions.ViewTickets) AndAlso
                   g_Permissions.SystemAccess(UserPermissions.CreateTickets) AndAlso
                   g_Permissions.SystemAccess(UserPermissions.EditTickets) Then
                    legacyItems.Add(New CategoryItem(LocalizationService _
                                        .GetString("frmMain", "MainMenu_TicketWizard.Text"), Constants.TicketWizardGuid _
                                        , LaunchTicketWizardCommand))
                End If

                legacyItems.Add(New CategoryItem(LocalizationService _
                                    .GetString("frmMain", "MainMenu_Timesheet.Text"), Constants.TimesheetGuid _
                                    , LaunchTimeSheetWindowCommand))

                ' If DataviewCreator is missing it defaults to "False". An unparsable value leaves
                ' dataviewCreator False, so the item is added only for a value that parses as
                ' True.
                Dim dataviewCreator As Boolean
                If Boolean.TryParse(objConfig.Prop("DataviewCreator", "False"), dataviewCreator) Then
                    If dataviewCreator Then
                        legacyItems.Add(New CategoryItem(LocalizationService _
                                            .GetString("Global", "DataviewCreator"), Constants.DataviewCreator _
                                            , LaunchDataviewCreatorWindowCommand))
                    End If
                End If

                ' Plugin items are appended as given, with no permission filtering here. A Nothing
                ' list throws, and the whole category then comes back as Nothing.
                For Each item As ICategoryItem In pluginCategoryItems
                    legacyItems.Add(item)
                Next

                ' The final order is alphabetical by header under the default string comparison,
                ' whatever the insertion order above. OrderBy is stable, so equal headers keep
                ' their insertion order.
                For Each item As ICategoryItem In legacyItems.OrderBy(Function(x) x.Header)
                    legacyCategory.Children.Add(item, False)
                Next
                ' Returned even when no children were added, for example when no permission is
                ' granted, no links are cached and Projects and Timesheet are the only entries.
                Return legacyCategory
            Catch ex As Exception
                ' Only the exception message is logged. The stack trace is dropped, and the caller
                ' receives Nothing.
                LogEvent($"Error in BuildLegacyCategory: {ex.Message}")
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Unlike the Legacy builder, Help has no configuration switch and no sorting. Children
        ''' appear in the order added: About, Getting Started Wizard, Online Manual, Server Status.
        ''' </summary>
        Private Function BuildHelpCategory(ByVal userId As Integer) As ICategory
            Try
                Dim helpCategory = New Category(LocalizationService _
                                                    .GetString("Global", "Help"),
                                                Constants.HelpCategoryGuid, ' ID
                                                Nothing, ' command
                                                Guid.Empty, ' access
                                                273, ' sort
                                                Nothing, ' additional data
                                                False) ' always allow launch

                ' About is added for every user.
                helpCategory.Children.Add(New CategoryItem(LocalizationService _
                                              .GetString("frmMain", "HelpMenu_About.Text"), Constants.AboutCategoryGuid _
                                          , LaunchAboutWindowCommand), False)

                'Validate user permissions
                If g_Permissions.SystemAccess(UserPermissions.BasicSetup) Then
                    ' The Getting Started Wizard is shown only with BasicSetup.
                    helpCategory.Children.Add(New CategoryItem(LocalizationService _
                                                  .GetString("frmMain",
                                                             "HelpMenu_GettingStartedWizard.Text"), Constants.GettingStartedWizardCategoryGuid _
                                              , LaunchGettingStartedWizardCommand), False)
                End If

                ' Online Manual is added for every user, so Help always has at least About and
                ' Online Manual.
                helpCategory.Children.Add(New CategoryItem(LocalizationService _
                                              .GetString("frmMain", "HelpMenu_OnlineManual.Text"), Constants.OnlineManualCategoryGuid _
                                          , LaunchOnlineManualWindowCommand), False)

                'Validate user permissions
                If g_Permissions.SystemAccess(UserPermissions.eEditSystemServerStatus) Then
                    ' Server Status is gated on eEditSystemServerStatus.
                    helpCategory.Children.Add(New CategoryItem(LocalizationService _
                                                  .GetString("frmMain", "HelpMenu_ServerStatus.Text"), Constants.ServerStatusCategoryGuid _
                                              , LaunchServerStatusWindowCommand), False)
                End If

                Return helpCategory
            Catch ex As Exception
                ' On failure the Help category is dropped entirely rather than returned partly
                ' built.
                LogEvent($"Error in BuildHelpCategory: {ex.Message}")
                Return Nothing
            End Try
        End Function

    End Class
End Namespace
