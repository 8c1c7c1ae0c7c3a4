' Gathers the entry points the control center uses to open windows, forms and dialogs, show
' confirmations and prompt for tree selections. Implementations expose a unit-of-work factory, a
' window service and a managed service repository as read-only properties. Most methods take
' optional arguments whose defaults are 0, an empty string, False or Nothing, so callers can pass
' only what they know. Several screens come in pairs: one overload opens by id and another takes
' an IControlCenterDAL for a grid control. Form-returning methods hand the Form back to the
' caller.
#Region " Imports "
Imports EvvaLin.Data.Access.Interfaces
Imports MireVia.ControlCenter.ViewModels.Modals
Imports MireVia.SSO.DomainModels
Imports EvvaLinCommon.ManagedEnums
Imports MireVia.Forms
Imports MireVia.Forms.FrmRedirectors
Imports MireVia.ControlCenter.Classes
Imports IxbeDor.Controls.SearchableTree.Interfaces
Imports MireVia.Controls.RemoteControl.RemoteRedirectors
Imports MireVia.RemoteConnections.Redirectors

#End Region

Namespace ControlCenter
Public Interface IOpenWindow

    ReadOnly Property UnitOfWorkFactory As IUnitOfWorkFactory
    ReadOnly Property WindowService As IxbeDor.Services.WindowService.Interfaces.IWindowService
    ReadOnly Property ManagedServiceRepository As IManagedServiceRepository

