Namespace Access.Interfaces
    ''' <summary>
    ''' Hands out units of work of the console's own data access (patch manager, probe, computer
    ''' screen). Unlike EvvaLin.Data.Interfaces.IUnitOfWorkFactory, no permissions object is given:
    ''' the session's credentials given to the factory decide what the database lets through.
    ''' </summary>
    Public Interface IUnitOfWorkFactory
        Function CreateUnitOfWork() As IUnitOfWork
    End Interface
End Namespace
