' Exposes the side navigation's commands as IPermissionCommand properties, alongside private
' handlers that carry them out, most of which hand off to windowOpener to open a window or grid.
' Most handlers ignore their single object argument and wrap their work in a Try block that turns
' any exception into an Error entry in g_Logger instead of letting it escape. Several legacy
' handlers first call IsLegacyWindowsEnabled and, when it returns False, only log a Warning and
' open nothing. The grid openers share the instance's _dal field, and two dataview handlers write
' a g_Audit record after a successful open. UnfavorAction edits the Favorites category directly,
' and ShowNetworkProbeDefaults manages a single browser form found through Application.OpenForms.
Imports Autofac.Extras.CommonServiceLocator
Imports Devart.Data.MySql
Imports DevExpress.XtraNavBar
Imports EmbeddedBrowser.WinForms
Imports EmbeddedBrowser.WinHttpClient
Imports EvvaLin.Controls.CategoryExplorer.Interfaces
Imports IxbeDor.Controls.CategoryExplorer.Interfaces
Imports IxbeDor.Controls.CategoryExplorer.ViewModels
Imports IxbeDor.Interfaces
Imports IxbeDor.ViewModels
Imports Microsoft.Practices.ServiceLocation
Imports Microsoft.VisualBasic.CompilerServices
Imports EvvaLin.BaseControlCenter
Imports EvvaLin.BaseControlCenter.Classes
Imports EvvaLin.BaseControlCenter.Interfaces
Imports EvvaLin.BaseControlCenter.ViewModels
Imports EvvaLin.Repositories.REST
Imports MireVia.ControlCenter.Extensions
Imports IxbeDor

Namespace ControlCenter.ViewModels
    Partial Public Class ControlCenterSideNavViewModel
        Inherits IxbeDor.ViewModelBase
        ''' <summary>
        ''' Takes an item out of the Favorites category and clears its IsFavorite flag. The implicit
        ''' conversion of param on the next line throws InvalidCastException for anything that is
        ''' not an ICategoryItem, and with no Try block that exception reaches the caller.
        ''' </summary>
        Private Sub UnfavorAction(param As Object)
            ' The category is matched only by its Header text equalling "Favorites".
            ' FirstOrDefault returns Nothing when no top category has that header, and the method
            ' then does nothing.
            Dim parentObj As ICategory = LeftNavMenuTopCategories.FirstOrDefault(Function(c) c.Header = "Favorites")
            Dim iCatItem As ICategoryItem = param
            ' The flag is cleared only inside this branch. When the Favorites category is absent,
            ' the item keeps IsFavorite = True as well as its place.
            If parentObj IsNot Nothing Then
                ' Removal comes before the flag change. The next line dereferences iCatItem, so a
                ' Nothing param fails there whenever the Favorites category exists.
                parentObj.Children.Remove(iCatItem)
                iCatItem.IsFavorite = False
            End If

        End Sub
        ''' <summary>
        ''' This property and the Present...Content properties have setters, unlike the read-only
        ''' Launch properties, so outside code can replace the command after construction. The
        ''' getter returns whatever instance was stored last.
        ''' </summary>
        Public Property BrowserClickCommand As IPermissionCommand
            Get
                Return _browserClickCommand
            End Get
            Set(value As IPermissionCommand)
                _browserClickCommand = value
            End Set
        End Property

