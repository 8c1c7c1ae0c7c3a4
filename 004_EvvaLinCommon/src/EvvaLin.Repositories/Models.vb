Imports EvvaLin.Repositories.Common

Namespace EvvaLin.Repositories.Common
    ''' <summary>
    ''' The entities of the product server's REST API (JSON objects of its resources). Each
    ''' entity has its id as text (Id); references to other entities come as nested objects.
    ''' </summary>
    Public MustInherit Class BaseModel
    End Class
End Namespace

Namespace EvvaLin.Models
    Public Class Client
        Inherits BaseModel
        Public Property Id As String
        Public Property Name As String
        Public Property ClientID As Integer
    End Class

    Public Class Location
        Inherits BaseModel
        Public Property Id As String
        Public Property Name As String
        Public Property ClientID As Integer
        Public Property LocationID As Integer
        Public Property Client As Client
    End Class

    Public Class Computer
        Inherits BaseModel
        Public Property Id As String
        Public Property ComputerName As String
        Public Property FriendlyName As String
        ''' <summary>How long the agent's computer has been up, in minutes (computers.UpTime).</summary>
        Public Property SystemUptime As Long?
        Public Property Client As Client
        Public Property Location As Location
        Public Property Status As String
        Public Property OS As String
        Public Property Version As String
        Public Property OperatingSystemName As String
        Public Property MAC As String
        Public Property LocalAddress As String
        Public Property LocalIPAddress As String
        Public Property RouterAddress As String
        Public Property ManagementIP As String
        Public Property ManagementPort As Nullable(Of Integer)
        Public Property DNSInfo As String
        Public Property BrowseList As String
        Public Property NetworkNeighborhoodName As String
        Public Property PowerProfiles As String
        Public Property CurrentPwrProfile As String
        Public Property TimeZone As Nullable(Of Integer)
        Public Property ServiceVersion As String
        Public Property BiosVer As String
        Public Property BiosName As String
        Public Property BiosFlash As String
        Public Property BiosMFG As String
        Public Property PCDate As String
        Public Property WinDir As String
        Public Property Shares As String
        Public Property Ports As String
        Public Property UserAccounts As String
        Public Property Parallel As String
        Public Property IRQ As String
        Public Property DMA As String
        Public Property Address As String
        Public Property VirusScanner As String
        Public Property VirusDefs As String
        Public Property VirusAP As String
        Public Property Flags As Integer
        Public Property LastContact As Nullable(Of Date)
        Public Property IsNetworkProbe As Nullable(Of Boolean)
        Public Property IsMaintenanceModeEnabled As Nullable(Of Boolean)
        Public Property IsLockedDown As Nullable(Of Boolean)
        Public Property IsHeartbeatEnabled As Nullable(Of Boolean)
        Public Property IsMaster As Nullable(Of Boolean)
        Public Property IsSystemAccount As Nullable(Of Boolean)
        Public Property IsFasTalk As Nullable(Of Boolean)
        Public Property IsRebootNeeded As Nullable(Of Boolean)
        Public Property IsTunnelSupported As Nullable(Of Boolean)
        Public Property IsVirtualMachine As Nullable(Of Boolean)
        Public Property IsVirtualHost As Nullable(Of Boolean)
        Public Property HasIntelVPRO As Nullable(Of Boolean)
        Public Property HasIntelAMT As Nullable(Of Boolean)
        Public Property HasHPiLO As Nullable(Of Boolean)
        Public Property RunningCommandsCount As Nullable(Of Integer)
        Public Property PendingCommandsCount As Nullable(Of Integer)
        Public Property RemoteMonitorsRunningCount As Nullable(Of Integer)
        Public Property ProbeScannerPosition As Nullable(Of Integer)
        Public Property ActiveThreadsCount As Nullable(Of Integer)
        Public Property ServiceRunningTime As Nullable(Of Long)
    End Class

    Public Class NetworkDevice
        Inherits BaseModel
        Public Property Id As String
        Public Property Name As String
        Public Property MACAddress As String
        Public Property LocalIPAddress As String
        Public Property Client As Client
        Public Property Location As Location
    End Class

    Public Class Contact
        Inherits BaseModel
        Public Property Id As String
        Public Property FirstName As String
        Public Property LastName As String
        Public Property Client As Client
        Public Property Location As Location
        Public Property Computers As List(Of Computer)
        Public Property AssociatedComputers As List(Of Computer)
    End Class

    Public Class RetiredAsset
        Inherits BaseModel
        Public Property Id As String
        Public Property ComputerId As String
        Public Property ComputerName As String
        Public Property AssetDate As Nullable(Of Date)
        Public Property AssetTag As String
        Public Property Comment As String
        Public Property GatewayIPAddress As String
        Public Property LocalIPAddress As String
        Public Property OperatingSystemName As String
        Public Property OperatingSystemVersion As String
        Public Property RetireComment As String
        Public Property RetiredDate As Nullable(Of Date)
        Public Property Client As Client
        Public Property Location As Location
    End Class

    ''' <summary>
    ''' A group as it appears inside another entity (its id and name only).
    ''' </summary>
    Public Class GroupPartial
        Inherits BaseModel
        Public Property Id As String
        Public Property Name As String
        ''' <summary>The group above this one (none for a top group).</summary>
        Public Property ParentId As Integer?
    End Class

    Public Class Group
        Inherits GroupPartial
        ''' <summary>
        ''' The kind of group (a GroupType value); none when the server did not say.
        ''' </summary>
        Public Property TypeId As Integer?
        ''' <summary>The groups above this one, the top first.</summary>
        Public Property Parents As List(Of GroupPartial)
        Public Property ComputersAutoJoinSearch As Search
        Public Property Computers As List(Of Computer)
        Public Property NetworkDevices As List(Of NetworkDevice)
        Public Property Contacts As List(Of Contact)
        Public Property ParentId As String

        ''' <summary>
        ''' The kinds of group: the mastergroups GroupType values, and System for the groups the
        ''' product itself keeps (mastergroups.Master set), which only users with system access see.
        ''' </summary>
        Public Enum GroupType
            Original = 0
            Permissions = 1
            Exclusions = 2
            Patching = 3
            Organizational = 4
            Monitoring = 5
            Automation = 6
            Template = 7
            System = 8
        End Enum
    End Class

    Public Class GroupComputer
        Inherits BaseModel
        Public Property ComputerId As String
        Public Property GroupId As String
    End Class

    Public Class GroupContact
        Inherits BaseModel
        Public Property ContactId As String
        Public Property GroupId As String
    End Class

    Public Class GroupNetworkDevice
        Inherits BaseModel
        Public Property DeviceId As String
        Public Property GroupId As String
    End Class

    Public Class User
        Inherits BaseModel
        Public Property Id As String
        Public Property Email As String
        Public Property Name As String
        Public Property Folder As UserFolder
    End Class

    Public Class UserFolder
        Inherits BaseModel
        Public Property Id As String
        Public Property Name As String
    End Class

    Public Class UserSetting
        Inherits BaseModel
        Public Property Id As String
        Public Property UserId As Integer
        Public Property SettingName As String
        Public Property SettingValue As String
    End Class

    Public Class Script
        Inherits BaseModel
        Public Property Id As String
        ' What the script is for and how it is shared; not known when the server left them out.
        Public Property IsComputerScript As Boolean?
        Public Property IsNetworkDeviceScript As Boolean?
        Public Property IsMobileDeviceScript As Boolean?
        Public Property IsLocationScript As Boolean?
        Public Property IsContactScript As Boolean?
        Public Property IsFunctionScript As Boolean?
        Public Property IsSystemScript As Boolean?
        Public Property IsMaintenanceScript As Boolean?
        Public Property IsPublicSharable As Boolean?
        Public Property IsOffline As Boolean?
        ''' <summary>
        ''' The user classes that may run the script (lt_scripts.Permission, a list such as "1,5,";
        ''' empty: everyone).
        ''' </summary>
        <Newtonsoft.Json.JsonConverter(GetType(IntegerListConverter))>
        Public Property Permission As New List(Of Integer)
        Public Property Name As String
        ''' <summary>
        ''' The user classes that may edit the script (lt_scripts.EditPermission, a list such as
        ''' "1,5,"; "0" stands for none).
        ''' </summary>
        <Newtonsoft.Json.JsonConverter(GetType(IntegerListConverter))>
        Public Property EditPermission As New List(Of Integer)
        Public Property Folder As ScriptFolder
    End Class

    Public Class ScriptFolder
        Inherits BaseModel
        Public Property Id As String
        Public Property Name As String
        Public Property ParentId As String
    End Class

    Public Class DataView
        Inherits BaseModel
        Public Property Id As String
        ''' <summary>The folder the data view is filed in (none: not in a folder).</summary>
        Public Property FolderId As Integer?
        Public Property ParentID As String
        Public Property Name As String
    End Class

    Public Class DataViewFolder
        Inherits BaseModel
        Public Property Id As String
        Public Property Name As String
    End Class

    Public Class Search
        Inherits BaseModel
        Public Property Id As String
        Public Property Name As String
        ''' <summary>
        ''' What the search returns (a SearchType value: the sensorchecks QueryType).
        ''' </summary>
        Public Property SearchType As Integer?
        ''' <summary>
        ''' Whether the search can't be changed (renamed, deleted); not known when the server
        ''' didn't say.
        ''' </summary>
        Public Property IsReadOnly As Boolean?
        Public Property SearchFolder As SearchFolder
    End Class

    ''' <summary>
    ''' An alert action (alert template) of the server.
    ''' </summary>
    Public Class AlertAction
        Inherits BaseModel
        Public Property Id As Integer
        Public Property Name As String
    End Class

    ''' <summary>
    ''' A list of integers that the server may send as a JSON array or as the comma separated
    ''' text of its column ("1,5,"); written back as an array.
    ''' </summary>
    Public Class IntegerListConverter
        Inherits Newtonsoft.Json.JsonConverter

        Public Overrides Function CanConvert(objectType As Type) As Boolean
            Return GetType(IEnumerable(Of Integer)).IsAssignableFrom(objectType)
        End Function

        Public Overrides Function ReadJson(reader As Newtonsoft.Json.JsonReader, objectType As Type, existingValue As Object, serializer As Newtonsoft.Json.JsonSerializer) As Object
            Dim result As New List(Of Integer)
            Dim token = Newtonsoft.Json.Linq.JToken.Load(reader)
            Dim parts As IEnumerable(Of String)
            If token.Type = Newtonsoft.Json.Linq.JTokenType.Array Then
                parts = token.Select(Function(t) t.ToString())
            ElseIf token.Type = Newtonsoft.Json.Linq.JTokenType.Null Then
                parts = {}
            Else
                parts = token.ToString().Split(","c)
            End If
            For Each part In parts
                Dim value As Integer
                If Integer.TryParse(part.Trim(), value) AndAlso value <> 0 Then result.Add(value)
            Next
            Return result
        End Function

        Public Overrides Sub WriteJson(writer As Newtonsoft.Json.JsonWriter, value As Object, serializer As Newtonsoft.Json.JsonSerializer)
            serializer.Serialize(writer, If(value, New List(Of Integer)))
        End Sub
    End Class

    Public Class SearchFolder
        Inherits BaseModel
        Public Property Id As String
        Public Property Name As String
    End Class

    Public Class RemoteAgentSchedule
        Inherits BaseModel
        Public Property Id As String
        Public Property Name As String
    End Class

    Public Class RemoteAgentTemplate
        Inherits BaseModel
        Public Property Id As String
        Public Property Name As String
    End Class

    Public Class FeatureFlag
        Inherits BaseModel
        Public Property Id As String
        Public Property Name As String
        Public Property IsEnabled As Boolean
    End Class

    Public Class UserClass
        Inherits BaseModel
        Public Property Id As String
        Public Property Name As String
    End Class

    Public Class UserFavorite
        Inherits BaseModel
        Public Property Id As String
        Public Property Name As String
    End Class

    Public Class TicketComment
        Inherits BaseModel
        Public Property Id As String
    End Class

    Public Class MaintenanceWindow
        Inherits BaseModel
        Public Property Id As String
    End Class

    Public Class Link
        Inherits BaseModel
        Public Property Id As String
        Public Property Name As String
        Public Property Url As String
    End Class
    Public Class RepositoryPatchOperation
        Public Property PatchType As EvvaLin.Repositories.RepositoryPatchOperationType
        Public Property Path As String
        Public Property Value As Object
    End Class

    ''' <summary>
    ''' A JSON patch: the operations applied in order to one entity.
    ''' </summary>
    Public Class RepositoryPatchOptions
        Public Property Operations As New List(Of RepositoryPatchOperation)
    End Class
End Namespace

Namespace EvvaLin.Models.TemporaryApiContracts.WebExtensions
    Public Class ExtensionClaim
        Public Property Id As String
        Public Property Name As String
        Public Property Description As String
        Public Property ExtensionClaimTypeId As Integer
        Public Property IsAssigned As Boolean
        Public Property IsDefaultClaim As Boolean

        Private _displayName As String

        ''' <summary>
        ''' The text the claim is shown with; its name when the server gave none.
        ''' </summary>
        Public Property DisplayName As String
            Get
                Return If(String.IsNullOrEmpty(_displayName), Name, _displayName)
            End Get
            Set(value As String)
                _displayName = value
            End Set
        End Property
    End Class

    Public Class UserClassWebExtension
        Public Property WebExtensionId As String
        Public Property ExtensionClaimList As New List(Of ExtensionClaim)
    End Class

    Public Class UserClassClaimsListing
        Public Property UserClassId As Integer
        Public Property UserClassWebExtensionList As New List(Of UserClassWebExtension)
    End Class

    Public Class AssignedWebExtension
        Public Property WebExtensionId As String
        ''' <summary>The claim types (ExtensionClaimTypeId) the user class holds.</summary>
        Public Property AssignedClaimIdList As New List(Of Integer)
    End Class

    Public Class UserClassWebExtensionRequest
        Public Property AssignedExtensionList As New List(Of AssignedWebExtension)
    End Class

    Public Class UserAvatar
        Public Property Id As String
        Public Property UserId As Integer
        Public Property FileData As Byte()
    End Class
End Namespace

Namespace EvvaLin.Models
    ''' <summary>
    ''' An audit entry of the REST API (a command's target when it audits).
    ''' </summary>
    Public Class AuditAction
        Inherits EvvaLin.Repositories.Common.BaseModel
        Public Property Id As Integer?
        Public Property Name As String
    End Class
End Namespace

Namespace EvvaLin.Models.Common.ManagedEnums
    ''' <summary>
    ''' What a search (sensorchecks row) returns: the QueryType values of its row.
    ''' </summary>
    Public Enum SearchType
        All = 0
        Computers = 4
        NetDevices = 20
        Contacts = 21
    End Enum
End Namespace
