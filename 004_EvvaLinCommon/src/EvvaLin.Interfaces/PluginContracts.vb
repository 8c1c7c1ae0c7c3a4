Namespace EvvaLin.Interfaces
    ''' <summary>
    ''' Marker interfaces the plug-in host also offers (no members of their own).
    ''' </summary>
    Public Interface ICoreFunctionality2
    End Interface

    Public Interface IServiceFactory
    End Interface

    Public Enum AuditActionLevel
        Low = 0
        Medium = 1
        High = 2
    End Enum

    ''' <summary>
    ''' Kinds of ids a plug-in asks the host about (GetID, QueueScript); the e-names are the newer
    ''' names of the same kinds.
    ''' </summary>
    Public Enum IDDataTypes
        ComputerID = 1
        eComputer = 1
        ClientID = 2
        eClient = 2
        LocationID = 3
        eLocation = 3
        SensorID = 4
        eSensor = 4
        GroupID = 5
        eGroup = 5
        ContactID = 6
        eContact = 6
        CustomCmdID = 7
        eCustomCommand = 7
        ScheduleID = 8
        eSchedule = 8
        ScriptID = 9
        eScript = 9
        TemplateID = 10
        eTemplate = 10
        TicketID = 11
        eTicket = 11
        UpdateID = 12
        eApp = 12
        UserID = 13
        eUser = 13
        ComputerExtraField = 14
        eComputerEF = 14
        ContactExtraField = 15
        eContactEF = 15
        ClientExtraField = 16
        ScriptExtraField = 17
        UserExtraField = 18
        LocationExtraField = 19
        eLocationEF = 19
        eTicketEF = 20
        eOpportunityEF = 21
        eProjectEF = 22
    End Enum

    Public Enum ReplacementVariableIdType
        Computer = 1
        Client = 2
        Location = 3
        Contact = 4
        Ticket = 5
        NetworkDevice = 6
        Mobile = 7
    End Enum

    ''' <summary>
    ''' A property of the properties table, read or written by a plug-in.
    ''' </summary>
    Public Structure EvvaLinProperty
        Public Name As String
        Public Value As String
    End Structure

    ''' <summary>
    ''' A counter of a script on a computer (scriptstats).
    ''' </summary>
    Public Structure EvvaLinStat
        Public ComputerID As Integer
        Public Name As String
        Public Count As Integer
    End Structure

    ''' <summary>
    ''' A state variable of a script on a computer (scriptstate).
    ''' </summary>
    Public Structure EvvaLinState
        Public ComputerID As Integer
        Public ScriptID As Integer
        Public Name As String
        Public Value As String
    End Structure

    ''' <summary>
    ''' One extra data field value, found by ID, Guid or Name.
    ''' </summary>
    Public Class EvvaLinExtraData
        Public Sub New()
        End Sub

        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public Property ID As Integer
        Public Property Name As String = ""
        Public Property Guid As String = ""
        Public Property Value As String = ""
    End Class

    Public Class ClientInfo
        Public Property ClientID As Integer
        Public Property Name As String
        Public Property FirstName As String
        Public Property LastName As String
        Public Property Company As String
        Public Property Address1 As String
        Public Property Address2 As String
        Public Property City As String
        Public Property State As String
        Public Property Zipcode As String
        Public Property Country As String
        Public Property Phone As String
        Public Property Fax As String
        Public Property Comment As String
        Public Property SupportMins As Integer = -9999
        Public Property ExternalID As Integer = -9999
        Public Property Flags As Integer = -9999
        Public Property GUID As String
        Public Property Last_User As String
        Public Property Last_Date As Date
    End Class

    Public Class ContactInfo
        Public Property ContactID As Integer
        Public Property ClientID As Integer = -9999
        Public Property LocationID As Integer = -9999
        Public Property ClientName As String
        Public Property FirstName As String
        Public Property LastName As String
        Public Property Address1 As String
        Public Property Address2 As String
        Public Property City As String
        Public Property State As String
        Public Property Zipcode As String
        Public Property Phone As String
        Public Property Cell As String
        Public Property Fax As String
        Public Property Pager As String
        Public Property Email As String
        Public Property MSN As String
        Public Property AIM As String
        Public Property ICQ As String
        Public Property NetBiosName As String
        Public Property ExternalID As Integer = -9999
        Public Property GUID As String
        Public Property Last_User As String
        Public Property Last_Date As Date
    End Class

    Public Class UserInfo
        Public Property ID As Integer
        Public Property Name As String = ""
        Public Property Email As String = ""
        Public Property TicketRouter As Boolean
        Public Property Supervisor As Boolean
    End Class

    Public Class TicketInfo
        Public Property TicketID As Integer
        Public Property ClientID As Integer = -9999
        Public Property LocationID As Integer = -9999
        Public Property ComputerID As Integer = -9999
        Public Property UserID As Integer
        Public Property ProjectID As Integer = -9999
        Public Property Status As Integer = -9999
        Public Property Statusname As String
        Public Property Level As Integer = -9999
        Public Property Priority As Integer = -9999
        Public Property Category As Integer = -9999
        Public Property Subject As String
        Public Property RequestorEmail As String
        Public Property CCEmail As String
        Public Property TicketRequest As String
        Public Property GUID As String
        Public Property ExternalID As Integer = -9999
        Public Property DueDate As Date
        Public Property StartedDate As Date
        Public Property ContactDate As Date
        Public Property UpdateDate As Date
    End Class

    Public Class LocationInfo
        Public Property LocationID As Integer
        Public Property ClientID As Integer = -9999
        Public Property Name As String
        Public Property Address As String
        Public Property Address2 As String
        Public Property City As String
        Public Property State As String
        Public Property Zipcode As String
        Public Property Country As String
        Public Property Phone As String
        Public Property Fax As String
        Public Property ContactID As Integer = -9999
        Public Property PasswordID As Integer = -9999
        Public Property Comments As String
        Public Property Router As String
        Public Property RouterPort As Integer = -9999
        Public Property Last_User As String
        Public Property Last_Date As Date
    End Class

    ''' <summary>
    ''' A location with its two data fields.
    ''' </summary>
    Public Class LocationInfo2
        Inherits LocationInfo
        Public Property Data1 As Integer
        Public Property Data2 As Integer
    End Class

    Public Class ComputerInfo
        Public Property ComputerID As Integer
        Public Property ClientID As Integer = -9999
        Public Property LocationID As Integer = -9999
        Public Property ContactID As Integer = -9999
        Public Property Name As String
        Public Property AssetDate As Date
        Public Property AssetTag As String
        Public Property Comment As String
        Public Property LastContact As Date
        Public Property MAC As String
        Public Property OS As String
        Public Property Domain As String
        Public Property Username As String
        Public Property Windir As String
        Public Property BiosFlash As String
        Public Property Tools As String
        Public Property VirusScanner As String
        Public Property Flags As Integer = -9999
    End Class

    Public Class GroupInfo
        Public Property ID As Integer
        Public Property Master As Integer = -9999
        Public Property Name As String
        Public Property Notes As String
        Public Property SearchID As Integer = -9999
        Public Property TemplateID As Integer = -9999
    End Class

    Public Class DeviceInfo
        Public Property ID As Integer
        Public Property Name As String
        Public Property IP As String
        Public Property MAC As String
        Public Property OS As String
        Public Property Community As String
        Public Property DeviceType As Integer = -9999
        Public Property SNMP As Boolean?
        Public Property AssetDate As Date
    End Class

    ''' <summary>
    ''' The loaded plug-ins, as the host hands them to a plug-in.
    ''' </summary>
    Public Interface IPluginAccess
    End Interface

    Public Interface IPluginAcces
        Inherits IPluginAccess
        ReadOnly Property AvPlugins As System.Collections.ArrayList
        ReadOnly Property ClientPlugins As System.Collections.ArrayList
        ReadOnly Property TicketPlugins As System.Collections.ArrayList
        ReadOnly Property ContactPlugins As System.Collections.ArrayList
    End Interface

    Public Interface IPluginAcces2
        Inherits IPluginAcces
        ReadOnly Property Plugins As System.Collections.ArrayList
        ReadOnly Property BackupPlugins As System.Collections.ArrayList
        Sub Initialize()
    End Interface
End Namespace

Namespace EvvaLin.Interfaces
    ''' <summary>
    ''' A plug-in that sets the sign-in rules: it can refuse a session (CheckLogin True ends the
    ''' program), reject a new password (CheckPassword True = too simple) and hears of sign-outs.
    ''' </summary>
    Public Interface IPolicy
        Inherits IPlugin
        Function CheckLogin(user As UserInfo, password As String) As Boolean
        Function CheckPassword(user As UserInfo, password As String) As Boolean
        Sub ProcessLogout(user As UserInfo)
    End Interface
End Namespace