#Region " Launch About Window Command"
        ''' <summary>
        ''' Read-only: consumers can bind to or execute the command but cannot swap it. Only the
        ''' class itself assigns _launchAboutWindowCommand.
        ''' </summary>
        Public ReadOnly Property LaunchAboutWindowCommand As IPermissionCommand
            Get
                Return _launchAboutWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' The prop argument is unused. An exception from windowOpener.About is caught and reduced
        ''' to its Message text in an Error entry, so a failed open is invisible to the user and
        ''' never reaches whoever executed the command.
        ''' </summary>
        Private Sub LaunchAboutWindowAction(prop As Object)
            Try
                windowOpener.About()
            Catch ex As Exception
                ' The log text starts with the handler's name so an entry can be traced to its
                ' menu item. Every handler below uses the same convention.
                g_Logger.LogEvent("Error in LaunchAboutWindow for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub

#Region " Launch Online Manual Window Command"
        Public ReadOnly Property LaunchOnlineManualWindowCommand As IPermissionCommand
            Get
                Return _launchOnlineManualWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Follows the same shape as the About handler: one windowOpener call, argument ignored,
        ''' failure logged rather than rethrown.
        ''' </summary>
        Private Sub LaunchOnlineManualAction(prop As Object)
            Try
                windowOpener.OnlineManual()
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchOnlineManualAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub

#Region " Launch Getting Started Wizard Command"
        Public ReadOnly Property LaunchGettingStartedWizardCommand As IPermissionCommand
            Get
                Return _launchGettingStartedWizardCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Opens the getting-started wizard through windowOpener. An exception leaves no wizard
        ''' open and adds one Error entry.
        ''' </summary>
        Private Sub LaunchGettingStartedWizardAction(prop As Object)
            Try
                windowOpener.GettingStartedWizard()
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchGettingStartedWizardAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub

#Region " Launch Server Status Window Command"
        Public ReadOnly Property LaunchServerStatusWindowCommand As IPermissionCommand
            Get
                Return _launchServerStatusWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Opens the server status window. Errors are logged under this handler's name and are not
        ''' shown to the user.
        ''' </summary>
        Private Sub LaunchServerStatusAction(prop As Object)
            Try
                windowOpener.ServerStatus()
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchServerStatusAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub

#Region " Launch Patch Manager Window Command"
        Public ReadOnly Property LaunchPatchManagerWindowCommand As IPermissionCommand
            Get
                Return _launchPatchManagerWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Calls PatchManager with the fixed argument False on every invocation, whatever prop
        ''' holds.
        ''' </summary>
        Private Sub LaunchPatchManagerWindowAction(prop As Object)
            Try
                windowOpener.PatchManager(False)
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchPatchManagerWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub

        ''' <summary>
        ''' This is a settable command like BrowserClickCommand. The Scripts, Groups, Searches,
        ''' Dataviews, ClientLocations and Users content commands all follow this get/set pattern
        ''' over their own backing fields.
        ''' </summary>
        Public Property PresentScriptsContentCommand As IPermissionCommand
            Get
                Return _presentScriptsContentCommand
            End Get
            Set(value As IPermissionCommand)
                _presentScriptsContentCommand = value
            End Set
        End Property

        Public Property PresentGroupsContentCommand As IPermissionCommand
            Get
                Return _presentGroupsContentCommand
            End Get
            Set(value As IPermissionCommand)
                _presentGroupsContentCommand = value
            End Set
        End Property

        Public Property PresentSearchesContentCommand As IPermissionCommand
            Get
                Return _presentSearchesContentCommand
            End Get
            Set(value As IPermissionCommand)
                _presentSearchesContentCommand = value
            End Set
        End Property

