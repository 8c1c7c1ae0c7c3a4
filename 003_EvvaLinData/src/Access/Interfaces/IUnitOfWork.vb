Imports EvvaLin.Data.Access.Models

Namespace Access.Interfaces
    ''' <summary>
    ''' The tables of the console's data access over one context: edits made through any repository
    ''' are saved together by CommitChanges. Dispose it when done.
    ''' </summary>
    Public Interface IUnitOfWork
        Inherits IDisposable

        ''' <summary>
        ''' Saves every pending change in one transaction. With validateEntities False, Entity
        ''' Framework's validation of the changed entities is skipped.
        ''' </summary>
        Sub CommitChanges(Optional validateEntities As Boolean = True)

        ''' <summary>
        ''' The list queries of the computer screen's grids (events, commands, tickets, scripts).
        ''' </summary>
        ReadOnly Property UnitContainer As Global.EvvaLin.Data.Access.Default.UnitContainer

        ReadOnly Property InstallSoftwarePolicies As Global.EvvaLin.Data.Interfaces.IRepository(Of InstallSoftwarePolicy)
        ReadOnly Property RebootPolicies As Global.EvvaLin.Data.Interfaces.IRepository(Of RebootPolicy)
        ReadOnly Property ApprovalPolicies As Global.EvvaLin.Data.Interfaces.IRepository(Of ApprovalPolicy)
        ReadOnly Property ApprovalPoliciesCategoryOptions As Global.EvvaLin.Data.Interfaces.IRepository(Of ApprovalPoliciesCategoryOption)
        ReadOnly Property PatchGroupPolicies As Global.EvvaLin.Data.Interfaces.IRepository(Of PatchGroupPolicy)
        ReadOnly Property PatchGroupApprovalPolicies As Global.EvvaLin.Data.Interfaces.IRepository(Of PatchGroupApprovalPolicy)
        ReadOnly Property PatchApprovalSettings As Global.EvvaLin.Data.Interfaces.IRepository(Of PatchApprovalSetting)
        ReadOnly Property PatchManagerSettings As Global.EvvaLin.Data.Interfaces.IRepository(Of PatchManagerSetting)
        ReadOnly Property PatchFilters As IPatchFiltersRepository
        ReadOnly Property HotfixComplianceData As IHotfixComplianceDataRepository
        ReadOnly Property PatchFilterItems As Global.EvvaLin.Data.Interfaces.IRepository(Of PatchFilterItem)
        ReadOnly Property ComputerPatchingStats As Global.EvvaLin.Data.Interfaces.IRepository(Of ComputerPatchingStats)
        ReadOnly Property V_PMComputerPatchingGroups As Global.EvvaLin.Data.Interfaces.IRepository(Of V_PMComputerPatchingGroup)
        ReadOnly Property V_PMComputerLevelOverrides As Global.EvvaLin.Data.Interfaces.IRepository(Of V_PMComputerLevelOverride)
        ReadOnly Property ProbeConfigs As Global.EvvaLin.Data.Interfaces.IRepository(Of ProbeConfig)
        ReadOnly Property InfoCategories As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.InfoCategory)
        ReadOnly Property ReportCategories As Global.EvvaLin.Data.Interfaces.IRepository(Of ReportCategory)
        ReadOnly Property TicketStatuses As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.TicketStatus)
        ReadOnly Property TicketPriorities As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.TicketPriority)
        ReadOnly Property VirusScanners As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.VirusScanner)
        ReadOnly Property Passwords As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.Password)
        ReadOnly Property RoleDefinitions As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.RoleDefinition)
        ReadOnly Property IgniteGuids As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.IgniteGuid)
        ReadOnly Property ProbeCollectionTemplates As IProbeCollectionTemplatesRepository
        ReadOnly Property Users As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.User)
        ReadOnly Property Alerts As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.Alert)
        ReadOnly Property CurrentScripts As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.LT_Script)
        ReadOnly Property SensorChecks As Global.EvvaLin.Data.Interfaces.IRepository(Of SensorCheck)
        ReadOnly Property Commands As Global.EvvaLin.Data.Interfaces.IRepository(Of Command)
        ReadOnly Property AlertTemplates As Global.EvvaLin.Data.Interfaces.IRepository(Of AlertTemplate)
        ReadOnly Property ApprovalPolicyCategories As Global.EvvaLin.Data.Interfaces.IRepository(Of ApprovalPolicyCategory)
        ReadOnly Property ComputerMaintenanceSettings As Global.EvvaLin.Data.Interfaces.IRepository(Of ComputerMaintenanceSetting)
        ReadOnly Property ComputerMaintenanceQueue As Global.EvvaLin.Data.Interfaces.IRepository(Of ComputerMaintenanceQueue)
        ReadOnly Property ProbeCommands As Global.EvvaLin.Data.Interfaces.IRepository(Of ProbeCommand)
        ReadOnly Property SubGroups As Global.EvvaLin.Data.Interfaces.IRepository(Of SubGroup)
        ReadOnly Property SubGroupsWithChildren As Global.EvvaLin.Data.Interfaces.IRepository(Of SubGroupsWithChildren)
        ReadOnly Property ExtraFieldData As Global.EvvaLin.Data.Interfaces.Repositories.IExtraFieldDataRepository
        ReadOnly Property PatchCVSSInfos As Global.EvvaLin.Data.Interfaces.IRepository(Of PatchCVSSInfo)
        ReadOnly Property ThirdPartyCvssInfos As Global.EvvaLin.Data.Interfaces.IRepository(Of ThirdPartyCvssInfo)
        ReadOnly Property Computers As Global.EvvaLin.Data.Interfaces.IRepository(Of Computer)
        ReadOnly Property Clients As Global.EvvaLin.Data.Interfaces.IRepository(Of Client)
        ReadOnly Property Locations As Global.EvvaLin.Data.Interfaces.IRepository(Of Location)
        ReadOnly Property MasterGroups As Global.EvvaLin.Data.Interfaces.IRepository(Of MasterGroup)
        ReadOnly Property Hotfixes As Global.EvvaLin.Data.Interfaces.IRepository(Of Hotfix)
        ReadOnly Property HotfixData As Global.EvvaLin.Data.Interfaces.IRepository(Of HotfixData)
        ReadOnly Property PatchingHistory As Global.EvvaLin.Data.Interfaces.IRepository(Of HotfixHistory)
        ''' <summary>
        ''' The same patch job history as PatchingHistory (callers use both names).
        ''' </summary>
        ReadOnly Property HotfixHistory As Global.EvvaLin.Data.Interfaces.IRepository(Of HotfixHistory)
        ReadOnly Property InventoryNetworkCards As Global.EvvaLin.Data.Interfaces.IRepository(Of InventoryNetworkCard)
    End Interface

    Public Interface IPatchFiltersRepository
        Inherits Global.EvvaLin.Data.Interfaces.IRepository(Of PatchFilter)

        Sub AddPatchFilterItemById(filter As PatchFilter, patchFilterItemId As Integer)
        Sub RemovePatchFilterItemById(filter As PatchFilter, patchFilterItemId As Integer)
    End Interface
End Namespace
