' Entity classes that map database tables through data annotations, so that an Entity
' Framework-style context can read and write them. Each class marks its key with Key. Where a
' table has a composite key, Column(Order) fixes the order of the key parts. ForeignKey attributes
' tie each Overridable navigation property to the scalar key columns that load it. The h_scripts
' class also shifts its two dates to local time as they are assigned, so values read back from it
' are always Local.
Imports System.ComponentModel.DataAnnotations

Namespace Models

    ''' <summary>
    ''' Rows are keyed on the pair (ID, ExtraFieldID), so one ID can hold one value per extra field.
    ''' Column Order is required whenever a class has more than one Key attribute.
    ''' </summary>
    <Table("ExtraFieldData")>
    Public Class ExtraFieldData

        ''' <summary>
        ''' Order 1 puts ID first in the composite key, so key lookups must pass ID before
        ''' ExtraFieldID.
        ''' </summary>
        <Key, Column(Order:=1)>
        Public Property ID As Integer

        <Key, Column(Order:=2)>
        Public Property ExtraFieldID As Integer

        Public Property Value As String

        ''' <summary>
        ''' ExtraFieldID is both part of the primary key and the link to ExtraField, so changing it
        ''' also changes which field the row belongs to.
        ''' </summary>
        <ForeignKey("ExtraFieldID")>
        Public Overridable Property ExtraField As ExtraField
    End Class

End Namespace

Namespace Models
    ''' <summary>
    ''' The Table attribute maps this class to the FileLibrary table even though the class has a
    ''' different name.
    ''' </summary>
    <Table("FileLibrary")>
    Public Class FileLibraryFile
        <Key>
        Public Property FileId As Integer
        Public Property Description As String
        Public Property FileName As String
        Public Property FileType As String
        ''' <summary>
        ''' The whole file content is stored as a byte array in the row, so loading an entity also
        ''' loads its data.
        ''' </summary>
        Public Property FileData As Byte()
    End Class

End Namespace

Namespace Models
    ''' <summary>
    ''' With no Table attribute, the table name comes from the class name by convention. The two
    ''' private fields back the normalising date setters.
    ''' </summary>
    Public Class h_scripts
        Private _startedDate As Date
        Private _historyDate As Date

        <Key>
        Public Property HisID As Integer

        Public Property ScriptID As Integer

        Public Property ComputerID As Integer

        Public Property StepID As Integer

        Public Property ScriptStatus As Integer

        Public Property Message As String

        Public Property HistoryDate As Date
            Get
                Return _historyDate
            End Get
            Set(value As Date)
                ' An Unspecified value is assumed to be local already: only its Kind is stamped
                ' and the clock time is not changed. A Utc value is converted instead. For
                ' example, 10:00 Utc in a UTC+2 zone is stored as 12:00 Local, while 10:00
                ' Unspecified is stored as 10:00 Local.
                If value.Kind = DateTimeKind.Unspecified Then
                    value = Date.SpecifyKind(value, DateTimeKind.Local)
                Else
                    value = value.ToLocalTime()
                End If
                _historyDate = value
            End Set
        End Property

        Public Property StartedDate As Date
            Get
                Return _startedDate
            End Get
            Set(value As Date)
                ' This setter follows the same rule as HistoryDate, so both dates always come back
                ' with Kind Local.
                If value.Kind = DateTimeKind.Unspecified Then
                    value = Date.SpecifyKind(value, DateTimeKind.Local)
                Else
                    value = value.ToLocalTime()
                End If
                _startedDate = value
            End Set
        End Property

        Public Property ClientID As Integer

        Public Property RunByUser As String

        Public Property FinishStatus As Integer

        ''' <summary>
        ''' The ForeignKey attribute links the navigation to ScriptID, which loads the LT_Script
        ''' that this history row belongs to.
        ''' </summary>
        <ForeignKey("ScriptID")>
        Public Overridable Property Script As LT_Script

    End Class
End Namespace

Namespace Models
    <Table("Hotfix")>
    Public Class Hotfix
        ''' <summary>
        ''' The key is ComputerID then HotFixID, giving one row per patch per computer. Only the
        ''' relative Order values matter, not whether they start at 0 or 1.
        ''' </summary>
        <Key, Column(Order:=0)>
        Public Property ComputerID As Integer

        <Key, Column(Order:=1)>
        Public Property HotFixID As String

        Public Property Installed As Integer

        Public Property Approved As Integer
        Public Property Pushed As Integer
        Public Property Last_Date As Date
        Public Property InstallDate As Date
        Public Property Failed As Integer

        Public Property Success As Integer
        Public Property QueuedDate As Date

        Public Property FinishedDate As Date

        Public Property CmdID As Integer

        Public Property InstallType As Integer

        Public Property OS As String

        ''' <summary>
        ''' The listed properties pair up with HotfixData's key in its Order sequence, HotFixID then
        ''' OS. Reordering either list breaks the match.
        ''' </summary>
        <ForeignKey("HotFixID, OS")>
        Public Overridable Property Data As HotfixData
        ''' <summary>
        ''' CmdID loads the Command that is associated with this patch row.
        ''' </summary>
        <ForeignKey("CmdID")>
        Public Overridable Property Command As Command
    End Class
End Namespace

Namespace Models
    <Table("Hotfixdata")>
    Public Class HotfixData
        ''' <summary>
        ''' A patch ID is unique only together with OS, so the same HotFixID can appear once for
        ''' each operating system.
        ''' </summary>
        <Key, Column(Order:=0)>
        Public Property HotFixID As String
        <Key, Column(Order:=1)>
        Public Property OS As String
        Public Property kbID As String
        Public Property Title As String
        Public Property Category As Integer
        Public Property DownloadURL As String
        Public Property FileName As String
        Public Property Switches As String
        Public Property Restart As Integer
        Public Property Date_Added As Date
        Public Property Description As String
        Public Property SupportURL As String
        Public Property Severity As String
        Public Property CategoryName As String
        Public Property PatchType As String
        Public Property Uninstall As Integer
        Public Property Ignore As Integer
        Public Property Discovered As Integer
        Public Property Missing As Integer
        Public Property EvvaLinApproved As Integer
        Public Property CommunityApproved As Integer
        Public Property UserApproved As Integer
    End Class
End Namespace

Namespace Models
    ''' <summary>
    ''' The Table attribute maps this class to the h_patching table, and HisId alone identifies each
    ''' row.
    ''' </summary>
    <Table("h_patching")>
    Public Class HotfixHistory
        <Key>
        Public Property HisId As Integer
        Public Property ComputerId As Integer
        Public Property CmdID As Integer
        Public Property QueuedDate As Date
        Public Property Result As String
        Public Property Success As Integer
        Public Property Patches As String
        Public Property FinishedDate As Date
        Public Property Install As Integer
        ''' <summary>
        ''' CmdID links each history entry to its Command.
        ''' </summary>
        <ForeignKey("CmdID")>
        Public Overridable Property Command As Command
    End Class