#Region " Launch Advanced Search Window Command"
        ''' <summary>
        ''' This read-only accessor has the same shape as the other Launch properties. Bindings must
        ''' use this exact property name.
        ''' </summary>
        Public ReadOnly Property LaunchAdvancedSearchWindowCommand As IPermissionCommand
            Get
                Return _launchAdvancedSearchWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Always opens advanced search with an empty first argument and
        ''' SearchCategory.Computers_Fast, so the window starts in that category no matter what prop
        ''' carries.
        ''' </summary>
        Private Sub LaunchAdvancedSearchWindowAction(prop As Object)
            Try
                windowOpener.AdvancedSearch("", SearchCategory.Computers_Fast)
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchAdvancedSearchWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub

        Public Property PresentDataviewsContentCommand As IPermissionCommand
            Get
                Return _presentDataviewsContentCommand
            End Get
            Set(value As IPermissionCommand)
                _presentDataviewsContentCommand = value
            End Set
        End Property

        Public Property PresentClientLocationsContentCommand As IPermissionCommand
            Get
                Return _presentClientLocationsContentCommand
            End Get
            Set(value As IPermissionCommand)
                _presentClientLocationsContentCommand = value
            End Set
        End Property

#Region " Launch Monitors Window Command"
        ''' <summary>
        ''' This read-only accessor returns _launchMonitorsWindowCommand unchanged.
        ''' </summary>
        Public ReadOnly Property LaunchMonitorsWindowCommand As IPermissionCommand
            Get
                Return _launchMonitorsWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Opens the all-monitors view. A failure inside ViewAllMonitors is logged, not rethrown.
        ''' </summary>
        Private Sub LaunchMonitorsWindowAction(prop As Object)
            Try
                windowOpener.ViewAllMonitors()
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchMonitorsWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub

#Region " Launch Agent Templates Window Command"
        Public ReadOnly Property LaunchAgentTemplatesWindowCommand As IPermissionCommand
            Get
                Return _launchAgentTemplatesWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Passes the instance's _dal to the agent template grid. The same field feeds the
        ''' schedule, legacy custom command and heads-up display grids, so reassigning _dal changes
        ''' the data source for all four.
        ''' </summary>
        Private Sub LaunchAgentTemplatesWindowAction(prop As Object)
            Try
                windowOpener.AgentTemplateGridControl(_dal)
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchAgentTemplatesWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub

#Region " Launch Alert Templates Window Command"
        Public ReadOnly Property LaunchAlertTemplatesWindowCommand As IPermissionCommand
            Get
                Return _launchAlertTemplatesWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Opens alert templates with no arguments. Unlike the agent template grid, this call does
        ''' not use _dal.
        ''' </summary>
        Private Sub LaunchAlertTemplatesWindowAction(prop As Object)
            Try
                windowOpener.AlertTemplates()
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchAlertTemplatesWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub
#Region " Launch Schedules Window Command"
        Public ReadOnly Property LaunchSchedulesWindowCommand As IPermissionCommand
            Get
                Return _launchSchedulesWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' The schedule grid receives the shared _dal field, so it reads whatever _dal holds at the
        ''' moment of the click.
        ''' </summary>
        Private Sub LaunchSchedulesWindowAction(prop As Object)
            Try
                windowOpener.ScheduleGridControl(_dal)
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchSchedulesWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub

