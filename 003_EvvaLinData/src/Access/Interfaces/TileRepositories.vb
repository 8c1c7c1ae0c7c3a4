Imports EvvaLin.Data.Access.Models

Namespace Access.Interfaces
    Public Interface IComputerRowsRepository(Of TEntity As Class)
        Inherits Global.EvvaLin.Data.Interfaces.IRepository(Of TEntity)

        ''' <summary>
        ''' The rows of the computer.
        ''' </summary>
        Function GetByComputerIdAsync(computerId As Integer) As Task(Of List(Of TEntity))
    End Interface

    Public Interface IScheduledTasksRepository
        Inherits Global.EvvaLin.Data.Interfaces.IRepository(Of ScheduledTask)

        Function GetScheduledTasksForComputer(computerId As Integer) As Task(Of List(Of ScheduledTask))
    End Interface

    Public Interface IReportingReadOnlyRepository
        Function GetProbeDetectedDevicesCountAsync(probeId As Integer) As Task(Of Integer)
        Function GetProbeReceivedSyslogsCountAsync(probeId As Integer) As Task(Of Integer)
        Function GetProbeReceivedTraps24HoursCountAsync(probeId As Integer) As Task(Of Integer)
    End Interface
End Namespace

Namespace Access.Interfaces
    Public Interface ILicensedProductsRepository
        ''' <summary>
        ''' The licensing state of the product as JSON ("active": true or false).
        ''' </summary>
        Function GetLicensedProductData(productCode As String) As Task(Of String)
    End Interface
End Namespace

Namespace Access.Interfaces
    Public Interface IProbeCollectionTemplatesRepository
        Inherits Global.EvvaLin.Data.Interfaces.IRepository(Of Global.EvvaLin.Data.Models.ProbeCollectionTemplate)

        ''' <summary>
        ''' The templates that collect from computers (targets bit 2).
        ''' </summary>
        Function GetComputerTargetedTemplates() As Task(Of List(Of Global.EvvaLin.Data.Models.ProbeCollectionTemplate))
    End Interface
End Namespace

Namespace Access.Interfaces
    Public Interface IQueryRepository(Of TEntity As Class)
        Inherits Global.EvvaLin.Data.Interfaces.IRepository(Of TEntity)

        ''' <summary>
        ''' The table's rows as a query (the same as GetAll).
        ''' </summary>
        Function Queryable() As IQueryable(Of TEntity)
    End Interface

    Public Interface IScreenshotsRepository
        ''' <summary>
        ''' The screenshots the agent took of the computer for the console, oldest first.
        ''' </summary>
        Function GetForComputerIdAndConsoleId(computerId As Integer, consoleId As Integer) As Task(Of IEnumerable(Of Global.EvvaLin.Data.Access.ViewModels.ElnoLinFile))

        ''' <summary>
        ''' Deletes every screenshot of the computer (of all consoles) at once.
        ''' </summary>
        Sub DeleteForComputerId(computerId As Integer)
    End Interface

    ''' <summary>
    ''' The files the agents uploaded and the TFTP files, as the product server keeps them.
    ''' </summary>
    Public Interface IElnoLinFilesRepository
        Function GetUploadedFile(computerId As Integer, filename As String) As Task(Of Global.EvvaLin.Data.Access.ViewModels.ElnoLinFile)
        Function GetUploadedFileListForComputer(computerId As Integer) As Task(Of IEnumerable(Of String))
        Function GetTftpFileList() As Task(Of IEnumerable(Of Global.EvvaLin.Data.Access.ViewModels.ElnoLinFile))
    End Interface
End Namespace
