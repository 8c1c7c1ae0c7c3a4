''' <summary>
''' Holds string constants that name database tables and their columns, so other code can refer to
''' them by symbol instead of repeating literals. Each table has one constant holding the bare table
''' name, followed by constants named after that table plus an underscore and the column, whose
''' value is the column name as stored. The class has no state or methods, so changing any value
''' changes every query or lookup that uses that constant. Several column names recur across tables,
''' so constants with different names can hold equal strings.
''' </summary>
Public Class MoveMeToDBAgent
    ''' <summary>
    ''' ComputerPatchPolicies is keyed by ComputerID and carries InstallPolicy, SoftwarePolicy and
    ''' RebootPolicy columns; PatchGroupPolicies uses the same three column names keyed by GroupID,
    ''' so code reading either table can use identical column strings.
    ''' </summary>
    Public Const TableComputerPatchPolicies As String = "ComputerPatchPolicies"
    Public Const TableComputerPatchPolicies_ComputerID As String = "ComputerID"
    Public Const TableComputerPatchPolicies_InstallPolicy As String = "InstallPolicy"
    Public Const TableComputerPatchPolicies_SoftwarePolicy As String = "SoftwarePolicy"
    Public Const TableComputerPatchPolicies_RebootPolicy As String = "RebootPolicy"
    ''' <summary>
    ''' Besides the three policy columns, PatchGroupPolicies holds GroupName, Priority and
    ''' Membership next to GroupID.
    ''' </summary>
    Public Const TablePatchGroupPolicies As String = "PatchGroupPolicies"
    Public Const TablePatchGroupPolicies_GroupID As String = "GroupID"
    Public Const TablePatchGroupPolicies_GroupName As String = "GroupName"
    Public Const TablePatchGroupPolicies_Priority As String = "Priority"
    Public Const TablePatchGroupPolicies_Membership As String = "Membership"
    Public Const TablePatchGroupPolicies_InstallPolicy As String = "InstallPolicy"
    Public Const TablePatchGroupPolicies_SoftwarePolicy As String = "SoftwarePolicy"
    Public Const TablePatchGroupPolicies_RebootPolicy As String = "RebootPolicy"
    ''' <summary>
    ''' SubGroupWChildren pairs a GroupID with a ComputerID; these values equal the matching
    ''' constants of other tables, e.g. TableSubGroupWChildren_ComputerID and TableHotfix_ComputerID
    ''' are both "ComputerID".
    ''' </summary>
    Public Const TableSubGroupWChildren As String = "SubGroupWChildren"
    Public Const TableSubGroupWChildren_GroupID As String = "GroupID"
    Public Const TableSubGroupWChildren_ComputerID As String = "ComputerID"
    Public Const TableHotfix As String = "Hotfix"
    Public Const TableHotfix_ComputerID As String = "ComputerID"
    Public Const TableHotfix_HotFixID As String = "HotFixID"
    Public Const TableHotfix_Installed As String = "Installed"
    Public Const TableHotfix_Approved As String = "Approved"
    Public Const TableHotfix_Pushed As String = "Pushed"
    ''' <summary>
    ''' The stored column is "Last_Date" with an underscore, unlike the constant's name, so the
    ''' value must be used rather than rebuilt from the name.
    ''' </summary>
    Public Const TableHotfix_LastDate As String = "Last_Date"
    Public Const TableHotfix_InstallDate As String = "InstallDate"
    Public Const TableHotfix_Failed As String = "Failed"
    Public Const TableHotfix_Success As String = "Success"
    Public Const TableHotfix_QueuedDate As String = "QueuedDate"
    Public Const TableHotfix_FinishedDate As String = "FinishedDate"
    Public Const TableHotfix_CmdID As String = "CmdID"
    Public Const TableHotfix_InstallType As String = "InstallType"
    Public Const TableHotfix_OS As String = "OS"
    Public Const TableHotfix_Stage As String = "Stage"
    ''' <summary>
    ''' PatchGroupApprovalPolicies links a GroupID to an ApprovalPolicyID and records PolicyName
    ''' together with SetBy and SetTime.
    ''' </summary>
    Public Const TablePatchGroupApprovalPolicies As String = "PatchGroupApprovalPolicies"
    Public Const TablePatchGroupApprovalPolicies_GroupID As String = "GroupID"
    Public Const TablePatchGroupApprovalPolicies_ApprovalPolicyID As String = "ApprovalPolicyID"
    Public Const TablePatchGroupApprovalPolicies_PolicyName As String = "PolicyName"
    Public Const TablePatchGroupApprovalPolicies_SetBy As String = "SetBy"
    Public Const TablePatchGroupApprovalPolicies_SetTime As String = "SetTime"
    ''' <summary>
    ''' PatchApprovalSettings is keyed by ApprovalPolicyID, HotFixID and OS; its "HotFixID" spelling
    ''' matches the Hotfix table, while HotfixData spells the same idea "HotfixID".
    ''' </summary>
    Public Const TablePatchApprovalSettings As String = "PatchApprovalSettings"
    Public Const TablePatchApprovalSettings_ApprovalPolicyID As String = "ApprovalPolicyID"
    Public Const TablePatchApprovalSettings_HotFixID As String = "HotFixID"
    Public Const TablePatchApprovalSettings_OS As String = "OS"
    Public Const TablePatchApprovalSettings_Approval As String = "Approval"
    Public Const TablePatchApprovalSettings_Stage As String = "Stage"
    Public Const TableApprovalPolicyCategories As String = "ApprovalPolicyCategories"
    Public Const TableApprovalPolicyCategories_ID As String = "ID"
    Public Const TableApprovalPolicyCategories_CategoryName As String = "CategoryName"
    ''' <summary>
    ''' HotfixData's CategoryName, Severity, Title and CVSS columns line up with the
    ''' ApprovalCategory, ApprovalSeverity, ApprovalTitle and ApprovalCVSS columns of
    ''' ApprovalPolicies.
    ''' </summary>
    Public Const TableHotfixData As String = "HotfixData"
    Public Const TableHotfixData_HotfixID As String = "HotfixID"
    Public Const TableHotfixData_CategoryName As String = "CategoryName"
    Public Const TableHotfixData_Severity As String = "Severity"
    Public Const TableHotfixData_Title As String = "Title"
    Public Const TableHotfixData_CVSS As String = "CVSS"
    ''' <summary>
    ''' ApprovalPolicies holds three parallel criteria sets, Approval, Ignore and Deny, each with
    ''' Criteria, Category, Severity and Title columns; only the Approval set also has a CVSS
    ''' column.
    ''' </summary>
    Public Const TableApprovalPolicies As String = "ApprovalPolicies"
    Public Const TableApprovalPolicies_ID As String = "ID"
    Public Const TableApprovalPolicies_Name As String = "Name"
    Public Const TableApprovalPolicies_RequiresApproval As String = "RequiresApproval"
    Public Const TableApprovalPolicies_StageDelay As String = "StageDelay"
    Public Const TableApprovalPolicies_PilotDelayTime As String = "PilotDelayTime"
    Public Const TableApprovalPolicies_ProductionDelayTime As String = "ProductionDelayTime"
    Public Const TableApprovalPolicies_ApprovalCriteria As String = "ApprovalCriteria"
    Public Const TableApprovalPolicies_ApprovalCategory As String = "ApprovalCategory"
    Public Const TableApprovalPolicies_ApprovalSeverity As String = "ApprovalSeverity"
    Public Const TableApprovalPolicies_ApprovalTitle As String = "ApprovalTitle"
    Public Const TableApprovalPolicies_ApprovalCVSS As String = "ApprovalCVSS"
    Public Const TableApprovalPolicies_IgnoreCriteria As String = "IgnoreCriteria"
    Public Const TableApprovalPolicies_IgnoreCategory As String = "IgnoreCategory"
    Public Const TableApprovalPolicies_IgnoreSeverity As String = "IgnoreSeverity"
    Public Const TableApprovalPolicies_IgnoreTitle As String = "IgnoreTitle"
    Public Const TableApprovalPolicies_DenyCriteria As String = "DenyCriteria"
    Public Const TableApprovalPolicies_DenyCategory As String = "DenyCategory"
    Public Const TableApprovalPolicies_DenySeverity As String = "DenySeverity"
    Public Const TableApprovalPolicies_DenyTitle As String = "DenyTitle"
    Public Const TableComputerPatchingStats As String = "ComputerPatchingStats"
    ''' <summary>
    ''' This table spells its key "ComputerId" with a lower-case d, unlike "ComputerID" in the other
    ''' tables, so string comparisons that respect case must use this constant.
    ''' </summary>
    Public Const TableComputerPatchingStats_ComputerId As String = "ComputerId"
    Public Const TableComputerPatchingStats_ClientId As String = "ClientId"
    Public Const TableComputerPatchingStats_LocationId As String = "LocationId"
    Public Const TableComputerPatchingStats_Stage As String = "Stage"
    Public Const TableComputerPatchingStats_OverallCompliance As String = "OverallCompliance"
    Public Const TableComputerPatchingStats_JobsRunning As String = "JobsRunning"
    Public Const TableComputerPatchingStats_DaytimePatching As String = "DaytimePatching"
    Public Const TableComputerPatchingStats_vPro As String = "vPro"
    Public Const TableComputerPatchingStats_WOL As String = "WOL"
    Public Const TableComputerPatchingStats_PatchJobRunning As String = "PatchJobRunning"
    Public Const TableComputerPatchingStats_NoPatchInventory As String = "NoPatchInventory"
    Public Const TableComputerPatchingStats_PendingReboot As String = "PendingReboot"
    Public Const TableComputerPatchingStats_LastPatchJobFailed As String = "LastPatchJobFailed"
    Public Const TableComputerPatchingStats_WSUSEnabled As String = "WSUSEnabled"
    Public Const TableComputerPatchingStats_OutOfDateWUA As String = "OutOfDateWUA"
    Public Const TableComputerPatchingStats_MissingBaseline As String = "MissingBaseline"
    Public Const TableComputerPatchingStats_ManagedMicrosoft As String = "ManagedMicrosoft"
    Public Const TableComputerPatchingStats_ManagedThirdParty As String = "ManagedThirdParty"
    Public Const TableComputerPatchingStats_OS As String = "OS"
    ''' <summary>
    ''' The four window columns pair Last and Next with Install and Software.
    ''' </summary>
    Public Const TableComputerPatchingStats_LastInstallWindow As String = "LastInstallWindow"
    Public Const TableComputerPatchingStats_LastSoftwareWindow As String = "LastSoftwareWindow"
    Public Const TableComputerPatchingStats_NextInstallWindow As String = "NextInstallWindow"
    Public Const TableComputerPatchingStats_NextSoftwareWindow As String = "NextSoftwareWindow"
End Class