#Region " Launch Legacy Links Window"
        ''' <summary>
        ''' This property name lacks the Command suffix and returns _launchLegacyLinkWindowCommand.
        ''' Bindings must use this exact name.
        ''' </summary>
        Public ReadOnly Property LaunchLegacyLinksWindow As IPermissionCommand
            Get
                Return _launchLegacyLinkWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Forwards prop unchanged to LaunchNotImplementedMessageAction. Anything that method
        ''' throws is caught here and logged under this handler's name.
        ''' </summary>
        Private Sub LaunchLegacyLinkCommandWindowAction(prop As Object)
            Try
                LaunchNotImplementedMessageAction(prop)
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchLegacyLinkCommandWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub
#Region " Launch Legacy Custom Commands Window "
        ''' <summary>
        ''' Like the legacy links property, this name has no Command suffix. Its backing field is
        ''' _launchLegacyCustomCommandWindowCommand.
        ''' </summary>
        Public ReadOnly Property LaunchLegacyCustomCommandsWindow As IPermissionCommand
            Get
                Return _launchLegacyCustomCommandWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' IsLegacyWindowsEnabled is called on every invocation rather than cached here. When it
        ''' returns False the user sees nothing, and only a Warning entry records the attempt.
        ''' </summary>
        Private Sub LaunchLegacyCustomCommandWindowAction(prop As Object)
            Try
                If IsLegacyWindowsEnabled() Then
                    ' The custom command grid receives _dal, the same field used by the other grid
                    ' openers.
                    windowOpener.LegacyCustomCommandGridControl(_dal)
                Else
                    g_Logger.LogEvent("User tried to launch Legacy Custom Commands window from new Control Center with Legacy disabled.", EventLogEntryType.Warning, 1, False)
                End If
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchLegacyCustomCommandWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub
#Region " Launch Dataview Creator Window "
        Public ReadOnly Property LaunchDataviewCreatorWindowCommand As IPermissionCommand
            Get
                Return _launchDataViewCreatorWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Uses the same legacy gate as the custom command handler. The disabled branch logs a
        ''' Warning that names the Dataview Creator window.
        ''' </summary>
        Private Sub LaunchDataviewCreatorWindowAction(prop As Object)
            Try
                If IsLegacyWindowsEnabled() Then
                    windowOpener.LegacyDataviewCreator()
                Else
                    g_Logger.LogEvent("User tried to launch Legacy Dataview Creator window from new Control Center with Legacy disabled.", EventLogEntryType.Warning, 1, False)
                End If
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchDataviewCreatorWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub
#Region " Launch Projects Legacy Dataview "
        Public ReadOnly Property LaunchLegacyProjectsDataviewCommand As IPermissionCommand
            Get
                Return _launchLegacyProjectsDataviewCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Both the open and the audit sit inside the legacy gate, so a False result from
        ''' IsLegacyWindowsEnabled produces neither.
        ''' </summary>
        Private Sub LaunchLegacyProjectsDataviewAction(prop As Object)
            Try
                If IsLegacyWindowsEnabled() Then
                    ' The numeric and Boolean arguments are fixed literals, passed together with
                    ' the caption "All Projects".
                    windowOpener.EvvaLinDataview(84, 0, 0, "All Projects", "", False, False)
                    ' The audit call comes after EvvaLinDataview in the same Try. It runs only
                    ' when the open returned without an exception; a throw jumps straight to the
                    ' Catch and writes no audit entry.
                    g_Audit.AuditAction("Open Legacy Projects DataView", 182, 6, Nothing, "", Classes.Constants.ProjectsGuid.ToString, "Projects DataView")
                Else
                    g_Logger.LogEvent("User tried to launch Legacy Projects Dataview window from new Control Center with Legacy disabled.", EventLogEntryType.Warning, 1, False)
                End If
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchLegacyProjectsDataviewAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try
        End Sub
#Region " Launch Parts Window (Legacy) "
        Public ReadOnly Property LaunchLegacyPartsWindowCommand As IPermissionCommand
            Get
                Return _launchLegacyPartsWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Calls LegacyPartsOnOrder directly with no arguments. Any exception is logged under this
        ''' handler's name.
        ''' </summary>
        Private Sub LaunchLegacyPartsWindowAction(prop As Object)
            Try
                windowOpener.LegacyPartsOnOrder()
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchLegacyPartsWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub

#Region " Launch Quote Request Window (Legacy) "
        Public ReadOnly Property LaunchLegacyQuoteWindowCommand As IPermissionCommand
            Get
                Return _launchLegacyQuoteWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' The quote request window opens only when the legacy gate allows it. Otherwise a Warning
        ''' naming the Quote Request window is logged.
        ''' </summary>
        Private Sub LaunchLegacyQuoteWindowAction(prop As Object)
            Try
                If IsLegacyWindowsEnabled() Then
                    windowOpener.LegacyQuoteRequest()
                Else
                    g_Logger.LogEvent("User tried to launch Legacy Quote Request Window from new Control Center with Legacy disabled.", EventLogEntryType.Warning, 1, False)
                End If
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchLegacyQuoteWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub

