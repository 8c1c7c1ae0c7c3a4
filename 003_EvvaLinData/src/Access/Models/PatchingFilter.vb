Namespace Access.Models
    ''' <summary>
    ''' What a patching filter item restricts: the patch manager's filter categories, the tree item
    ''' chosen (client, location, group) and the search text.
    ''' </summary>
    Public Enum FilterType
        None
        SearchText
        Title
        OS
        OperatingSystem
        Stage
        Release
        PatchStatus
        Approval
        FilterCategory
        ManufacturedBy
        ManagedMicrosoft
        ManagedThirdParty
        PendingIsPending
        BaselineHasWsus
        BaselineTypeId
        BaselineId
        DayOfWeek
        HourOfDay
        TimeFrame
        HIAG_Major
        HIAG_Minor
        Client
        ClientId
        ClientGroup
        Location
        LocationId
        SiteID
        Groups
        GroupId
        MachineGroup
        ComputerId
    End Enum

    ''' <summary>
    ''' One condition of a patch manager query: its kind and the value (as text) it compares with.
    ''' </summary>
    Public Class PatchingFilterItem
        Public Property FilterType As FilterType
        Public Property Value As String
    End Class
End Namespace
