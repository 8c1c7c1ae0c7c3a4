Imports System.ComponentModel

Namespace Access.Interfaces
    ''' <summary>
    ''' What an approval policy does with a patch (PatchApprovalSetting.Approval). The values are the
    ''' stored ones: the import of old approvals maps Approved to 1, Declined to 2, Enabled to 3 and
    ''' Disabled to 4.
    ''' </summary>
    Public Enum PatchApprovalSettings
        <Description("Not Set")> NotSet = 0
        <Description("Approve")> Approve = 1
        <Description("Ignore")> Ignore = 2
        <Description("Remove")> Remove = 3
        <Description("Deny")> Deny = 4
    End Enum

    Public Module PatchApprovalSettingsTitles
        ''' <summary>
        ''' The titles of PatchApprovalSettings, indexed by value.
        ''' </summary>
        Public ReadOnly PatchApprovalSettingTitles As String() = {"Not Set", "Approve", "Ignore", "Remove", "Deny"}
    End Module
End Namespace
