Imports EvvaLin.Data.Interfaces

Namespace Access.Repositories
    ''' <summary>
    ''' A table of the console's data access. Writes are staged on the shared context and reach the
    ''' database when the unit of work commits; what the session may see and change is decided by
    ''' the database account the factory was given.
    ''' </summary>
    Public Class AccessRepository(Of TEntity As Class)
        Implements IRepository(Of TEntity)

        Protected ReadOnly Context As AccessDBContext
        Protected ReadOnly DbSet As DbSet(Of TEntity)

        Friend Sub New(context As AccessDBContext)
            Me.Context = context
            Me.DbSet = context.Set(Of TEntity)()
        End Sub

        Public Function GetAll() As IQueryable(Of TEntity) Implements IRepository(Of TEntity).GetAll
            Return DbSet
        End Function

        Public Sub Add(entity As TEntity) Implements IRepository(Of TEntity).Add
            DbSet.Add(entity)
        End Sub

        Public Sub Delete(entity As TEntity) Implements IRepository(Of TEntity).Delete
            ' Remove needs a tracked entity; a detached one is attached first.
            If Context.Entry(entity).State = EntityState.Detached Then DbSet.Attach(entity)
            DbSet.Remove(entity)
        End Sub

        Public Sub Update(entity As TEntity) Implements IRepository(Of TEntity).Update
            ' An entity read through this unit of work is already tracked: its edits are saved as
            ' they are. A detached one is attached and saved whole.
            Dim entry = Context.Entry(entity)
            If entry.State = EntityState.Detached Then
                DbSet.Attach(entity)
                entry.State = EntityState.Modified
            ElseIf entry.State = EntityState.Unchanged Then
                entry.State = EntityState.Modified
            End If
        End Sub

        Public Sub Attach(entity As TEntity) Implements IRepository(Of TEntity).Attach
            DbSet.Attach(entity)
        End Sub
    End Class
End Namespace
