' Holds help-page addresses as compile-time string constants, one per screen or tile, visible only
' inside this assembly because the module is Friend. Every address shares the same base and query
' shape, differs only in its cid value, and ends with psa=1. PM_ constants point at cids that
' themselves begin with PM_, while CMS_Tile_ constants point at cids with no prefix. Sub-pages
' extend their parent's cid with a further suffix. Callers use the constant name, so keep names
' stable when a cid changes.
Namespace Documentation
Friend Module DocumentationLinks
    ''' <summary>
    ''' Const values are inlined wherever they are used, so each caller holds the text itself rather
    ''' than a reference to this module.
    ''' </summary>
    Public Const PM_Dashboard As String = "https://docs.vendor.example/?cid=PM_Dashboard_CurrentStatus&psa=1"
    Public Const PM_Understanding_Patches As String = "https://docs.vendor.example/?cid=PM_Patches_Patches&psa=1"
    ''' <summary>
    ''' Several patch manager cids nest a page under a section, here Patches followed by
    ''' DeviceDeployments.
    ''' </summary>
    Public Const PM_Device_Deployment As String = "https://docs.vendor.example/?cid=PM_Patches_DeviceDeployments&psa=1"
    Public Const PM_Understanding_Devices As String = "https://docs.vendor.example/?cid=PM_Devices_Devices&psa=1"
    Public Const PM_Patch_Information As String = "https://docs.vendor.example/?cid=PM_Devices_PatchInformation&psa=1"
    ''' <summary>
    ''' Approval pages sit under the PM_Approvals_ section of cids.
    ''' </summary>
    Public Const PM_Discovered_Patches As String = "https://docs.vendor.example/?cid=PM_Approvals_DiscoveredPatches&psa=1"
    Public Const PM_Set_Patches As String = "https://docs.vendor.example/?cid=PM_Approvals_SetPatches&psa=1"
    ''' <summary>
    ''' Configuration pages share the PM_Config_ cid section, matching the constant prefix.
    ''' </summary>
    Public Const PM_Configure_Patch_Groups As String = "https://docs.vendor.example/?cid=PM_Config_Groups&psa=1"
    ''' <summary>
    ''' The constant name spells out the policy, while its cid uses the shorter MSUpdatePolicy.
    ''' </summary>
    Public Const PM_Config_Microsoft_Update_Policy As String = "https://docs.vendor.example/?cid=PM_Config_MSUpdatePolicy&psa=1"
    ''' <summary>
    ''' Its cid is PM_Config_ThirdPartyUpdatePolicy.
    ''' </summary>
    Public Const PM_Config_Thrid_Party_Update_Policy As String = "https://docs.vendor.example/?cid=PM_Config_ThirdPartyUpdatePolicy&psa=1"
    Public Const PM_Config_Reboot_Policy As String = "https://docs.vendor.example/?cid=PM_Config_RebootPolicy&psa=1"
    Public Const PM_Config_Approval_Policy As String = "https://docs.vendor.example/?cid=PM_Config_ApprovalPolicy&psa=1"
    Public Const PM_Config_General As String = "https://docs.vendor.example/?cid=PM_Config_General&psa=1"
    ''' <summary>
    ''' Tile cids drop the CMS_Tile_ prefix and put underscores between words; for example,
    ''' AgentStatus becomes Agent_Status.
    ''' </summary>
    Public Const CMS_Tile_AgentStatus As String = "https://docs.vendor.example/?cid=Agent_Status&psa=1"
    Public Const CMS_Tile_Alerts As String = "https://docs.vendor.example/?cid=Alerts&psa=1"
    Public Const CMS_Tile_Commands As String = "https://docs.vendor.example/?cid=Commands&psa=1"
    ''' <summary>
    ''' Effective policy sub-pages extend the Effective_Policy cid with a suffix, for example
    ''' _Internal_Monitors.
    ''' </summary>
    Public Const CMS_Tile_EffectivePolicy As String = "https://docs.vendor.example/?cid=Effective_Policy&psa=1"
    Public Const CMS_Tile_EffectivePolicy_InternalMonitors As String = "https://docs.vendor.example/?cid=Effective_Policy_Internal_Monitors&psa=1"
    Public Const CMS_Tile_EffectivePolicy_RemoteMonitors As String = "https://docs.vendor.example/?cid=Effective_Policy_Remote_Monitors&psa=1"
    Public Const CMS_Tile_EffectivePolicy_Templates As String = "https://docs.vendor.example/?cid=Effective_Policy_Templates&psa=1"
    Public Const CMS_Tile_EffectivePolicy_Schedules As String = "https://docs.vendor.example/?cid=Effective_Policy_Schedules&psa=1"
    Public Const CMS_Tile_EffectivePolicy_Groups As String = "https://docs.vendor.example/?cid=Effective_Policy_Groups&psa=1"
    ''' <summary>
    ''' Here the cid spells out Extra_Data_Fields rather than the short EDF in the constant name.
    ''' </summary>
    Public Const CMS_Tile_EDF As String = "https://docs.vendor.example/?cid=Extra_Data_Fields&psa=1"
    Public Const CMS_Tile_Hardware As String = "https://docs.vendor.example/?cid=Hardware&psa=1"
    Public Const CMS_Tile_Hardware_Video As String = "https://docs.vendor.example/?cid=Hardware_Video&psa=1"
    ''' <summary>
    ''' The cid writes BIOS in capitals where the constant name uses Bios.
    ''' </summary>
    Public Const CMS_Tile_Hardware_ChassisBios As String = "https://docs.vendor.example/?cid=Hardware_ChassisBIOS&psa=1"
    Public Const CMS_Tile_Hardware_Printers As String = "https://docs.vendor.example/?cid=Hardware_Printers&psa=1"
    Public Const CMS_Tile_Hardware_Sensors As String = "https://docs.vendor.example/?cid=Hardware_Sensors&psa=1"
    ''' <summary>
    ''' The cid splits DeviceDrivers into Device_Drivers.
    ''' </summary>
    Public Const CMS_Tile_Hardware_DeviceDrivers As String = "https://docs.vendor.example/?cid=Hardware_Device_Drivers&psa=1"
    Public Const CMS_Tile_Hardware_Storage As String = "https://docs.vendor.example/?cid=Hardware_Storage&psa=1"
    Public Const CMS_Tile_Logs As String = "https://docs.vendor.example/?cid=Logs&psa=1"
    Public Const CMS_Tile_Monitors As String = "https://docs.vendor.example/?cid=Monitors&psa=1"
    Public Const CMS_Tile_Network As String = "https://docs.vendor.example/?cid=Network&psa=1"
    Public Const CMS_Tile_NetworkProbe As String = "https://docs.vendor.example/?cid=Network_Probe&psa=1"
    ''' <summary>
    ''' The cid adds _Traps beyond what the constant name says.
    ''' </summary>
    Public Const CMS_Tile_NetworkProbe_SNMP As String = "https://docs.vendor.example/?cid=Network_Probe_SNMP_Traps&psa=1"
    Public Const CMS_Tile_NetworkProbe_ProbeEvents As String = "https://docs.vendor.example/?cid=Network_Probe_Probe_Events&psa=1"
    Public Const CMS_Tile_NetworkProbe_ProbeCommands As String = "https://docs.vendor.example/?cid=Network_Probe_Probe_Commands&psa=1"
    Public Const CMS_Tile_Patching As String = "https://docs.vendor.example/?cid=Patching&psa=1"
    Public Const CMS_Tile_Processes As String = "https://docs.vendor.example/?cid=Processes&psa=1"
    Public Const CMS_Tile_RemoteBackup As String = "https://docs.vendor.example/?cid=Remote_Backup&psa=1"
    ''' <summary>
    ''' Roles maps to the cid Detected_Roles, so the constant name and the cid differ.
    ''' </summary>
    Public Const CMS_Tile_Roles As String = "https://docs.vendor.example/?cid=Detected_Roles&psa=1"
    Public Const CMS_Tile_Scripts As String = "https://docs.vendor.example/?cid=Scripts&psa=1"
    Public Const CMS_Tile_SelfCollection As String = "https://docs.vendor.example/?cid=Self_Collection&psa=1"
    Public Const CMS_Tile_Services As String = "https://docs.vendor.example/?cid=Services&psa=1"
    Public Const CMS_Tile_Software As String = "https://docs.vendor.example/?cid=Software&psa=1"
    Public Const CMS_Tile_Startup As String = "https://docs.vendor.example/?cid=Startup&psa=1"
    Public Const CMS_Tile_Storage As String = "https://docs.vendor.example/?cid=Storage&psa=1"
    Public Const CMS_Tile_System As String = "https://docs.vendor.example/?cid=System&psa=1"
    ''' <summary>
    ''' The cid spells OS out as Operating_System.
    ''' </summary>
    Public Const CMS_Tile_System_OS As String = "https://docs.vendor.example/?cid=System_Operating_System&psa=1"
    Public Const CMS_Tile_System_Users As String = "https://docs.vendor.example/?cid=System_Users&psa=1"
    Public Const CMS_Tile_Tickets As String = "https://docs.vendor.example/?cid=Tickets&psa=1"
End Module
End Namespace
