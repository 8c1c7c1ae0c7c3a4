Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Data.Access.Repositories

Namespace Access
    Partial Public Class UnitOfWork
        Private _processes As IProcessesRepository
        Private _processDefinitions As IProcessDefinitionsRepository

        Public ReadOnly Property Processes As IProcessesRepository Implements IUnitOfWork.Processes
            Get
                If _processes Is Nothing Then _processes = New ProcessesRepository(_context)
                Return _processes
            End Get
        End Property

        Public ReadOnly Property ProcessDefinitions As IProcessDefinitionsRepository Implements IUnitOfWork.ProcessDefinitions
            Get
                If _processDefinitions Is Nothing Then _processDefinitions = New ProcessDefinitionsRepository(_context)
                Return _processDefinitions
            End Get
        End Property

        Public ReadOnly Property V_PatchGroupInfos As Global.EvvaLin.Data.Interfaces.IRepository(Of V_PatchGroupInfo) Implements IUnitOfWork.V_PatchGroupInfos
            Get
                Return Repository(Of V_PatchGroupInfo)()
            End Get
        End Property

        Public ReadOnly Property EventLogs As Global.EvvaLin.Data.Interfaces.IRepository(Of EventLog) Implements IUnitOfWork.EventLogs
            Get
                Return Repository(Of EventLog)()
            End Get
        End Property

        Private _scheduledTasks As IScheduledTasksRepository
        Private _reporting As IReportingReadOnlyRepository
        Private ReadOnly _computerRows As New Dictionary(Of Type, Object)

        Public ReadOnly Property ComputerRoleDefinitions As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.ComputerRoleDefinition) Implements IUnitOfWork.ComputerRoleDefinitions
            Get
                Return Repository(Of Global.EvvaLin.Data.Models.ComputerRoleDefinition)()
            End Get
        End Property

        Public ReadOnly Property InventoryDevices As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.InventoryDevice) Implements IUnitOfWork.InventoryDevices
            Get
                Return Repository(Of Global.EvvaLin.Data.Models.InventoryDevice)()
            End Get
        End Property

        Public ReadOnly Property ScheduledTasks As IScheduledTasksRepository Implements IUnitOfWork.ScheduledTasks
            Get
                If _scheduledTasks Is Nothing Then _scheduledTasks = New ScheduledTasksRepository(_context)
                Return _scheduledTasks
            End Get
        End Property

        Public ReadOnly Property ReportingReadOnlyRepository As IReportingReadOnlyRepository Implements IUnitOfWork.ReportingReadOnlyRepository
            Get
                If _reporting Is Nothing Then _reporting = New ReportingReadOnlyRepository(_context)
                Return _reporting
            End Get
        End Property

        Private Function ComputerRows(Of T As Class)() As IComputerRowsRepository(Of T) Implements IUnitOfWork.Repository
            Dim found As Object = Nothing
            If Not _computerRows.TryGetValue(GetType(T), found) Then
                found = New ComputerRowsRepository(Of T)(_context)
                _computerRows(GetType(T)) = found
            End If
            Return DirectCast(found, IComputerRowsRepository(Of T))
        End Function

        Public Function GetDataValueAsync(Of T)(sql As String) As Task(Of T) Implements IUnitOfWork.GetDataValueAsync
            Return _context.ScalarAsync(Of T)(sql)
        End Function

        Public ReadOnly Property FoundDevices As Global.EvvaLin.Data.Interfaces.IRepository(Of FoundDevice) Implements IUnitOfWork.FoundDevices
            Get
                Return Repository(Of FoundDevice)()
            End Get
        End Property

        Public ReadOnly Property ComputerPatchingStatsHistory As Global.EvvaLin.Data.Interfaces.IRepository(Of ComputerPatchingStatsHistory) Implements IUnitOfWork.ComputerPatchingStatsHistory
            Get
                Return Repository(Of ComputerPatchingStatsHistory)()
            End Get
        End Property

        Public ReadOnly Property AppCareLicense As Global.EvvaLin.Data.Interfaces.IRepository(Of AppCareLicense) Implements IUnitOfWork.AppCareLicense
            Get
                Return Repository(Of AppCareLicense)()
            End Get
        End Property

        Public ReadOnly Property ComputerStubs As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Access.ViewModels.ComputerViewModel) Implements IUnitOfWork.ComputerStubs
            Get
                Return New ComputerStubsRepository(_context)
            End Get
        End Property

        Public ReadOnly Property LicensedProducts As ILicensedProductsRepository Implements IUnitOfWork.LicensedProducts
            Get
                Return New LicensedProductsRepository()
            End Get
        End Property

        Public ReadOnly Property ReceivedSnmpTraps As Global.EvvaLin.Data.Interfaces.IRepository(Of ReceivedSnmpTrap) Implements IUnitOfWork.ReceivedSnmpTraps
            Get
                Return Repository(Of ReceivedSnmpTrap)()
            End Get
        End Property

        Public ReadOnly Property Screenshots As IScreenshotsRepository Implements IUnitOfWork.Screenshots
            Get
                Return New ScreenshotsRepository(ServerAddress)
            End Get
        End Property

        Public ReadOnly Property ElnoLinFiles As IElnoLinFilesRepository Implements IUnitOfWork.ElnoLinFiles
            Get
                Return New ElnoLinFilesRepository(ServerAddress)
            End Get
        End Property

        ''' <summary>
        ''' The web server address the factory was made with (the product server's REST API).
        ''' </summary>
        Friend Property ServerAddress As String

        Public ReadOnly Property DeviceCollectionAgentInfoFT As Global.EvvaLin.Data.Interfaces.IRepository(Of DeviceCollectionAgentInfoFT) Implements IUnitOfWork.DeviceCollectionAgentInfoFT
            Get
                Return Repository(Of DeviceCollectionAgentInfoFT)()
            End Get
        End Property

        Public Function GetRepository(Of T As Class)() As IQueryRepository(Of T) Implements IUnitOfWork.GetRepository
            Return New QueryRepository(Of T)(_context)
        End Function

        Public ReadOnly Property SyslogMonitors As Global.EvvaLin.Data.Interfaces.IRepository(Of SyslogMonitor) Implements IUnitOfWork.SyslogMonitors
            Get
                Return Repository(Of SyslogMonitor)()
            End Get
        End Property

        Public ReadOnly Property SnmpTrapAcceptanceCriterias As Global.EvvaLin.Data.Interfaces.IRepository(Of SnmpTrapAcceptanceCriteria) Implements IUnitOfWork.SnmpTrapAcceptanceCriterias
            Get
                Return Repository(Of SnmpTrapAcceptanceCriteria)()
            End Get
        End Property

        Public ReadOnly Property HotfixGroups As Global.EvvaLin.Data.Interfaces.IRepository(Of HotfixGroup) Implements IUnitOfWork.HotfixGroups
            Get
                Return Repository(Of HotfixGroup)()
            End Get
        End Property

        Public ReadOnly Property NetworkDevices As Global.EvvaLin.Data.Interfaces.IRepository(Of NetworkDeviceRecord) Implements IUnitOfWork.NetworkDevices
            Get
                Return Repository(Of NetworkDeviceRecord)()
            End Get
        End Property

        Public ReadOnly Property ExtraFieldDefinitions As Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.ExtraField) Implements IUnitOfWork.ExtraFieldDefinitions
            Get
                Return Repository(Of Global.EvvaLin.Data.Models.ExtraField)()
            End Get
        End Property
    End Class
End Namespace
