' Generic data access contract for reference types: a composable IQueryable read plus add, delete,
' update and attach for single entities.
Imports EvvaLin.Data.Interfaces

Namespace Interfaces
    Public Interface IRepository(Of T As Class)

        Function GetAll() As IQueryable(Of T)
        Sub Add(ByVal entity As T)
        Sub Delete(ByVal entity As T)
        Sub Update(ByVal entity As T)
        Sub Attach(ByVal entity As T)
    End Interface
End Namespace
