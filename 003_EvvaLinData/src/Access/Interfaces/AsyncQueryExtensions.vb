Imports System.Runtime.CompilerServices

Namespace Access.Interfaces
    ''' <summary>
    ''' Runs a query of the data access's repositories without blocking the caller: Entity
    ''' Framework's asynchronous execution, for code that imports the data access only.
    ''' </summary>
    Public Module AsyncQueryExtensions
        <Extension()>
        Public Function ToListAsync(Of T)(source As IQueryable(Of T)) As Task(Of List(Of T))
            Return System.Data.Entity.QueryableExtensions.ToListAsync(source)
        End Function

        <Extension()>
        Public Function FirstOrDefaultAsync(Of T)(source As IQueryable(Of T)) As Task(Of T)
            Return System.Data.Entity.QueryableExtensions.FirstOrDefaultAsync(source)
        End Function

        <Extension()>
        Public Function CountAsync(Of T)(source As IQueryable(Of T)) As Task(Of Integer)
            Return System.Data.Entity.QueryableExtensions.CountAsync(source)
        End Function

        ''' <summary>
        ''' The first count rows of the query, read without blocking.
        ''' </summary>
        <Extension()>
        Public Function TakeAsync(Of T)(source As IQueryable(Of T), count As Integer) As Task(Of List(Of T))
            Return System.Data.Entity.QueryableExtensions.ToListAsync(source.Take(count))
        End Function

        ''' <summary>
        ''' The query filtered by the predicate when apply is True, else the query as it is.
        ''' </summary>
        <Extension()>
        Public Function Where(Of T)(source As IQueryable(Of T), predicate As System.Linq.Expressions.Expression(Of Func(Of T, Boolean)), apply As Boolean) As IQueryable(Of T)
            Return If(apply, System.Linq.Queryable.Where(source, predicate), source)
        End Function
    End Module
End Namespace
