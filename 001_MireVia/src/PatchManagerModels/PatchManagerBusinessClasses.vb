' Defines plain data classes for patch-management grids and lists: rows for discovered and
' assigned patches, flag sets for patches and devices, and small named items. Most classes only
' hold values, but a few setters derive a second value: IdleSeconds fills IdleTime,
' MaintenanceDuration fills MaintenanceEndTime from MaintenanceStartTime, and MaintenanceMode
' fills MaintenanceModeText. Because those values are computed only when the setter runs, the
' order in which properties are assigned matters. CvssGridListItem and PolicyListItem reformat
' stored values for display in their getters.
Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace PatchManagerModels
    Public Class PolicyItem
        Public Property PolicyName As String
        Public Property CanBeEdited As Boolean
    End Class

    Public Class DiscoveredPatchGridListItem

        ''' <summary>
        ''' ApprovalPolicyID is a public field, not a property, so property-based data binding and
        ''' reflection over properties do not see it; the same holds for the fields in
        ''' SetPatchGridListItem and DiscoveredPatchItem.
        ''' </summary>
        Public ApprovalPolicyID As Integer
        Public Property Info As DiscoveredPatchItem
        Public Property HotfixID As String
        Public Property CVSSRange As Integer
        Public Property CVEIDs As String
        Public Property KBID As String
        Public Property Bulletin As String
        Public Property PatchTitle As PatchTitleItem
        Public Property OS As String
        Public Property Category As String
        Public Property Severity As String
        Public Property CVSS As Double
        Public Property Manufacturer As String
        ''' <summary>
        ''' IsThirdParty is an Integer here but a Boolean in SetPatchGridListItem, so copying it
        ''' between the two needs a conversion.
        ''' </summary>
        Public Property IsThirdParty As Integer
        Public Property LTProductKey As String
    End Class

    Public Class SetPatchGridListItem

        Public ApprovalPolicyID As Integer
        Public RequiresApproval As Boolean
        Public HotfixID As String
        Public Property IsThirdParty As Boolean
        Public Property Manufacturer As String
        Public Property KBID As String
        Public Property Bulletin As String
        Public Property PatchTitle As PatchTitleItem
        ''' <summary>
        ''' PatchSet carries its own SetBy and SetTime, separate from this class's SetBy and SetTime
        ''' properties; nothing here keeps them in step.
        ''' </summary>
        Public Property PatchSet As PatchSetItem
        Public Property OS As String
        Public Property Category As String
        Public Property Severity As String
        Public Property CVSS As Double
        Public Property ApprovalSetting As String
        Public Property Action As String
        Public Property Version As String
        ''' <summary>
        ''' DateAdded is nullable, so a row can have no date, while SetTime is a plain Date that
        ''' stays Date.MinValue when never assigned.
        ''' </summary>
        Public Property DateAdded As Date?
        Public Property CurrentVersion As String
        Public Property SetBy As String
        Public Property SetTime As Date
        Public Property PoliciesCount As String
        Public Property Stage As String
        Public Property LTProductKey As String

    End Class


    Public Class PatchFlagsItem
        Public Property AlwaysRebootsFlag As Boolean = False
        Public Property CanRequestRebootFlag As Boolean = False
        Public Property CanUnintstall As Boolean = False
    End Class

    Public Class DeploymentDeviceFlagsItem
        Private _idleSeconds As Integer
        Private _maintenanceDuration As Integer
        Private _maintenanceMode As Integer

        Public Property vProFlag As Boolean = False
        Public Property WOLFlag As Boolean = False
        Public Property ConnectedFlag As Boolean = False

        ''' <summary>
        ''' Setting the value also rewrites IdleTime from a TimeSpan: 3725 seconds gives "Idle Time:
        ''' 01:02:05" and 90000 gives "Idle Time: 1.01:00:00". Assigning IdleTime directly
        ''' afterwards replaces that text without touching IdleSeconds.
        ''' </summary>
        Public Property IdleSeconds As Integer
            Set(value As Integer)
                Dim elapsedTime As TimeSpan = TimeSpan.FromSeconds(CDbl(value))
                IdleTime = "Idle Time: " & elapsedTime.ToString
                _idleSeconds = value
            End Set
            Get
                Return _idleSeconds
            End Get
        End Property

        Public Property IdleTime As String
        Public Property IdleFlag As Boolean

        Public Property DaytimePatchingFlag As Boolean
        Public Property PatchJobRunningFlag As Boolean
        Public Property MaintenanceModeFlag As Boolean
        Public Property MaintenanceStartTime As Date
        Public Property MaintenanceEndTime As Date

        ''' <summary>
        ''' The end time is computed once from the current MaintenanceStartTime, so the start must
        ''' be set first; e.g. a start of 10:00 with 90 gives an end of 11:30, while changing the
        ''' start afterwards leaves the end as it was.
        ''' </summary>
        Public Property MaintenanceDuration As Integer
            Set(value As Integer)
                _maintenanceDuration = value
                MaintenanceEndTime = MaintenanceStartTime.AddMinutes(value)
            End Set
            Get
                Return _maintenanceDuration
            End Get
        End Property

        ''' <summary>
        ''' The setter stores the number and maps 1, 2 and 4 to MaintenanceModeText; a value with no
        ''' text assignment, such as 0, leaves any earlier text in place.
        ''' </summary>
        Public Property MaintenanceMode As Integer
            Set(value As Integer)
                _maintenanceMode = value
                Select Case value
                    Case 1
                        MaintenanceModeText = "Alerts Ignored"
                    Case 2
                        MaintenanceModeText = "Scripts Ignored"
                    Case 3
                    Case 4
                        MaintenanceModeText = "Everything Ignored"
                End Select
            End Set
            Get
                Return _maintenanceMode
            End Get
        End Property

        Public Property MaintenanceModeText As String

        ''' <summary>
        ''' Builds "start - end  text" with two spaces before the mode text; the dates come from
        ''' Date.ToString, so their format follows the current culture.
        ''' </summary>
        Public ReadOnly Property MaintenanceModeToolTip As String
            Get
                Return "" & MaintenanceStartTime.ToString & " - " & MaintenanceEndTime.ToString & "  " &
                        MaintenanceModeText

            End Get
        End Property



    End Class

    Public Class DeploymentFlagsItem
        Public Property PendingRebootFlag As Boolean = False
        Public Property LastPatchJobFailedFlag As Boolean = False
        Public Property NoPatchInventoryFlag As Boolean = False
        Public Property WSUSEnabledFlag As Boolean = False
        Public Property OutOfDateWUAFlag As Boolean = False
        Public Property MissingBaselinePatchesFlag As Boolean = False
    End Class

    Public Class PatchTitleItem
        Public Property Title As String
        Public Property Description As String
    End Class

    Public Class PatchSetItem
        Public Property SetBy As String
        Public Property SetTime As Date
    End Class

    Public Class GroupNamesItem
        Public Property Name As String
        Public Property FullName As String
    End Class

    Public Class CheckItem
        Public Property Check As GroupOptionCheck
        Public Property OptionName As String
        ''' <summary>
        ''' Enum members start at zero, so a new CheckItem's Check reads Yes until it is assigned.
        ''' </summary>
        Public Enum GroupOptionCheck
            Yes
            No
        End Enum
    End Class

    Public Class PopulationItem
        Public Property Population As GroupPopulationType
        Public Property PopulationName As String
        ''' <summary>
        ''' Likewise, a new PopulationItem's Population reads Auto until it is assigned.
        ''' </summary>
        Public Enum GroupPopulationType
            Auto
            Manual
        End Enum
    End Class

    Public Class ApprovalListItem
        Public Property ID As Integer
        Public Property Name As String

    End Class

    Public Class AutoJoinItem
        Public Property ID As Integer
        Public Property Name As String
        Public Property SQL As String
    End Class

    Public Class ComputerItem
        Public Property ClientName As String
        Public Property LocationName As String
        Public Property DeviceID As Integer
        Public Property DeviceName As String
    End Class

    Public Class DiscoveredPatchItem
        Public Hotfix As String
        Public ApprovalPolicyID As Integer
        Public OS As String

    End Class

    Public Class PolicyImportItem
        Public Property GroupName As String
        Public Property GroupId As Integer
        Public Property GroupType As Integer
        Public Property Membership As Integer
        Public Property ApprovalPolicyName As String
        Public Property CreatePolicy As Boolean
        Public Property GUID As String
    End Class

    Public Class CvssGridListItem
        Private _publishDate As String
        Public Property BulletinID As String
        Public Property CVEID As String
        Public Property CVSSScore As Double
        Public Property Description As String
        Public Property KbID As String
        Public Property LastUpdate As String
        Public Property OS As String
        ''' <summary>
        ''' The setter keeps the raw string, and the getter parses it with the invariant culture and
        ''' returns a short date in the current culture; text that cannot be parsed throws a
        ''' FormatException on read, and Nothing reads as the short form of Date.MinValue.
        ''' </summary>
        Public Property PublishDate As String
            Get
                Return Convert.ToDateTime(_publishDate, Globalization.CultureInfo.InvariantCulture).ToShortDateString
            End Get
            Set(value As String)
                _publishDate = value
            End Set
        End Property
        Public Property SeverityText As String
        Public Property StartVersion As String
        Public Property EndVersion As String

        ''' <summary>
        ''' Returns a range when the versions differ, e.g. "1.0" and "2.0" give "1.0 - 2.0", and
        ''' only StartVersion when they match; VB string comparison treats Nothing as empty, so
        ''' Nothing and "" count as equal.
        ''' </summary>
        Public ReadOnly Property AffectedVersions As String
            Get
                If StartVersion <> EndVersion Then
                    Return String.Format("{0} - {1}", StartVersion, EndVersion)
                Else
                    Return StartVersion
                End If
            End Get
        End Property
    End Class

    Public Class PolicyListItem
        Private _id As Integer
        Private _name As String

        Public Property ID As Integer
            Get
                Return _id
            End Get
            Set(ByVal value As Integer)
                _id = value
            End Set
        End Property

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property

        ''' <summary>
        ''' This is the only constructor, so every instance must be created with both an ID and a
        ''' name.
        ''' </summary>
        Public Sub New(id As Integer, name As String)
            _id = id
            _name = name
        End Sub

        ''' <summary>
        ''' Returning the name lets list controls that show items through ToString display the
        ''' policy name instead of the type name.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return _name
        End Function

    End Class

End Namespace
