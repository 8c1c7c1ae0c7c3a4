Imports System.Windows.Forms

Namespace EvvaLin.Interfaces
    ' The interfaces that plug-ins implement and the Control Center calls; only what it calls.

    ''' <summary>
    ''' Where a plug-in's custom menu is offered.
    ''' </summary>
    Public Enum MenuLocations
        CommandScreen = 0
        Client = 1
        Location = 2
        Contact = 3
        Probe = 4
        Search = 5
        DataView = 6
        ' Sub menus of the computer screen's Commands menu and of context menus
        mlCustomCommandsMenu = 10
        mlCommandsMenu_under_Commands = 11
        mlCommandsMenu_under_CustomCommands = 12
        mlCommandsMenu_under_Scripts = 13
        mlCommandsMenu_under_Patching = 14
        mlCommandsMenu_under_Printers = 15
        mlCommandsMenu_under_Drives = 16
        mlCommandsMenu_under_LocalShares = 17
        mlCommandsMenu_under_BrowseList = 18
        mlCommandsMenu_under_UploadedFiles = 19
        mlCommandsMenu_under_Groups = 20
        mlCommandsMenu_under_Searches = 21
        mlCommandsMenu_under_CustomReports = 22
        mlCommandsMenu_under_NewCustomReports = 23
        mlCommandsMenu_under_TeamViewer = 24
        mlContextMenu_under_Alerts = 25
        mlContextMenu_under_Tickets = 26
        mlContextMenu_under_Time = 27
    End Enum

    ''' <summary>
    ''' Which replacement variables a script loads for its target.
    ''' </summary>
    Public Enum LoadVariableTypes
        Client = 1
        Location = 2
        Computer = 3
        ExtraDataFieldClient = 4
        ExtraDataFieldLocation = 5
        ExtraDataFieldComputer = 6
        ConfigInfo = 7
        ComputerConfig = 8
    End Enum

    ''' <summary>
    ''' Tab pages a plug-in adds to the computer, location, alert and configuration screens.
    ''' </summary>
    Public Interface ITabs
        Inherits IPlugin
        Function ClientInit(clientId As Integer) As TabPage
        Sub ClientClose(clientId As Integer)
        Sub ComputerClose(computerId As Integer)
        Sub DeviceClose(deviceId As Integer)
        Function TicketInit(ticketId As Integer) As TabPage
        Sub TicketClose(ticketId As Integer)
        Function MonitorsInit() As TabPage
        Sub MonitorsClose()
        Sub SearchClose()
        Function ComputerInit(computerId As Integer) As TabPage
        Function LocationInit(locationId As Integer) As TabPage
        Sub LocationClose(locationId As Integer)
        Function AlertsInit() As TabPage
        Sub AlertsClose()
        Function ConfigInit() As TabPage
    End Interface

    Public Interface ITabs2
        Inherits ITabs
        Function ContactInit(contactId As Integer) As TabPage
        Sub ContactClose(contactId As Integer)
    End Interface

    Public Interface iTabs3
        Inherits ITabs2
        Sub UserClose(userId As Integer)
    End Interface

    ''' <summary>
    ''' A plug-in that keeps clients, contacts and tickets in step with another system (PSA).
    ''' </summary>
    Public Interface IClient
        Inherits IPlugin
        Function GetClients() As ClientInfo()
        Sub UpdateClient(client As ClientInfo)
        Sub UpdateLocation(location As LocationInfo)
        Sub DeleteLocation(location As LocationInfo)
    End Interface

    Public Interface IContact
        Inherits IPlugin
        Function GetContacts() As ContactInfo()
        Sub UpdateContact(contact As ContactInfo)
    End Interface

    Public Interface ITicket
        Inherits IPlugin
        Sub UpdateTicket(ticket As TicketInfo, timeMinutes As Integer, note As String, status As String, userId As Integer)
    End Interface

    ''' <summary>
    ''' A menu entry a plug-in adds; ShowMenu decides per target and user.
    ''' </summary>
    Public Interface ICustomMenu
        Inherits IPlugin
        ReadOnly Property MenuText As String
        ReadOnly Property MenuGUID As String
        ReadOnly Property MenuLocation As MenuLocations
        Function ShowMenu(id As Integer, userPermissions As Long, userClasses As String) As Boolean
    End Interface

    ''' <summary>
    ''' A plug-in menu of the context menus that also decides per computer whether it is shown
    ''' and enabled.
    ''' </summary>
    Public Interface ICustomMenu2
        Inherits ICustomMenu
        Function ShowMenu(commandLevel As Integer, userClasses As String, computerId As Integer) As Boolean
        Function IsEnabled(computerId As Integer) As Boolean
    End Interface

    ''' <summary>
    ''' Menu entries a plug-in adds to the main window's Tools, main and View menus.
    ''' </summary>
    Public Interface IMenu
        Inherits IPlugin
        Function CreateMainMenu() As MenuItem()
        Function CreateToolsMenu() As MenuItem()
        Function CreateViewMenu() As MenuItem()
    End Interface

    Public Interface IMenu2
        Inherits IMenu
        Function CreateMainToolStrip() As ToolStripItem()
    End Interface

    Public Interface IControlMonitor
        Inherits IPlugin
        ReadOnly Property MonitorNumber As Integer
        ReadOnly Property MonitorName As String
    End Interface

    ''' <summary>
    ''' A console command of a plug-in; ProcessCommand returns the text shown in the console.
    ''' </summary>
    Public Interface IControlCommand
        Inherits IPlugin
        ReadOnly Property CommandNumber As Integer
        Function ProcessCommand(command As String, computerId As Integer, commandId As Integer, parameter1 As String, parameter2 As String, parameter3 As String, parameter4 As String, window As Form) As String
    End Interface

    Public Interface IControlAlert
        Inherits IPlugin
        ReadOnly Property AlertNumber As Integer
        ReadOnly Property AlertName As String
    End Interface

    ''' <summary>
    ''' A script function a plug-in offers (name, id and its five parameters).
    ''' </summary>
    Public Interface IFunction
        Inherits IPlugin
        ReadOnly Property FunctionGUID As String
        ReadOnly Property FunctionName As String
        Function GetParameterNames() As String()
        Function GetParameterDescriptions() As String()
    End Interface

    ''' <summary>
    ''' A section of the antivirus policy screen.
    ''' </summary>
    Public Interface IAvSection
        Function GetUserControl() As UserControl
        Function GetTitle() As String
        Function GetDescription() As String
        Function GetActive() As Boolean
        Sub SetActive(active As Boolean)
        Function IsDataValid() As Boolean
    End Interface

    Public Interface IAvTemplate
        Property TemplateId As Integer
        ''' <summary>The icon of the antivirus solution.</summary>
        ReadOnly Property AvImage As System.Drawing.Image
        ''' <summary>The display name of the antivirus solution.</summary>
        ReadOnly Property Description As String
        Function GetSections() As IEnumerable(Of IAvSection)
        Function GetTreeNodes() As TreeNode
        Property TemplateName As String
        Sub Save()
    End Interface

    Public Interface IAvPlugin
        Inherits IPlugin
        Function GetPolicyTemplate(templateId As Integer) As IAvTemplate
        Function GetComputerMeldedPolicy(computerId As Integer) As IAvTemplate
    End Interface

    Public Interface IRemoteSchedule
        ReadOnly Property ScheduleGuid As String
        ReadOnly Property ScheduleName As String
    End Interface

    Public Interface ISvcCommand
        Inherits IPlugin
        ReadOnly Property CommandNumber As Integer
    End Interface

    ''' <summary>
    ''' The rights a plug-in defines (number, name) for the user class screen.
    ''' </summary>
    Public Interface ICustomPermissions
        ReadOnly Property GUID As Guid
        ReadOnly Property Permissions As Dictionary(Of Integer, String)
    End Interface

    Public Interface IPlugInUrlHandler
        Inherits IPlugin
        ReadOnly Property Keyword As String
        Sub UrlLaunched(parameters As String())
        ' URL handlers end with Decommission (IPlugin's own end is spelt Decommision)
        Sub Decommission()
    End Interface

    ''' <summary>
    ''' What every plug-in part has: its name, the start with the host and the end.
    ''' </summary>
    Public Interface IPlugin
        ReadOnly Property Name As String
        Sub Initialize(host As IControlCenter6)
        Sub Decommision()
    End Interface

    Public Interface ITimer
        Inherits IPlugin
    End Interface

    Public Interface ITime
        Inherits IPlugin
    End Interface

    Public Interface IReport
        Inherits IPlugin
        ''' <summary>
        ''' Opens the report and returns its window.
        ''' </summary>
        Function ViewReport(reportName As String, selectionFormula As String, parameters As String, title As String, Optional options As String = "") As System.Windows.Forms.Form
    End Interface

    Public Interface IExport
        Inherits IPlugin
    End Interface

    Public Interface ISpellCheck
        Inherits IPlugin
    End Interface

    Public Interface IBackupPlugin
        Inherits IPlugin
        ReadOnly Property SolutionName As String
    End Interface

    Public Interface IJobEngine
        ReadOnly Property EngineNumber As Integer
    End Interface

    Public Interface IGather
        ReadOnly Property ConfigurationNumber As Integer
    End Interface

    Public Interface IGatherProcess
        ReadOnly Property ConfigurationNumber As Integer
    End Interface

    Public Interface IConfig
        ReadOnly Property ConfigurationNumber As Integer
    End Interface

    Public Interface IConfigProcess
        ReadOnly Property ConfigurationNumber As Integer
    End Interface

    Public Interface IAlert
        ReadOnly Property AlertNumber As Integer
    End Interface

    ''' <summary>
    ''' A time entry (timeslips).
    ''' </summary>
    Public Class TimeInfo
        Public Property ID As Integer
        Public Property TicketID As Integer
        Public Property ClientID As Integer
        Public Property Category As Integer
        Public Property Hours As Integer
        Public Property Minutes As Integer
        Public Property Billed As Boolean
        Public Property Notes As String = ""
        Public Property WorkDate As Date
    End Class
End Namespace

Namespace EvvaLin.Interfaces.Analytics.Automate
    Public NotInheritable Class Audit
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Audit action ids of window events (17 = a window was opened, as AuditActions.OpenWindow).
        ''' </summary>
        Public Enum auditEvent
            Opened = 17
        End Enum
    End Class
End Namespace