#Region " Launch Report Manager Window (Legacy) "
        Public ReadOnly Property LaunchLegacyReportManagerWindowCommand As IPermissionCommand
            Get
                Return _launchLegacyReportManagerCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Opens the report manager with the fixed argument 0.
        ''' </summary>
        Private Sub LaunchLegacyReportManagerWindowAction(prop As Object)
            Try
                windowOpener.ReportManager(0)
            Catch ex As Exception
                ' This log text uses an interpolated string and leaves out the "for the New
                ' Control Center" suffix the other handlers add, so a log search on that suffix
                ' will not find these entries.
                g_Logger.LogEvent($"Error in LaunchLegacyReportManagerWindowAction: {ex.Message}", EventLogEntryType.Error, 1, False)
            End Try

        End Sub

#Region " Launch Router List Window (Legacy) "
        Public ReadOnly Property LaunchLegacyRouterListWindowCommand As IPermissionCommand
            Get
                Return _launchLegacyRouterListWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' The router list is gated the same way as the other legacy windows. The disabled path
        ''' writes a Warning and returns.
        ''' </summary>
        Private Sub LaunchLegacyRouterListWindowAction(prop As Object)
            Try
                If IsLegacyWindowsEnabled() Then
                    windowOpener.LegacyRouterList()
                Else
                    g_Logger.LogEvent("User tried to launch Legacy Router List Window from new Control Center with Legacy disabled.", EventLogEntryType.Warning, 1, False)
                End If
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchLegacyRouterListWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub

#Region " Launch Messaging System Window (Legacy) "
        Public ReadOnly Property LaunchLegacyMessagingSystemWindowCommand As IPermissionCommand
            Get
                Return _launchLegacyMessagingSystemWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' The messaging window goes through the same legacy gate. When disabled, the user gets no
        ''' feedback and only the Warning is written.
        ''' </summary>
        Private Sub LaunchLegacyMessagingSystemWindowAction(prop As Object)
            Try
                If IsLegacyWindowsEnabled() Then
                    windowOpener.LegacyMessagingSystem()
                Else
                    g_Logger.LogEvent("User tried to launch Legacy Message Window from new Control Center with Legacy disabled.", EventLogEntryType.Warning, 1, False)
                End If
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchLegacyMessagesWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub

#Region " Launch Dataviews Window"
        Public ReadOnly Property LaunchDataviewsWindowCommand As IPermissionCommand
            Get
                Return _launchDataviewsWindowCommand
            End Get
        End Property
#End Region

        Private Sub LaunchDataviewsWindowAction(prop As Object)
            Try
                MessageBox.Show("Will exist in menu only, the functionality of Dataviews opening in the browser will function as a part of LTC-7254")
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchDataviewsWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub

#Region " Launch Probe Templates Window"
        Public ReadOnly Property LaunchProbeTemplatesWindowCommand As IPermissionCommand
            Get
                Return _launchProbeTemplatesWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Opens probe templates with no arguments. A failure adds an Error entry.
        ''' </summary>
        Private Sub LaunchProbeTemplatesWindowAction(prop As Object)
            Try
                windowOpener.ProbeTemplates()
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchProbeTemplatesWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub

#Region " Launch Scheduled Scripts Window"
        Public ReadOnly Property LaunchScheduledScriptsWindowCommand As IPermissionCommand
            Get
                Return _launchScheduledScriptsWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Opens scheduled scripts with the fixed argument 0, whatever prop holds.
        ''' </summary>
        Private Sub LaunchScheduledScriptsWindowAction(prop As Object)
            Try
                windowOpener.ScheduledScripts(0)
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchScheduledScriptsWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub

#Region " Launch Managed Service Catalog Window"
        Public ReadOnly Property LaunchManagedServiceCatalogWindowCommand As IPermissionCommand
            Get
                Return _launchManagedServiceCatalogWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Opens the managed service catalog. An exception is caught and logged here, so it never
        ''' reaches the command's caller.
        ''' </summary>
        Private Sub LaunchManagedServiceCatalogWindowAction(prop As Object)
            Try
                windowOpener.ManagedServiceCatalog()
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchManagedServiceCatalogWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub
#Region " Launch Active Timeslips Dataview "
        Public ReadOnly Property LaunchActiveTimeslipsDataviewCommand As IPermissionCommand
            Get
                Return _launchActiveTimeslipsDataviewCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Unlike the projects dataview handler, this one calls EvvaLinDataview without consulting
        ''' IsLegacyWindowsEnabled. The audit still follows the open inside the same Try, so it is
        ''' recorded only after the dataview opened without throwing.
        ''' </summary>
        Private Sub LaunchActiveTimeslipsDataviewAction(prop As Object)
            Try
                windowOpener.EvvaLinDataview(86, 0, 0, "Timeslips By UserID", "", False, False)
                ' The audit record carries Classes.Constants.ActiveTimeslipsGuid as text, which
                ' ties the entry to that constant.
                g_Audit.AuditAction("Open Legacy Timeslips By UserId DataView", 182, 1, Nothing, "", Classes.Constants.ActiveTimeslipsGuid.ToString, "Timeslips DataView")
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchManagedServiceCatalogWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub

