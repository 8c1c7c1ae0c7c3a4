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
        ReadOnly Property Name As String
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
    End Interface

    ''' <summary>
    ''' A plug-in that keeps clients, contacts and tickets in step with another system (PSA).
    ''' </summary>
    Public Interface IClient
        Function GetClients() As System.Collections.ArrayList
        Sub UpdateLocation(location As LocationInfo)
    End Interface

    Public Interface IContact
        Sub UpdateContact(contact As ContactInfo)
    End Interface

    Public Interface ITicket
        Sub UpdateTicket(ticket As TicketInfo, timeMinutes As Integer, note As String, status As String, userId As Integer)
    End Interface

    ''' <summary>
    ''' A menu entry a plug-in adds; ShowMenu decides per target and user.
    ''' </summary>
    Public Interface ICustomMenu
        ReadOnly Property MenuText As String
        ReadOnly Property MenuGUID As String
        ReadOnly Property MenuLocation As MenuLocations
        Function ShowMenu(id As Integer, userPermissions As Long, userClasses As String) As Boolean
    End Interface

    Public Interface IMenu
    End Interface

    Public Interface IMenu2
        Inherits IMenu
        Function CreateMainToolStrip() As ToolStripItem()
    End Interface

    Public Interface IControlMonitor
        ReadOnly Property MonitorNumber As Integer
        ReadOnly Property MonitorName As String
    End Interface

    ''' <summary>
    ''' A console command of a plug-in; ProcessCommand returns the text shown in the console.
    ''' </summary>
    Public Interface IControlCommand
        Function ProcessCommand(command As String, computerId As Integer, commandId As Integer, parameter1 As String, parameter2 As String, parameter3 As String, parameter4 As String, window As Form) As String
    End Interface

    Public Interface IControlAlert
    End Interface

    ''' <summary>
    ''' A script function a plug-in offers (name, id and its five parameters).
    ''' </summary>
    Public Interface IFunction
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
        ReadOnly Property TemplateId As Integer
        Property TemplateName As String
        Sub Save()
    End Interface

    Public Interface IAvPlugin
    End Interface

    Public Interface IRemoteSchedule
        ReadOnly Property ScheduleGuid As String
        ReadOnly Property ScheduleName As String
    End Interface

    Public Interface ISvcCommand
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
        ReadOnly Property Keyword As String
    End Interface

    Public Interface IPlugin
    End Interface

    Public Interface ITimer
    End Interface

    Public Interface ITime
    End Interface

    Public Interface IReport
    End Interface

    Public Interface IExport
    End Interface

    Public Interface ISpellCheck
    End Interface

    Public Interface IBackupPlugin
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
