Imports EvvaLin.Interfaces

Namespace Interfaces
    ''' <summary>
    ''' What services, plugins and helpers need of a database connection; db implements it.
    ''' </summary>
    Public Interface IDb
        Inherits Global.MireVia.IDb
    End Interface
End Namespace
