' Defines the mapped entity classes for a managed computer, its collected SNMP values and its role
' assignments, driven by data-annotation attributes (Key, Table, Column, ForeignKey, NotMapped).
' Computer stores raw columns and adds computed, unmapped properties on top of them. The
' pipe-delimited Permissions string is split once, cached and read by position. The flags bits
' choose the check-in interval, and IdleTime picks a user state. DateTime setters tag incoming
' values as Local. The two smaller classes use two-column composite keys, and the role row links
' back to a Computer and a RoleDefinition.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Models
    ''' <summary>
    ''' One row per managed computer; plain auto-properties map to columns, while members marked
    ''' NotMapped are recalculated on every read from the stored values.
    ''' </summary>
    Public Class Computer
        <Key()>
        Public Property ComputerID As Integer
        Public Property ClientID As Integer
        Public Property LocationID As Integer
        Public Property Name As String
        Public Property Domain As String
        Public Property Username As String
        Public Property PCDate As String
        Public Property TimeZone As Integer
        Public Property OS As String
        Public Property WinDir As String
        Public Property Version As String
        Public Property BiosName As String
        Public Property BiosVer As String
        Public Property BiosMFG As String
        Public Property BiosFlash As String
        Public Property USB As String
        Public Property Tape As String
        Public Property Sound As String
        Public Property SCSI As String
        Public Property Serial As String
        Public Property Parallel As String
        Public Property IRQ As String
        Public Property DMA As String
        Public Property Address As String
        Public Property Ports As String
        Public Property Comment As String
        Public Property Permissions As String
        ''' <summary>
        ''' Splits Permissions on the pipe character on first access and keeps the array; nothing
        ''' clears the cache, so later changes to Permissions on the same instance are not seen by
        ''' the positional readers below.
        ''' </summary>
        Private ReadOnly Property PermissionsArray As String()
            Get
                If _permissionsArray Is Nothing Then
                    ' Split keeps empty entries, so "3|1||2" gives four elements with an empty
                    ' third; the readers below rely on this fixed positional layout.
                    _permissionsArray = Permissions.Split("|"c)
                End If
                Return _permissionsArray
            End Get
        End Property
        ' ReSharper disable once InconsistentNaming
        Private _permissionsArray As String() = Nothing

        <NotMapped()>
        Public ReadOnly Property RunningCommandsCount() As Integer
            Get
                Dim result As Integer
                ' Reads position 0; a missing element or text that does not parse as an integer
                ' (such as "" or "x") yields 0 instead of throwing.
                If PermissionsArray.Count >= 1 AndAlso Integer.TryParse(PermissionsArray(0), result) Then
                    Return result
                End If
                Return 0
            End Get
        End Property

        <NotMapped()>
        Public ReadOnly Property PendingCommandsCount() As Integer
            Get
                Dim result As Integer
                ' Position 1, with the same fallback to 0; for "3|1|0" this returns 1.
                If PermissionsArray.Count >= 2 AndAlso Integer.TryParse(PermissionsArray(1), result) Then
                    Return result
                End If
                Return 0
            End Get
        End Property

        <NotMapped()>
        Public ReadOnly Property RemoteMonitorsRunningCount() As Integer
            Get
                Dim result As Integer
                ' Position 2; at least three elements are needed, otherwise 0 is returned.
                If PermissionsArray.Length >= 3 AndAlso Integer.TryParse(PermissionsArray(2), result) Then
                    Return result
                End If
                Return 0
            End Get
        End Property

        <NotMapped()>
        Public ReadOnly Property ProbeScannerPosition() As String
            Get
                ' Position 3 is returned as raw text without parsing, and String.Empty comes back
                ' when the string has fewer than four parts.
                If PermissionsArray.Length >= 4 Then
                    Return PermissionsArray(3)
                End If
                Return String.Empty
            End Get
        End Property

        <NotMapped()>
        Public ReadOnly Property ServiceRunningTime() As String
            Get
                ' Position 4, also returned unparsed; "3|1|0|2|01:20" gives "01:20".
                If PermissionsArray.Length >= 5 Then
                    Return PermissionsArray(4)
                End If
                Return String.Empty
            End Get
        End Property

        <NotMapped()>
        Public ReadOnly Property ActiveThreadsCount() As Integer
            Get
                Dim result As Integer
                ' Position 5, parsed like the counts above; with five or fewer elements the result
                ' is 0.
                If PermissionsArray.Length >= 6 AndAlso Integer.TryParse(PermissionsArray(5), result) Then
                    Return result
                End If
                Return 0
            End Get
        End Property

        <NotMapped()>
        Public ReadOnly Property UserState() As String
            Get
                ' IdleTime is treated as a three-way signal: a negative value means no user
                ' session, zero means input right now, and any positive value means idle, so -1
                ' gives "Logged Out" and 45 gives "Idle".
                If IdleTime < 0 Then
                    Return "Logged Out"
                End If

                If IdleTime = 0 Then
                    Return "Active"
                End If

                Return "Idle"
            End Get
        End Property

        Public Property ServiceVersion As String
        Private _lastContact As DateTime

        Public Property LastContact As DateTime
            Get
                Return _lastContact
            End Get
            Set(value As DateTime)
                ' SpecifyKind only relabels the Kind and leaves the ticks unchanged, so a stored
                ' time is read as local wall-clock time rather than being converted; the three
                ' other date properties below follow the same rule.
                _lastContact = DateTime.SpecifyKind(value, DateTimeKind.Local)
            End Set
        End Property

        Public Property Password As String
        Public Property Memory As String
        Public Property Video As String
        Public Property Processors As String
        Public Property Nic As String
        Public Property DNSInfo As String

        Private _lastInventory As DateTime

        Public Property LastInventory() As DateTime
            Get
                Return _lastInventory
            End Get
            Set(ByVal value As DateTime)
                ' Same Local relabelling as LastContact, without any conversion.
                _lastInventory = DateTime.SpecifyKind(value, DateTimeKind.Local)
            End Set
        End Property

        Public Property CPUUsage As Integer
        Public Property TotalMemory As Integer
        Public Property MemoryAvail As Integer
        Public Property LocalAddress As String
        Public Property RouterAddress As String
        Public Property flags As Integer
        Public Property Modems As String
        Public Property DistributedApps As String
        Public Property Shares As String
        Public Property BrowseList As String
        Public Property VirusScanner As String
        Public Property VirusDefs As String
        Public Property VirusAP As Integer
        Public Property WindowsUpdate As String
        Public Property AssetTag As String
        Public Property UserAccounts As String
        Public Property Licenses As String
        Public Property LicensesInUse As String
        Public Property ContactID As Integer
        Public Property UpTime As Long
        Public Property DataIn As Long
        Public Property DataOut As Long
        Public Property UPS As String
        Public Property Tweaks As String
        Public Property tempfiles As Long

        Private _assetdate As DateTime

        Public Property Assetdate As DateTime
            Get
                Return _assetdate
            End Get
            Set(ByVal value As DateTime)
                ' Same Local relabelling, applied on every assignment including loads.
                _assetdate = DateTime.SpecifyKind(value, DateTimeKind.Local)
            End Set
        End Property

        Public Property MAC As String

        Private _dateAdded As DateTime

        Public Property DateAdded() As DateTime
            Get
                Return _dateAdded
            End Get
            Set(ByVal value As DateTime)
                ' Same Local relabelling as the other date setters.
                _dateAdded = DateTime.SpecifyKind(value, DateTimeKind.Local)
            End Set
        End Property

        Public Property bandwidth As Integer
        Public Property LastUsername As String
        Public Property ScoreCPU As Decimal
        Public Property ScoreD3D As Decimal
        Public Property ScoreDisk As Decimal
        Public Property ScoreGraphics As Decimal
        Public Property ScoreMemory As Decimal
        Public Property PowerProfiles As String
        Public Property CurrentPwrProfile As String
        Public Property SNMPCommunity As String
        Public Property FeatureFlags As Integer
        Public Property Tracker As String
        Public Property SNMPSysInfo As String
        Public Property CollectionTemplate As Integer
        Public Property DefaultRedirector As Integer
        Public Property ManagementPort As Integer
        Public Property ManagementIP As String
        ''' <summary>
        ''' Drives UserState, where the sign and zero of this value matter, not its size.
        ''' </summary>
        Public Property IdleTime As Integer
        ''' <summary>
        ''' Navigation collection; Overridable lets the mapping layer substitute a proxy for lazy
        ''' loading.
        ''' </summary>
        Public Overridable Property Contacts As ICollection(Of Contact)

        <NotMapped()>
        Public ReadOnly Property NextCheckin As DateTime
            Get
                Dim timer As Integer

                ' Fast talk is tested first, so it wins even when the master or probe bits are
                ' also set: flags 17 (1+16) gives 5 seconds, 144 (16+128) gives 30, and 0 gives
                ' 300.
                If InFastTalk Then
                    timer = 5
                    '/* FASTTALK_BIT = 1 */
                ElseIf (flags And MASTER_BIT) = MASTER_BIT OrElse (flags And PROBE_BIT) = PROBE_BIT Then
                    '/* MASTER_BIT   = 16 */
                    '/* PROBE_BIT = 128 */
                    timer = 30
                Else
                    timer = 300
                End If

                ' The predicted check-in is LastContact plus the chosen interval, so it keeps
                ' LastContact's Local kind; a contact at 10:00:00 with flags 0 gives 10:05:00.
                Return LastContact.AddSeconds(timer)
            End Get
        End Property

        <NotMapped()>
        Public ReadOnly Property InFastTalk As Boolean
            Get
                ' Masks out a single bit, so the other bits in flags do not affect the result.
                Return (flags And FASTTALK_BIT) = FASTTALK_BIT
            End Get
        End Property

        'Computer is currently in fasttalk (3 attempts to wakeup)
        Private Const FASTTALK_BIT As Integer = 1

        '/* This computer / probe has Master Service running        */
        Private Const MASTER_BIT As Integer = 16
        '/* This computer / probe has Probe Service running         */
        Private Const PROBE_BIT As Integer = 128

        ''' <summary>
        ''' Ties the Client navigation to the ClientID column rather than to a conventionally named
        ''' key.
        ''' </summary>
        <ForeignKey("ClientID")>
        Public Overridable Property Client As Client

        <ForeignKey("LocationID")>
        Public Overridable Property Location As Location

        ''' <summary>
        ''' ContactID is the single-contact link, separate from the Contacts collection declared
        ''' above.
        ''' </summary>
        <ForeignKey("ContactID")>
        Public Overridable Property Contact As Contact
        Public Overridable Property Drives As ICollection(Of Drive)
        Public Overridable Property Commands As ICollection(Of Command)
        Public Overridable Property Software As ICollection(Of Software)
        Public Overridable Property Monitors As ICollection(Of Monitor)
        Public Overridable Property Alerts As ICollection(Of Alert)
        Public Overridable Property Hotfixes As ICollection(Of Hotfix)
    End Class

    ''' <summary>
    ''' Holds one row per computer and SNMP OID, keyed by ComputerId plus OIDKey, with the latest
    ''' value and running statistics (average, count, min, max, last) kept alongside it.
    ''' </summary>
    <Table("computercollectedsnmp")>
    Public Class ComputerCollectedSnmp
        ''' <summary>
        ''' Column Order fixes the position of each part in the composite key, and the two-part key
        ''' needs this to resolve its column order.
        ''' </summary>
        <Key>
        <Column(Order:=0)>
        Public Property ComputerId As Integer

        <Key>
        <Column(Order:=1)>
        Public Property OIDKey As String

        Public Property OIDName As String
        Public Property CollectedValue As String
        Public Property LastUpdate As DateTime
        Public Property ValueAverage As Double
        Public Property ValueCount As Integer
        Public Property ValueMin As Double
        Public Property ValueMax As Double
        Public Property ValueLast As Double
        Public Property InterpretAs As Integer
    End Class

    ''' <summary>
    ''' A join entity between computers and role definitions that also carries its own data (keys,
    ''' detection state, type), so it is modelled as a class rather than a plain many-to-many link.
    ''' </summary>
    <Table("ComputerRoleDefinitions")>
    Public Class ComputerRoleDefinition

        ''' <summary>
        ''' ComputerId comes first in the composite key, and RoleDefinitionId is second.
        ''' </summary>
        <Key>
        <Column(Order:=0)>
        Public Property ComputerId() As Integer

        <Key>
        <Column(Order:=1)>
        Public Property RoleDefinitionId() As Integer

        Public Property SerialKey() As String
        Public Property ProductKey() As String
        Public Property CurrentlyDetected() As Boolean
        Public Property [Type]() As Integer

        ''' <summary>
        ''' Both navigations reuse the key columns as their foreign keys, so a row cannot point to a
        ''' computer or role other than the one in its own key.
        ''' </summary>
        <ForeignKey("ComputerId")>
        Public Overridable Property Computer() As Computer

        <ForeignKey("RoleDefinitionId")>
        Public Overridable Property RoleDefinition() As RoleDefinition
    End Class
End Namespace
