Namespace Access.ViewModels
    ''' <summary>
    ''' One device of the patch manager's device list (computers with computerpatchingstats and its
    ''' hotfix counts). The Visible fields are what the grid shows; the list source copies the
    ''' current counts into them.
    ''' </summary>
    Public Class PMDeviceSummaryViewModel
        Public Property ComputerID As Integer
        Public Property ComputerName As String
        Public Property ClientID As Integer
        Public Property ClientName As String
        Public Property LocationID As Integer
        Public Property LocationName As String
        Public Property OS As String
        Public Property MAC As String
        Public Property Stage As Integer
        Public Property ManagedMicrosoft As Integer
        Public Property ManagedThirdParty As Integer
        Public Property ReleaseID As Integer
        Public Property BranchReadinessLevel As Integer
        Public Property IsVProEnabled As Boolean
        Public Property IsDayTimePatching As Boolean
        Public Property OverallCompliance As Double
        Public Property PatchesStatCurrentFailed As Integer
        Public Property PatchesStatCurrentSuccess As Integer
        Public Property PatchesStatCurrentUnattempted As Integer
        Public Property VisiblePatchFailedCount As Integer
        Public Property VisiblePatchSuccessCount As Integer
        Public Property VisiblePatchUnattemptedCount As Integer
        Public Property VisiblePatchCompliance As Integer
    End Class

    ''' <summary>
    ''' One patch of one device (hotfix with its hotfixdata row).
    ''' </summary>
    Public Class PMDevicePatchSummaryViewModel
        Public Property ComputerID As Integer
        Public Property PatchGUID As Guid
        Public Property Title As String
        Public Property KBID As String
        Public Property Bulletin As String
        Public Property OS As String
        Public Property Severity As String
        Public Property CategoryName As String
        Public Property Manufacturer As String
        Public Property IsThirdParty As Boolean
        Public Property Installed As Boolean
        Public Property Failed As Boolean
        Public Property Approved As Integer
        Public Property InstallDate As DateTime?

        ''' <summary>
        ''' The title of the approval setting (PatchApprovalSettings) the device's row holds.
        ''' </summary>
        Public ReadOnly Property ApprovalPolicyText As String
            Get
                Dim titles As String() = Global.EvvaLin.Data.Access.Interfaces.PatchApprovalSettingTitles
                Return If(Approved >= 0 AndAlso Approved < titles.Length, titles(Approved), Approved.ToString())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' One device of a patch's deployment list (hotfix with the computer's name).
    ''' </summary>
    Public Class PMPatchDeviceSummaryViewModel
        Public Property ComputerID As Integer
        Public Property ComputerName As String
        Public Property ClientName As String
        Public Property PatchGUID As Guid
        Public Property HotfixID As String
        Public Property OS As String
        Public Property MAC As String
        Public Property IsVProEnabled As Boolean
        Public Property Installed As Boolean
        Public Property Failed As Boolean
        Public Property InstallDate As DateTime?
    End Class

    ''' <summary>
    ''' One patch (hotfixdata) per operating system with its deployment counts over the devices
    ''' that report it (hotfix).
    ''' </summary>
    Public Class PMPatchSummaryViewModel
        Public Property PatchGUID As Guid
        Public Property OS As String
        Public Property Title As String
        Public Property KBID As String
        Public Property Bulletin As String
        Public Property Severity As String
        Public Property CategoryName As String
        Public Property Manufacturer As String
        Public Property LTProductKey As String
        Public Property IsThirdParty As Boolean
        Public Property PatchesCurrentCompliance As Double
        Public Property PatchesStatCurrentFailed As Integer
        Public Property PatchesStatCurrentSuccess As Integer
        Public Property PatchesStatCurrentUnattempted As Integer
        Public Property VisiblePatchFailedCount As Integer
        Public Property VisiblePatchSuccessCount As Integer
        Public Property VisiblePatchUnattemptedCount As Integer
        Public Property VisiblePatchCompliance As Integer
    End Class

    ''' <summary>
    ''' One install attempt of a patch on a device (a hotfix row that has finished).
    ''' </summary>
    Public Class PMPatchHistoryViewModel
        Public Property ComputerID As Integer
        Public Property UpdateID As String
        Public Property ActionDate As DateTime
        Public Property Title As String
        Public Property KBID As String
        Public Property Success As Boolean

        Public ReadOnly Property ActionDateLocal As DateTime
            Get
                Return DateTime.SpecifyKind(ActionDate, DateTimeKind.Utc).ToLocalTime()
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A patch found on devices (hotfixdata)
    ''' under one approval policy (approvalpolicies) with the setting the policy gives it
    ''' (patchapprovalsettings).
    ''' </summary>
    Public Class DiscoveredPatchViewModel
        Public Property ApprovalPolicyID As Integer
        Public Property PatchGUID As Guid
        Public Property OS As String
        Public Property Title As String
        Public Property KBID As String
        Public Property Bulletin As String
        Public Property LTProductKey As String
        Public Property Severity As String
        Public Property CVSS As Double
        Public Property CategoryName As String
        Public Property Manufacturer As String
        Public Property IsThirdParty As Boolean
        Public Property Approval As Integer

        ''' <summary>
        ''' The policy's id under the name the approval screen's criteria use (approvalpolicies.ID).
        ''' </summary>
        Public ReadOnly Property ID As Integer
            Get
                Return ApprovalPolicyID
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A patch some approval policy has a setting for (patchapprovalsettings with hotfixdata).
    ''' </summary>
    Public Class SetPatchViewModel
        Public Property PatchGUID As Guid
        Public Property Title As String
        Public Property KBID As String
        Public Property OS As String
        Public Property IsThirdParty As Boolean
    End Class

    ''' <summary>
    ''' One device row of PatchManagerDevicesListSource (filled from its own query).
    ''' </summary>
    Public Class FilteredPatchDeviceInfo
        Public Property MaintenanceMode As Integer
        Public Property ComputerID As Integer
        Public Property Client As String
        Public Property LocationName As String
        Public Property ComputerName As String
        Public Property OS As String
        Public Property MAC As String
        Public Property VPro As String
        Public Property WOL As String
        Public Property Connected As String
        Public Property IdleTime As Integer
        Public Property Idle As String
        Public Property DaytimePatching As String
        Public Property PatchJobRunning As String
        Public Property PendingReboot As String
        Public Property LastPatchJobFailed As String
        Public Property NoPatchInventory As String
        Public Property WSUSEnabled As String
        Public Property OutOfDateWUA As String
        Public Property MissingBaseline As String
        Public Property FailedCount As Integer
        Public Property SuccessCount As Integer
        Public Property NotAttemptedCount As Integer
        Public Property DeviceCompliance As Integer
        Public Property Deployment As Integer
        Public Property MaintenanceBegin As Date
        Public Property MaintenanceDuration As Integer
    End Class
End Namespace
