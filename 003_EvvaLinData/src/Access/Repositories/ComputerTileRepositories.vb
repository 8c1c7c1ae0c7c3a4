Imports System.Linq.Expressions
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models

Namespace Access.Repositories
    ''' <summary>
    ''' A table of rows that belong to a computer (a ComputerID column).
    ''' </summary>
    Public Class ComputerRowsRepository(Of TEntity As Class)
        Inherits AccessRepository(Of TEntity)
        Implements IComputerRowsRepository(Of TEntity)

        Friend Sub New(context As AccessDBContext)
            MyBase.New(context)
        End Sub

        Public Function GetByComputerIdAsync(computerId As Integer) As Task(Of List(Of TEntity)) Implements IComputerRowsRepository(Of TEntity).GetByComputerIdAsync
            Dim row = Expression.Parameter(GetType(TEntity), "row")
            Dim test = Expression.Lambda(Of Func(Of TEntity, Boolean))(
                Expression.Equal(Expression.Property(row, "ComputerID"), Expression.Constant(computerId)), row)
            Return DbSet.Where(test).ToListAsync()
        End Function
    End Class

    Public Class ScheduledTasksRepository
        Inherits AccessRepository(Of ScheduledTask)
        Implements IScheduledTasksRepository

        Friend Sub New(context As AccessDBContext)
            MyBase.New(context)
        End Sub

        Public Function GetScheduledTasksForComputer(computerId As Integer) As Task(Of List(Of ScheduledTask)) Implements IScheduledTasksRepository.GetScheduledTasksForComputer
            Return DbSet.Where(Function(t) t.ComputerID = computerId).ToListAsync()
        End Function
    End Class

    ''' <summary>
    ''' Counts of the network probe tile, read straight from the tables.
    ''' </summary>
    Public Class ReportingReadOnlyRepository
        Implements IReportingReadOnlyRepository

        Private ReadOnly _context As AccessDBContext

        Friend Sub New(context As AccessDBContext)
            _context = context
        End Sub

        ''' <summary>
        ''' The network devices the probe looks after (their ComputerID is the probe's).
        ''' </summary>
        Public Function GetProbeDetectedDevicesCountAsync(probeId As Integer) As Task(Of Integer) Implements IReportingReadOnlyRepository.GetProbeDetectedDevicesCountAsync
            Return _context.ScalarAsync(Of Integer)("SELECT COUNT(*) FROM networkdevices WHERE ComputerID = @probeId", New KeyValuePair(Of String, Object)("@probeId", probeId))
        End Function

        ''' <summary>
        ''' The syslog messages the probe received (its event log rows of source "Syslog Monitor").
        ''' </summary>
        Public Function GetProbeReceivedSyslogsCountAsync(probeId As Integer) As Task(Of Integer) Implements IReportingReadOnlyRepository.GetProbeReceivedSyslogsCountAsync
            Return _context.ScalarAsync(Of Integer)("SELECT COUNT(*) FROM eventlogs WHERE ComputerID = @probeId AND Source = 'Syslog Monitor'", New KeyValuePair(Of String, Object)("@probeId", probeId))
        End Function

        ''' <summary>
        ''' The SNMP traps the probe received in the last 24 hours.
        ''' </summary>
        Public Function GetProbeReceivedTraps24HoursCountAsync(probeId As Integer) As Task(Of Integer) Implements IReportingReadOnlyRepository.GetProbeReceivedTraps24HoursCountAsync
            Return _context.ScalarAsync(Of Integer)("SELECT COUNT(*) FROM probe_receivedsnmptraps WHERE ProbeId = @probeId AND RecTime > NOW() - INTERVAL 1 DAY", New KeyValuePair(Of String, Object)("@probeId", probeId))
        End Function
    End Class
End Namespace

Namespace Access.Repositories
    ''' <summary>
    ''' The computers with their client and location names: read only (a list, not a table).
    ''' </summary>
    Public Class ComputerStubsRepository
        Implements Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Access.ViewModels.ComputerViewModel)

        Private ReadOnly _context As AccessDBContext

        Friend Sub New(context As AccessDBContext)
            _context = context
        End Sub

        Public Function GetAll() As IQueryable(Of Global.EvvaLin.Data.Access.ViewModels.ComputerViewModel) Implements Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Access.ViewModels.ComputerViewModel).GetAll
            ' A computer's client and location are required (the model's keys): a computer whose
            ' rows are missing is not listed.
            Return From c In _context.Computers
                   Select New Global.EvvaLin.Data.Access.ViewModels.ComputerViewModel With {
                       .ComputerID = c.ComputerID, .Name = c.Name, .Client = c.Client.Name, .Location = c.Location.Name}
        End Function

        Public Sub Add(entity As Global.EvvaLin.Data.Access.ViewModels.ComputerViewModel) Implements Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Access.ViewModels.ComputerViewModel).Add
            Throw New NotSupportedException("The computer list is read only: add computers through Computers.")
        End Sub

        Public Sub Delete(entity As Global.EvvaLin.Data.Access.ViewModels.ComputerViewModel) Implements Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Access.ViewModels.ComputerViewModel).Delete
            Throw New NotSupportedException("The computer list is read only: delete computers through Computers.")
        End Sub

        Public Sub Update(entity As Global.EvvaLin.Data.Access.ViewModels.ComputerViewModel) Implements Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Access.ViewModels.ComputerViewModel).Update
            Throw New NotSupportedException("The computer list is read only: change computers through Computers.")
        End Sub

        Public Sub Attach(entity As Global.EvvaLin.Data.Access.ViewModels.ComputerViewModel) Implements Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Access.ViewModels.ComputerViewModel).Attach
            Throw New NotSupportedException("The computer list is read only.")
        End Sub
    End Class

    ''' <summary>
    ''' Stands in for the product's licensing service, which tells the console the state of a
    ''' licensed add-on product as JSON ({"productCode": ..., "active": ...}). No licence is sold or
    ''' checked here: every product is answered as not active.
    ''' </summary>
    Public Class LicensedProductsRepository
        Implements ILicensedProductsRepository

        Public Function GetLicensedProductData(productCode As String) As Task(Of String) Implements ILicensedProductsRepository.GetLicensedProductData
            Return Task.FromResult(Newtonsoft.Json.JsonConvert.SerializeObject(New With {.productCode = productCode, .active = False}))
        End Function
    End Class
End Namespace

Namespace Access.Repositories
    Public Class ProbeCollectionTemplatesRepository
        Inherits AccessRepository(Of Global.EvvaLin.Data.Models.ProbeCollectionTemplate)
        Implements IProbeCollectionTemplatesRepository

        ''' <summary>
        ''' The template targets computers when bit 2 of Targets is set (as frmOutput.SelfProbing.vb selects them).
        ''' </summary>
        Private Const ComputerTarget As Integer = 2

        Friend Sub New(context As AccessDBContext)
            MyBase.New(context)
        End Sub

        Public Async Function GetComputerTargetedTemplates() As Task(Of List(Of Global.EvvaLin.Data.Models.ProbeCollectionTemplate)) Implements IProbeCollectionTemplatesRepository.GetComputerTargetedTemplates
            Dim templates = Await DbSet.ToListAsync()
            Return templates.Where(Function(t) (t.Targets And ComputerTarget) = ComputerTarget).ToList()
        End Function
    End Class
End Namespace

Namespace Access.Repositories
    Public Class QueryRepository(Of TEntity As Class)
        Inherits AccessRepository(Of TEntity)
        Implements IQueryRepository(Of TEntity)

        Friend Sub New(context As AccessDBContext)
            MyBase.New(context)
        End Sub

        Public Function Queryable() As IQueryable(Of TEntity) Implements IQueryRepository(Of TEntity).Queryable
            Return DbSet
        End Function
    End Class

End Namespace