End Namespace

Namespace Models
    <Table("IgniteGuids")>
    Public Class IgniteGuid
        ''' <summary>
        ''' The key is kept as a string rather than a Guid type, so matching depends on the exact
        ''' text of the value.
        ''' </summary>
        <Key>
        Public Property GUID As String
        Public Property Type As Integer
    End Class
End Namespace

Namespace Models
    <Table("databasealertsignored")>
    Public Class IgnoredAlert
        <Key>
        Public Property AlertId As Integer
        ''' <summary>
        ''' Here ForeignKey names the navigation property, the reverse of the other classes. Column
        ''' maps MonitorId to the AgentId column, so queries written in code use MonitorId.
        ''' </summary>
        <ForeignKey("Monitor")>
        <Column("AgentId")>
        Public Property MonitorId As Integer
        Public Property ComputerId As Integer
        Public Property AlertTime As Date
        Public Property Result As String
        Public Property FieldName As String
        Public Overridable Property Monitor As Monitor
        ''' <summary>
        ''' The ComputerId column loads the related Computer.
        ''' </summary>
        <ForeignKey("ComputerId")>
        Public Overridable Property Computer As Computer
    End Class
End Namespace

Namespace Models
    ''' <summary>
    ''' InfoCategory has no Table attribute, so its table name follows the class name by convention.
    ''' </summary>
    Public Class InfoCategory
        <Key>
        Public Property Id As Integer
        Public Property CategoryName As String
        Public Property Related As Integer
        Public Property Keywords As String
        Public Property Description As String
        Public Property Image As String
        Public Property ListHide As Integer
    End Class
End Namespace

Namespace Models
    ''' <summary>
    ''' ComputerId is the only key, so each computer has at most one BIOS row.
    ''' </summary>
    <Table("inv_bios")>
    Public Class InventoryBios
        <Key>
        Public Property ComputerId As Integer
        Public Property BIOSVendor As String
        Public Property BIOSVersion As String
        Public Property BIOSDATE As String
        Public Property BIOSSize As Integer
        ''' <summary>
        ''' The three version fields are Decimal, so version text that is not a number cannot be
        ''' stored in them.
        ''' </summary>
        Public Property SYSBIOSVersion As Decimal
        Public Property EMBCTLVersion As Decimal
        Public Property SMBiosVersion As Decimal
        Public Property DMIVersion As Integer
        Public Property ACPISupport As Integer
        Public Property APMSupport As Integer
        Public Property AGPSupport As Integer
        Public Property PCMCIASupport As Integer
        Public Property SmartBattery As Integer
        Public Property UEFISupport As Integer
        Public Property USBLegacySupport As Integer
        Public Property PCISupport As Integer
        Public Property VLVESASupport As Integer
        Public Property ESCDSupport As Integer
        Public Property NetBootSupport As Integer
        Public Property I2OBootSupport As Integer
        Public Property VirtualMachine As Integer
        Public Property PowerOnReason As Integer
        Public Property BIOSChar As Integer
        Public Property Portable As Integer
        Public Property VMhost As String
        Public Property VMType As String
        Public Property VMName As String
        Public Property DateUpdated As Date
    End Class
End Namespace

Namespace Models
    ''' <summary>
    ''' This table is also keyed on ComputerId alone, giving at most one chassis row per computer.
    ''' </summary>
    <Table("inv_chassis")>
    Public Class InventoryChassis
        <Key>
        Public Property ComputerId As Integer
        Public Property Manufacturer As String
        Public Property ProductName As String
        Public Property Version As String
        Public Property SerialNumber As String
        Public Property UUID As String
        Public Property SKUNumber As String
        Public Property Family As String
        Public Property ChassisType As String
        Public Property ChassisLock As Integer
        Public Property AssetTag As String
        Public Property HeightUnits As Integer
        Public Property SystemBootState As Integer
        Public Property PowerSupplyBootState As Integer
        Public Property ThermalBootState As Integer
        Public Property MBProduct As String
        Public Property MBSerialNumber As String
        Public Property MBVersion As String
        Public Property MBManufacturer As String
        Public Property DateUpdated As Date
    End Class
End Namespace