#Region " Launch Tickets Window"
        Public ReadOnly Property LaunchTicketsWindowCommand As IPermissionCommand
            Get
                Return _launchTicketsWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Opens tickets with the fixed argument 0.
        ''' </summary>
        Private Sub LaunchTicketsAction(prop As Object)
            Try
                windowOpener.Tickets(0)
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchTicketsAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub

#Region " Launch Alerts Window"
        Public ReadOnly Property LaunchAlertsWindowCommand As IPermissionCommand
            Get
                Return _launchAlertsWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Always opens alerts with 0 and modEnums.AlertType.Computer, so this command never
        ''' selects another alert type.
        ''' </summary>
        Private Sub LaunchAlertsAction(prop As Object)
            Try
                windowOpener.Alerts(0, modEnums.AlertType.Computer)
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchAlertsAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub

#Region " Launch Heads Up Display Window"
        Public ReadOnly Property LaunchHeadsUpDisplayWindowCommand As IPermissionCommand
            Get
                Return _launchHeadsUpDisplayWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' The heads-up display grid is the fourth opener that receives the shared _dal field.
        ''' </summary>
        Private Sub LaunchHeadsUpDisplayWindowAction(prop As Object)
            Try
                windowOpener.HeadsUpDisplayGridControl(_dal)
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchHeadsUpDisplayWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub

#Region " Launch Ticket Wizard Command"
        Public ReadOnly Property LaunchTicketWizardCommand As IPermissionCommand
            Get
                Return _launchTicketWizardCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Opens the ticket wizard. An exception leaves one Error entry and nothing else.
        ''' </summary>
        Private Sub LaunchTicketWizardAction(prop As Object)
            Try
                windowOpener.TicketWizard()
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchTicketWizardAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub

#Region " Launch Tech Center Window"
        Public ReadOnly Property LaunchTechCenterWindowCommand As IPermissionCommand
            Get
                Return _launchTechCenterWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Opens the tech center with no arguments.
        ''' </summary>
        Private Sub LaunchTechCenterAction(prop As Object)
            Try
                windowOpener.TechCenter()
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchTechCenterAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub

#Region " Launch Time Sheet Window"
        Public ReadOnly Property LaunchTimeSheetWindowCommand As IPermissionCommand
            Get
                Return _launchTimeSheetWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' g_Permissions.User.UserID is read at click time, so the sheet opens for whichever user
        ''' is current then. If User is Nothing, the resulting NullReferenceException is caught and
        ''' logged like any other failure.
        ''' </summary>
        Private Sub LaunchTimeSheetAction(prop As Object)
            Try
                windowOpener.TimeSheet(g_Permissions.User.UserID, 0)
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchTimeSheetAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub

#Region " Launch Configuration Window Window"
        Public ReadOnly Property LaunchConfigurationWindowCommand As IPermissionCommand
            Get
                Return _launchConfigurationWindowCommand
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Both arguments to Configuration are passed as Nothing.
        ''' </summary>
        Private Sub LaunchConfigurationWindowAction(prop As Object)
            Try
                windowOpener.Configuration(Nothing, Nothing)
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchConfigurationWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub
#Region "Show Default Probe Endpoint"
        Public ReadOnly Property ShowNetworkProbeDefaultsCommand As IPermissionCommand
            Get
                Return _showNetworkProbeDefaultsCommand
            End Get
        End Property
