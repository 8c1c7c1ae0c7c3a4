Imports EvvaLin.Data.Access.Models

Namespace Access.Interfaces
    Partial Public Interface IUnitOfWork
        ReadOnly Property Processes As IProcessesRepository
        ReadOnly Property ProcessDefinitions As IProcessDefinitionsRepository
        ReadOnly Property V_PatchGroupInfos As Global.EvvaLin.Data.Interfaces.IRepository(Of V_PatchGroupInfo)
        ''' <summary>
        ''' The extra field definitions (extrafield), the same rows as EvvaLin.Data's ExtraField.
        ''' </summary>
        ReadOnly Property EventLogs As Global.EvvaLin.Data.Interfaces.IRepository(Of EventLog)
        ReadOnly Property ComputerRoleDefinitions As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.ComputerRoleDefinition)
        ReadOnly Property InventoryDevices As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.InventoryDevice)
        ReadOnly Property ScheduledTasks As IScheduledTasksRepository
        ReadOnly Property ReportingReadOnlyRepository As IReportingReadOnlyRepository

        ''' <summary>
        ''' The rows of T (an entity with a ComputerID column) by computer.
        ''' </summary>
        Function Repository(Of T As Class)() As IComputerRowsRepository(Of T)

        ''' <summary>
        ''' The first column of the first row of the statement, as T.
        ''' </summary>
        Function GetDataValueAsync(Of T)(sql As String) As Task(Of T)
        ReadOnly Property FoundDevices As Global.EvvaLin.Data.Interfaces.IRepository(Of FoundDevice)
        ReadOnly Property ComputerPatchingStatsHistory As Global.EvvaLin.Data.Interfaces.IRepository(Of ComputerPatchingStatsHistory)
        ReadOnly Property AppCareLicense As Global.EvvaLin.Data.Interfaces.IRepository(Of AppCareLicense)
        ReadOnly Property ComputerStubs As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Access.ViewModels.ComputerViewModel)
        ReadOnly Property LicensedProducts As ILicensedProductsRepository
        ReadOnly Property ReceivedSnmpTraps As Global.EvvaLin.Data.Interfaces.IRepository(Of ReceivedSnmpTrap)
        ReadOnly Property Screenshots As IScreenshotsRepository
        ReadOnly Property ElnoLinFiles As IElnoLinFilesRepository
        ReadOnly Property DeviceCollectionAgentInfoFT As Global.EvvaLin.Data.Interfaces.IRepository(Of DeviceCollectionAgentInfoFT)

        ''' <summary>
        ''' The rows of T as a query.
        ''' </summary>
        Function GetRepository(Of T As Class)() As IQueryRepository(Of T)
        ReadOnly Property SyslogMonitors As Global.EvvaLin.Data.Interfaces.IRepository(Of SyslogMonitor)
        ReadOnly Property SnmpTrapAcceptanceCriterias As Global.EvvaLin.Data.Interfaces.IRepository(Of SnmpTrapAcceptanceCriteria)
        ReadOnly Property HotfixGroups As Global.EvvaLin.Data.Interfaces.IRepository(Of HotfixGroup)
        ReadOnly Property NetworkDevices As Global.EvvaLin.Data.Interfaces.IRepository(Of NetworkDeviceRecord)
        ReadOnly Property ExtraFieldDefinitions As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.ExtraField)
    End Interface

    Public Interface IProcessesRepository
        Inherits Global.EvvaLin.Data.Interfaces.IRepository(Of Process)

        Function GetProcesses(computerId As Integer) As Task(Of List(Of Process))
    End Interface

    Public Interface IProcessDefinitionsRepository
        Inherits Global.EvvaLin.Data.Interfaces.IRepository(Of ProcessDefinition)

        Function GetProcessDefinitionsForComputer(computerId As Integer) As Task(Of List(Of ProcessDefinition))
    End Interface
End Namespace
