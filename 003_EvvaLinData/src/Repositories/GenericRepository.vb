' Wraps an Entity Framework set so that reads go through the IAccessPermissions filter and each
' write first asks the permissions object for approval, throwing EvvaLinDataPermissionsException
' when refused. The context, permissions and set are captured once in the constructor and shared
' by every method. Add, Delete and Update only stage changes on the context, and none of them
' calls SaveChanges. GetAll is overridable so that subclasses can add eager loading.
Imports EvvaLin.Data.Interfaces
Imports System.Data.Entity

Namespace Repositories
    ''' <summary>
    ''' Base generic repository- GetAll returns the set filtered using IAccessPermissions. Extend this class to provide entity specific repository functions.
    ''' </summary>
    Public Class GenericRepository(Of TEntity As Class)
        Implements IRepository(Of TEntity)

        Friend Sub New(context As MySQLDBContext, permissions As IAccessPermissions)
            _context = context
            _permissions = permissions
            _dbSet = context.[Set](Of TEntity)()
        End Sub

        Private ReadOnly _dbSet As DbSet(Of TEntity)
        Private ReadOnly _context As MySQLDBContext
        Private ReadOnly _permissions As IAccessPermissions

        Public Overridable Function GetAll() As IQueryable(Of TEntity) Implements IRepository(Of TEntity).GetAll
            ' AsQueryable hands Filter an unexecuted query, so its conditions become part of the
            ' database query rather than running in memory.
            Return _permissions.Filter(_dbSet.AsQueryable)
        End Function


        Public Overridable Sub Add(entity As TEntity) Implements IRepository(Of TEntity).Add
            If Not _permissions.OkToAdd(entity) Then
                Throw New EvvaLinDataPermissionsException("Add entity failed. Access denied.")
            Else
                _dbSet.Add(entity)
            End If
        End Sub

        Public Overridable Sub Delete(entity As TEntity) Implements IRepository(Of TEntity).Delete
            If Not _permissions.OkToDelete(entity) Then
                Throw New EvvaLinDataPermissionsException("Delete entity failed. Access denied.")
            Else
                ' Remove only works on an entity the context tracks, so an entity built or loaded
                ' elsewhere is attached first.
                If _context.Entry(entity).State = EntityState.Detached Then
                    _dbSet.Attach(entity)
                End If
                _dbSet.Remove(entity)
            End If
        End Sub

        Public Overridable Sub Update(entity As TEntity) Implements IRepository(Of TEntity).Update
            If Not _permissions.OkToModify(entity) Then
                Throw New EvvaLinDataPermissionsException("Update entity failed. Access denied.")
            Else
                ' Attaching and then marking the entity Modified makes the save write every column
                ' without first reloading the row.
                _dbSet.Attach(entity)
                _context.Entry(entity).State = EntityState.Modified
            End If
        End Sub

        ''' <summary>
        ''' No permissions check happens here, and the entity is tracked as Unchanged.
        ''' </summary>
        Public Overridable Sub Attach(entity As TEntity) Implements IRepository(Of TEntity).Attach
            _dbSet.Attach(entity)
        End Sub
    End Class
End Namespace