#End Region
        ''' <summary>
        ''' This handler has no Try block, unlike the launch handlers. A failure while resolving the
        ''' client, reading BaseAddress or building the form goes to whoever executed the command.
        ''' The sender argument is ignored.
        ''' </summary>
        Private Sub ShowNetworkProbeDefaults(sender As Object)
            ' The client is resolved from the IoC container on each call and later passed, with
            ' the path, to the ApiSimpleBrowser constructor.
            Dim client As IHttpClient = IoC.Instance.GetInstance(Of IHttpClient)()
            Dim path As String = String.Format("{0}/automate/network-probe/defaults", client.BaseAddress.GetLeftPart(UriPartial.Authority))
            ' String.Format with no placeholders returns the text unchanged, trailing space
            ' included. The lookup below and the assignment to frm.Text both use this value, so
            ' they must stay identical for reuse to work.
            Dim title As String = String.Format("Automate Network Probe Defaults ")
            ' Scans Application.OpenForms for an ApiSimpleBrowser whose caption equals title.
            ' Repeated clicks then bring the existing form forward instead of opening another one.
            Dim frm As ApiSimpleBrowser = Application.OpenForms.OfType(Of ApiSimpleBrowser).FirstOrDefault(Function(x) x.Text = title)
            If frm IsNot Nothing Then
                frm.Activate()
            Else
                ' The icon comes from objConfig.Branding and is cast with CType, which throws
                ' InvalidCastException if that branding entry is not an Icon.
                frm = New ApiSimpleBrowser(client, path) With {.Icon = CType(objConfig.Branding(modEnums.BrandItems.Icon), Icon)}
                frm.Text = title
                ' Sets Address to the same path already given to the constructor, before the form
                ' is shown.
                frm.Browser.Address = path
                frm.Show()
            End If
        End Sub
        Public Property PresentUsersContentCommand As IPermissionCommand
            Get
                Return _presentUsersContentCommand
            End Get
            Set(value As IPermissionCommand)
                _presentUsersContentCommand = value
            End Set
        End Property

        ''' <summary>
        ''' This read-only accessor has no #Region wrapper but otherwise matches the other Launch
        ''' properties.
        ''' </summary>
        Public ReadOnly Property LaunchChangeSystemPasswordWindowCommand As IPermissionCommand
            Get
                Return _launchChangeSystemPasswordWindowCommand
            End Get
        End Property

        ''' <summary>
        ''' Opens the change-system-password window. A failure is logged, and no message is shown to
        ''' the user.
        ''' </summary>
        Private Sub LaunchChangeSystemPasswordWindowAction(prop As Object)
            Try
                windowOpener.ChangeSystemPassword()
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchChangePasswordWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub
#Region "Printer Setup Command"
        Public ReadOnly Property LaunchPrinterSetupWindowCommand As IPermissionCommand
            Get
                Return _launchPrinterSetupWindowCommand
            End Get
        End Property
#End Region
        ''' <summary>
        ''' Opens printer setup through windowOpener. An exception is caught and logged under this
        ''' handler's name.
        ''' </summary>
        Private Sub LaunchPrinterSetupWindowAction(prop As Object)
            Try
                windowOpener.PrinterSetup()
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchPrinterSetupWindowAction for the New Control Center: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

        End Sub
#Region "Import Sql File command"
        ''' <summary>
        ''' This read-only accessor returns _launchImportSqlFileWindowCommand, following the same
        ''' pattern as the other Launch properties.
        ''' </summary>
        Public ReadOnly Property LaunchImportSqlFileWindowCommand As IPermissionCommand
            Get
                Return _launchImportSqlFileWindowCommand
            End Get
        End Property
#End Region

    End Class
End Namespace
