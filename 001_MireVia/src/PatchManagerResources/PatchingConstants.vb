' Display labels for patching status tiles and pie chart pieces, plus one function Guid kept as
' text. The module is Friend, so only this assembly sees these constants.
Namespace PatchManagerResources
Friend Module PatchingConstants
    Public Const OVERALL_COMPLIANCE As String = "Overall Compliance"
    Public Const DAYTIME_PATCHING_LABEL As String = "Daytime Patching"
    Public Const JOBS_RUNNING_LABEL As String = "Jobs Running"
    Public Const NO_PATCH_INVENTORY_LABEL As String = "No Patch Inventory"
    Public Const PENDING_REBOOT_LABEL As String = "Pending Reboot"
    Public Const WSUS_ENABLED_LABEL As String = "WSUS Enabled"
    Public Const OUT_OF_DATE_WUA_LABEL As String = "Out of Date WUA"
    Public Const MISSING_BASELINES_LABEL As String = "Missing Baselines"
    Public Const PIE_PIECE_FAILED As String = "Failed"
    ''' <summary>
    ''' The success piece is labelled Installed.
    ''' </summary>
    Public Const PIE_PIECE_SUCCESS As String = "Installed"
    Public Const PIE_PIECE_NOT_ATTEMPTED As String = "Not Attempted"
    ''' <summary>
    ''' Stored as a string, so it must be parsed before it can be compared with a Guid value.
    ''' </summary>
    Public Const VPRO_WAKE_FUNCTION_GUID As String = "93302fd0-c2e2-4390-9838-9ee7f213129a"
End Module
End Namespace