#Region " Methods "
    ''' <summary>
    ''' upgrade defaults to False when omitted.
    ''' </summary>
    Overloads Sub PatchManager(Optional upgrade As Boolean = False)
    Sub ViewAllMonitors()
    Overloads Sub Schedule(Optional id As Integer = 0)
    ''' <summary>
    ''' Grid variant of Schedule that takes a data access layer in place of an id. Agent templates,
    ''' the heads-up display and legacy custom commands use the same pairing.
    ''' </summary>
    Overloads Sub ScheduleGridControl(dal As IControlCenterDAL)
    Sub Reports()
    ''' <summary>
    ''' reportId is ByRef, so an implementation may write a value back into the caller's variable;
    ''' when it is omitted, the default 0 is used.
    ''' </summary>
    Overloads Sub ReportManager(Optional ByRef reportId As Integer = 0)
    Overloads Sub ScheduledScripts(Optional computerId As Integer = 0)
    Sub ManagedServiceCatalog()
    Sub ProbeTemplates()
    Sub AlertTemplates()
    ''' <summary>
    ''' Both ids default to 0 and can be supplied independently.
    ''' </summary>
    Overloads Sub AgentTemplate(Optional id As Integer = 0, Optional computerId As Integer = 0)
    Overloads Sub AgentTemplateGridControl(dal As IControlCenterDAL)
    Overloads Sub Tickets(Optional userId As Integer = 0)
    ''' <summary>
    ''' Every argument is optional, with node and list defaulting to Nothing. Implementations must
    ''' therefore accept a call that passes only a ticket id.
    ''' </summary>
    Overloads Sub TicketToSection(Optional ticketId As Integer = 0, Optional section As String = "", Optional node As TreeNode = Nothing, Optional list As ListView = Nothing)
    ''' <summary>
    ''' Both arguments are required: the id and the kind of alert it refers to.
    ''' </summary>
    Overloads Sub Alerts(id As Integer, alertType As modEnums.AlertType)
    Sub TicketWizard()
    Sub TechCenter()
    ''' <summary>
    ''' userId and slipId both default to 0.
    ''' </summary>
    Overloads Sub TimeSheet(Optional userId As Integer = 0, Optional slipId As Integer = 0)
    Overloads Sub HeadsUpDisplayGridControl(dal As IControlCenterDAL)
    Overloads Sub HeadsUpDisplay(Optional id As Integer = 0)
    Overloads Sub LegacyCustomCommand(Optional id As Integer = 0)
    Overloads Sub LegacyCustomCommandGridControl(dal As IControlCenterDAL)
    Sub LegacyDataviewCreator()
    Sub LegacyPartsOnOrder()
    Sub LegacyQuoteRequest()
    Sub LegacyRouterList()
    Sub LegacyMessagingSystem()
    Sub OnlineManual()
    Sub GettingStartedWizard()
    Sub ServerStatus()
    Sub About()
    ''' <summary>
    ''' Lets a caller name up to two tab pages; both names default to Nothing.
    ''' </summary>
    Overloads Sub Configuration(Optional tabPage1Name As String = Nothing, Optional tabPage2Name As String = Nothing)
    Sub ChangeSystemPassword()
    Sub PrinterSetup()
    ''' <summary>
    ''' The ImportType value selects which import runs.
    ''' </summary>
    Overloads Sub Import(importCommandType As modEnums.ImportType)
    Sub SolutionCenter()
    Sub PluginManager()
    Sub Options()
    Sub LanguagePackEditor()
    Sub SQLPrompt()
    Sub UserClassManager()
    ''' <summary>
    ''' Only the grid form exists for system contacts; there is no by-id twin.
    ''' </summary>
    Overloads Sub SystemContactsGridControl(dal As IControlCenterDAL)
    ''' <summary>
    ''' contactID defaults to -1, while most other ids here default to 0. loadMode defaults to None
    ''' with loadModeId 0, and isSystemContact defaults to False.
    ''' </summary>
    Overloads Function ContactForm(Optional contactID As Integer = -1, Optional section As String = "", Optional loadMode As modEnums.ContactLoadModeType = modEnums.ContactLoadModeType.None, Optional loadModeId As Integer = 0, Optional isSystemContact As Boolean = False) As Form
    ''' <summary>
    ''' Defaults are 0, False and an empty section name.
    ''' </summary>
    Overloads Function GroupForm(Optional groupId As Integer = 0, Optional isNew As Boolean = False, Optional sectionName As String = "") As Form
    Overloads Function ClientForm(Optional clientId As Integer = 0) As Form
    Overloads Function ScriptForm(Optional scriptId As Integer = 0, Optional folderId As Integer = 0) As Form
    ''' <summary>
    ''' clientId is required here, while locationId is optional with a default of 0.
    ''' </summary>
    Overloads Function LocationForm(clientId As Integer, Optional locationId As Integer = 0) As Form
    Function ChangeUserPassword() As Boolean
    Sub ProvideFeedback()
    ''' <summary>
    ''' Takes the current preference values, including the profile picture as bytes, and returns a
    ''' UserPreferencesViewModel to the caller.
    ''' </summary>
    Overloads Function LaunchUserPreferences(userId As Integer, dal As IControlCenterDAL, showObjectIds As Boolean, useLightTheme As Boolean,
                                             enableContextSwitching As Boolean, profilePicture As Byte(), autoLaunchConsoleCommand As Boolean) As UserPreferencesViewModel
    ''' <summary>
    ''' tabPage defaults to Main from frmNetDevice's own tab enumeration.
    ''' </summary>
    Overloads Sub NetworkDeviceForm(id As Integer, Optional projectId As Integer = 0, Optional tabPage As frmNetDevice.NetworkDeviceTabPages = frmNetDevice.NetworkDeviceTabPages.Main)
    Sub MarketplaceExecutableVersionCheck()

    Overloads Sub ConfigWindows(windowName As String)
    ''' <summary>
    ''' newWindow defaults to False.
    ''' </summary>
    Overloads Sub EvvaLinBrowserWindow(url As String, Optional newWindow As Boolean = False)
    Overloads Sub WebsiteInDefaultBrowser(url As String)
    ''' <summary>
    ''' Only viewId is required; the rest default to 0, empty strings or False. type is bracketed
    ''' because Type is a Visual Basic keyword.
    ''' </summary>
    Overloads Sub EvvaLinDataview(viewId As Integer, Optional [type] As Integer = 0, Optional id As Integer = 0, Optional nodeKey As String = "", Optional extraWhere As String = "", Optional extraWhereOnly As Boolean = False, Optional disableSave As Boolean = False)
    Sub LegacyMessages()

    ''' <summary>
    ''' Called with no arguments, it searches for an empty string in the Computers_Fast category.
    ''' </summary>
    Sub AdvancedSearch(Optional searchString As String = "", Optional category As modEnums.SearchCategory = modEnums.SearchCategory.Computers_Fast)

    Sub ChangePassword()

    ''' <summary>
    ''' parent is typed Object and defaults to Nothing.
    ''' </summary>
    Overloads Sub Console(Optional parent As Object = Nothing)

    Sub AppDeployWizard()

    Sub FocusTabOnWindow(window As Form, sectionName As String)

    ''' <summary>
    ''' Returns the TabControls found in the given control as an array.
    ''' </summary>
    Function GetAllTabControlsInControl(control As Control) As TabControl()

    ''' <summary>
    ''' Its sender and EventArgs signature lets it work from inside an event handler.
    ''' </summary>
    Function GetSelectedNode(sender As Object, e As EventArgs) As TreeNode

    Sub ProcessMessages(mail As String)

    ''' <summary>
    ''' PermissionType is qualified through IOpenWindow because the enum is nested in this
    ''' interface; it defaults to None.
    ''' </summary>
    Overloads Sub ShowPermissionDeniedDialog(Optional type As IOpenWindow.PermissionType = IOpenWindow.PermissionType.None)

    Sub ShowNotImplementedDialog()

    Sub ShowOneItemMustBeSelectedDialog()

    ''' <summary>
    ''' DialogResult is fully qualified to the window service's enum, keeping it apart from any
    ''' other DialogResult in scope.
    ''' </summary>
    Function DeletionDialogResultGeneric() As IxbeDor.Services.WindowService.Enums.DialogResult

    ''' <summary>
    ''' Takes a count of items, while DeletionDialogSingleSelect takes one item's name instead.
    ''' additionalInfo and buttonProvider default to Nothing in both.
    ''' </summary>
    Overloads Function DeletionDialogMultipleSelected(targetNamePlural As String, totalItems As Integer, Optional additionalInfo As String = Nothing, Optional buttonProvider As IxbeDor.Services.WindowService.Interfaces.IDialogButtonProvider = Nothing) As IxbeDor.Services.WindowService.Enums.DialogResult

    Overloads Function DeletionDialogSingleSelect(targetNamePlural As String, itemToDeleteName As String, Optional additionalInfo As String = Nothing, Optional buttonProvider As IxbeDor.Services.WindowService.Interfaces.IDialogButtonProvider = Nothing) As IxbeDor.Services.WindowService.Enums.DialogResult


    Sub OperationBlockedByOpenObject(blockingItemType As String, blockingItemName As String)

    Sub InvalidInputDialog(Optional additionalInformation As String = "")

    ''' <summary>
    ''' Returns the Boolean answer; title defaults to Nothing.
    ''' </summary>
    Function Affirm(prompt As String, Optional title As String = Nothing) As Boolean

    ''' <summary>
    ''' Returns one ISearchableTreeItem; allowSelectRoot defaults to False.
    ''' </summary>
    Function PromptSingleGroupTreeSelector(headerText As String, contentText As String, Optional allowSelectRoot As Boolean = False) As ISearchableTreeItem

    ''' <summary>
    ''' Returns a List so that several items can be chosen.
    ''' </summary>
    Function PromptMultipleGroupTreeSelector(headerText As String, contentText As String) As List(Of ISearchableTreeItem)

    ''' <summary>
    ''' The async and blocking forms take the same four flags, including useCache, and each yields
    ''' one ISearchableTreeItem.
    ''' </summary>
    Function GetGroupTreeAsync(canOpenGroups As Boolean, canShowIds As Boolean, canSelectRoot As Boolean, useCache As Boolean) As Task(Of ISearchableTreeItem)

    Function GetGroupTree(canOpenGroups As Boolean, canShowIds As Boolean, canSelectRoot As Boolean, useCache As Boolean) As ISearchableTreeItem

    Function PromptSingleLocationTreeSelector(headerText As String, contentText As String) As ISearchableTreeItem

    Function PromptSingleClientTreeSelector(headerText As String, contentText As String) As ISearchableTreeItem

    ''' <summary>
    ''' Chooses from the folders passed in and returns the chosen UserFolder.
    ''' </summary>
    Function PromptSingleUserFoldersTreeSelector(headerText As String, contentText As String, folders As IEnumerable(Of UserFolder)) As UserFolder

    ''' <summary>
    ''' Its sender and EventArgs signature lets it be attached to a window event.
    ''' </summary>
    Sub RemoveWindowFromWinControl(sender As Object, e As EventArgs)

#End Region

#Region " Enums "
    ''' <summary>
    ''' Explicit values 0 and 1; None is the default that ShowPermissionDeniedDialog uses.
    ''' </summary>
    Enum PermissionType
        None = 0
        Dashboard = 1
    End Enum
#End Region

End Interface
End Namespace
