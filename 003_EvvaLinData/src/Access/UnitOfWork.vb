Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Data.Access.Repositories

Namespace Access
    ''' <summary>
    ''' The repositories of the console's data access, all on one AccessDBContext that this object
    ''' owns and disposes. Each repository is made on first use and kept.
    ''' </summary>
    Public Class UnitOfWork
        Implements IUnitOfWork

        Private ReadOnly _context As AccessDBContext
        Private ReadOnly _repositories As New Dictionary(Of Type, Object)
        Private _patchFilters As IPatchFiltersRepository
        Private _hotfixComplianceData As IHotfixComplianceDataRepository

        Public Sub New(context As AccessDBContext)
            If context Is Nothing Then Throw New ArgumentNullException(NameOf(context))
            _context = context
        End Sub

        Private Function Repository(Of T As Class)() As Global.EvvaLin.Data.Interfaces.IRepository(Of T)
            Dim found As Object = Nothing
            If Not _repositories.TryGetValue(GetType(T), found) Then
                found = New AccessRepository(Of T)(_context)
                _repositories(GetType(T)) = found
            End If
            Return DirectCast(found, Global.EvvaLin.Data.Interfaces.IRepository(Of T))
        End Function

        Private _unitContainer As Global.EvvaLin.Data.Access.Default.UnitContainer

        Public ReadOnly Property UnitContainer As Global.EvvaLin.Data.Access.Default.UnitContainer Implements IUnitOfWork.UnitContainer
            Get
                If _unitContainer Is Nothing Then _unitContainer = New Global.EvvaLin.Data.Access.Default.UnitContainer(_context)
                Return _unitContainer
            End Get
        End Property

        Public Sub CommitChanges(Optional validateEntities As Boolean = True) Implements IUnitOfWork.CommitChanges
            Dim validate As Boolean = _context.Configuration.ValidateOnSaveEnabled
            _context.Configuration.ValidateOnSaveEnabled = validateEntities
            Try
                _context.SaveChanges()
            Finally
                _context.Configuration.ValidateOnSaveEnabled = validate
            End Try
        End Sub

        Public ReadOnly Property InstallSoftwarePolicies As Global.EvvaLin.Data.Interfaces.IRepository(Of InstallSoftwarePolicy) Implements IUnitOfWork.InstallSoftwarePolicies
            Get
                Return Repository(Of InstallSoftwarePolicy)()
            End Get
        End Property

        Public ReadOnly Property RebootPolicies As Global.EvvaLin.Data.Interfaces.IRepository(Of RebootPolicy) Implements IUnitOfWork.RebootPolicies
            Get
                Return Repository(Of RebootPolicy)()
            End Get
        End Property

        Public ReadOnly Property ApprovalPolicies As Global.EvvaLin.Data.Interfaces.IRepository(Of ApprovalPolicy) Implements IUnitOfWork.ApprovalPolicies
            Get
                Return Repository(Of ApprovalPolicy)()
            End Get
        End Property

        Public ReadOnly Property ApprovalPoliciesCategoryOptions As Global.EvvaLin.Data.Interfaces.IRepository(Of ApprovalPoliciesCategoryOption) Implements IUnitOfWork.ApprovalPoliciesCategoryOptions
            Get
                Return Repository(Of ApprovalPoliciesCategoryOption)()
            End Get
        End Property

        Public ReadOnly Property PatchGroupPolicies As Global.EvvaLin.Data.Interfaces.IRepository(Of PatchGroupPolicy) Implements IUnitOfWork.PatchGroupPolicies
            Get
                Return Repository(Of PatchGroupPolicy)()
            End Get
        End Property

        Public ReadOnly Property PatchGroupApprovalPolicies As Global.EvvaLin.Data.Interfaces.IRepository(Of PatchGroupApprovalPolicy) Implements IUnitOfWork.PatchGroupApprovalPolicies
            Get
                Return Repository(Of PatchGroupApprovalPolicy)()
            End Get
        End Property

        Public ReadOnly Property PatchApprovalSettings As Global.EvvaLin.Data.Interfaces.IRepository(Of PatchApprovalSetting) Implements IUnitOfWork.PatchApprovalSettings
            Get
                Return Repository(Of PatchApprovalSetting)()
            End Get
        End Property

        Public ReadOnly Property PatchManagerSettings As Global.EvvaLin.Data.Interfaces.IRepository(Of PatchManagerSetting) Implements IUnitOfWork.PatchManagerSettings
            Get
                Return Repository(Of PatchManagerSetting)()
            End Get
        End Property

        Public ReadOnly Property PatchFilters As IPatchFiltersRepository Implements IUnitOfWork.PatchFilters
            Get
                If _patchFilters Is Nothing Then _patchFilters = New PatchFiltersRepository(_context)
                Return _patchFilters
            End Get
        End Property

        Public ReadOnly Property HotfixComplianceData As IHotfixComplianceDataRepository Implements IUnitOfWork.HotfixComplianceData
            Get
                If _hotfixComplianceData Is Nothing Then _hotfixComplianceData = New HotfixComplianceDataRepository(_context)
                Return _hotfixComplianceData
            End Get
        End Property

        Public ReadOnly Property PatchFilterItems As Global.EvvaLin.Data.Interfaces.IRepository(Of PatchFilterItem) Implements IUnitOfWork.PatchFilterItems
            Get
                Return Repository(Of PatchFilterItem)()
            End Get
        End Property

        Public ReadOnly Property ComputerPatchingStats As Global.EvvaLin.Data.Interfaces.IRepository(Of ComputerPatchingStats) Implements IUnitOfWork.ComputerPatchingStats
            Get
                Return Repository(Of ComputerPatchingStats)()
            End Get
        End Property

        Public ReadOnly Property V_PMComputerPatchingGroups As Global.EvvaLin.Data.Interfaces.IRepository(Of V_PMComputerPatchingGroup) Implements IUnitOfWork.V_PMComputerPatchingGroups
            Get
                Return Repository(Of V_PMComputerPatchingGroup)()
            End Get
        End Property

        Public ReadOnly Property V_PMComputerLevelOverrides As Global.EvvaLin.Data.Interfaces.IRepository(Of V_PMComputerLevelOverride) Implements IUnitOfWork.V_PMComputerLevelOverrides
            Get
                Return Repository(Of V_PMComputerLevelOverride)()
            End Get
        End Property

        Public ReadOnly Property Computers As Global.EvvaLin.Data.Interfaces.IRepository(Of Computer) Implements IUnitOfWork.Computers
            Get
                Return Repository(Of Computer)()
            End Get
        End Property

        Public ReadOnly Property Clients As Global.EvvaLin.Data.Interfaces.IRepository(Of Client) Implements IUnitOfWork.Clients
            Get
                Return Repository(Of Client)()
            End Get
        End Property

        Public ReadOnly Property Locations As Global.EvvaLin.Data.Interfaces.IRepository(Of Location) Implements IUnitOfWork.Locations
            Get
                Return Repository(Of Location)()
            End Get
        End Property

        Public ReadOnly Property MasterGroups As Global.EvvaLin.Data.Interfaces.IRepository(Of MasterGroup) Implements IUnitOfWork.MasterGroups
            Get
                Return Repository(Of MasterGroup)()
            End Get
        End Property

        Public ReadOnly Property Hotfixes As Global.EvvaLin.Data.Interfaces.IRepository(Of Hotfix) Implements IUnitOfWork.Hotfixes
            Get
                Return Repository(Of Hotfix)()
            End Get
        End Property

        Public ReadOnly Property HotfixData As Global.EvvaLin.Data.Interfaces.IRepository(Of HotfixData) Implements IUnitOfWork.HotfixData
            Get
                Return Repository(Of HotfixData)()
            End Get
        End Property

        Public ReadOnly Property PatchingHistory As Global.EvvaLin.Data.Interfaces.IRepository(Of HotfixHistory) Implements IUnitOfWork.PatchingHistory
            Get
                Return Repository(Of HotfixHistory)()
            End Get
        End Property

        Public ReadOnly Property InventoryNetworkCards As Global.EvvaLin.Data.Interfaces.IRepository(Of InventoryNetworkCard) Implements IUnitOfWork.InventoryNetworkCards
            Get
                Return Repository(Of InventoryNetworkCard)()
            End Get
        End Property

        Public ReadOnly Property ProbeConfigs As Global.EvvaLin.Data.Interfaces.IRepository(Of ProbeConfig) Implements IUnitOfWork.ProbeConfigs
            Get
                Return Repository(Of ProbeConfig)()
            End Get
        End Property

        Public ReadOnly Property InfoCategories As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.InfoCategory) Implements IUnitOfWork.InfoCategories
            Get
                Return Repository(Of Global.EvvaLin.Data.Models.InfoCategory)()
            End Get
        End Property

        Public ReadOnly Property ReportCategories As Global.EvvaLin.Data.Interfaces.IRepository(Of ReportCategory) Implements IUnitOfWork.ReportCategories
            Get
                Return Repository(Of ReportCategory)()
            End Get
        End Property

        Public ReadOnly Property TicketStatuses As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.TicketStatus) Implements IUnitOfWork.TicketStatuses
            Get
                Return Repository(Of Global.EvvaLin.Data.Models.TicketStatus)()
            End Get
        End Property

        Public ReadOnly Property TicketPriorities As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.TicketPriority) Implements IUnitOfWork.TicketPriorities
            Get
                Return Repository(Of Global.EvvaLin.Data.Models.TicketPriority)()
            End Get
        End Property

        Public ReadOnly Property VirusScanners As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.VirusScanner) Implements IUnitOfWork.VirusScanners
            Get
                Return Repository(Of Global.EvvaLin.Data.Models.VirusScanner)()
            End Get
        End Property

        Public ReadOnly Property Passwords As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.Password) Implements IUnitOfWork.Passwords
            Get
                Return Repository(Of Global.EvvaLin.Data.Models.Password)()
            End Get
        End Property

        Public ReadOnly Property RoleDefinitions As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.RoleDefinition) Implements IUnitOfWork.RoleDefinitions
            Get
                Return Repository(Of Global.EvvaLin.Data.Models.RoleDefinition)()
            End Get
        End Property

        Public ReadOnly Property IgniteGuids As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.IgniteGuid) Implements IUnitOfWork.IgniteGuids
            Get
                Return Repository(Of Global.EvvaLin.Data.Models.IgniteGuid)()
            End Get
        End Property

        Public ReadOnly Property ProbeCollectionTemplates As IProbeCollectionTemplatesRepository Implements IUnitOfWork.ProbeCollectionTemplates
            Get
                Return New ProbeCollectionTemplatesRepository(_context)
            End Get
        End Property

        Public ReadOnly Property Users As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.User) Implements IUnitOfWork.Users
            Get
                Return Repository(Of Global.EvvaLin.Data.Models.User)()
            End Get
        End Property

        Public ReadOnly Property Alerts As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.Alert) Implements IUnitOfWork.Alerts
            Get
                Return Repository(Of Global.EvvaLin.Data.Models.Alert)()
            End Get
        End Property

        Public ReadOnly Property CurrentScripts As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.LT_Script) Implements IUnitOfWork.CurrentScripts
            Get
                Return Repository(Of Global.EvvaLin.Data.Models.LT_Script)()
            End Get
        End Property

        Public ReadOnly Property SensorChecks As Global.EvvaLin.Data.Interfaces.IRepository(Of SensorCheck) Implements IUnitOfWork.SensorChecks
            Get
                Return Repository(Of SensorCheck)()
            End Get
        End Property

        Public ReadOnly Property Commands As Global.EvvaLin.Data.Interfaces.IRepository(Of Command) Implements IUnitOfWork.Commands
            Get
                Return Repository(Of Command)()
            End Get
        End Property

        Public ReadOnly Property AlertTemplates As Global.EvvaLin.Data.Interfaces.IRepository(Of AlertTemplate) Implements IUnitOfWork.AlertTemplates
            Get
                Return Repository(Of AlertTemplate)()
            End Get
        End Property

        Public ReadOnly Property ApprovalPolicyCategories As Global.EvvaLin.Data.Interfaces.IRepository(Of ApprovalPolicyCategory) Implements IUnitOfWork.ApprovalPolicyCategories
            Get
                Return Repository(Of ApprovalPolicyCategory)()
            End Get
        End Property

        Public ReadOnly Property ComputerMaintenanceSettings As Global.EvvaLin.Data.Interfaces.IRepository(Of ComputerMaintenanceSetting) Implements IUnitOfWork.ComputerMaintenanceSettings
            Get
                Return Repository(Of ComputerMaintenanceSetting)()
            End Get
        End Property

        Public ReadOnly Property ComputerMaintenanceQueue As Global.EvvaLin.Data.Interfaces.IRepository(Of ComputerMaintenanceQueue) Implements IUnitOfWork.ComputerMaintenanceQueue
            Get
                Return Repository(Of ComputerMaintenanceQueue)()
            End Get
        End Property

        Public ReadOnly Property ProbeCommands As Global.EvvaLin.Data.Interfaces.IRepository(Of ProbeCommand) Implements IUnitOfWork.ProbeCommands
            Get
                Return Repository(Of ProbeCommand)()
            End Get
        End Property

        Public ReadOnly Property SubGroups As Global.EvvaLin.Data.Interfaces.IRepository(Of SubGroup) Implements IUnitOfWork.SubGroups
            Get
                Return Repository(Of SubGroup)()
            End Get
        End Property

        Public ReadOnly Property SubGroupsWithChildren As Global.EvvaLin.Data.Interfaces.IRepository(Of SubGroupsWithChildren) Implements IUnitOfWork.SubGroupsWithChildren
            Get
                Return Repository(Of SubGroupsWithChildren)()
            End Get
        End Property

        Private _extraFieldData As Global.EvvaLin.Data.Interfaces.Repositories.IExtraFieldDataRepository

        Public ReadOnly Property ExtraFieldData As Global.EvvaLin.Data.Interfaces.Repositories.IExtraFieldDataRepository Implements IUnitOfWork.ExtraFieldData
            Get
                If _extraFieldData Is Nothing Then _extraFieldData = New ExtraFieldDataRepository(_context)
                Return _extraFieldData
            End Get
        End Property

        Public ReadOnly Property PatchCVSSInfos As Global.EvvaLin.Data.Interfaces.IRepository(Of PatchCVSSInfo) Implements IUnitOfWork.PatchCVSSInfos
            Get
                Return Repository(Of PatchCVSSInfo)()
            End Get
        End Property

        Public ReadOnly Property ThirdPartyCvssInfos As Global.EvvaLin.Data.Interfaces.IRepository(Of ThirdPartyCvssInfo) Implements IUnitOfWork.ThirdPartyCvssInfos
            Get
                Return Repository(Of ThirdPartyCvssInfo)()
            End Get
        End Property

        Public ReadOnly Property HotfixHistory As Global.EvvaLin.Data.Interfaces.IRepository(Of HotfixHistory) Implements IUnitOfWork.HotfixHistory
            Get
                Return Repository(Of HotfixHistory)()
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
            _context.Dispose()
        End Sub
    End Class
End Namespace
