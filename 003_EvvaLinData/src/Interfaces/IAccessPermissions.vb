' Declares the permission checks a unit of work consults: per-client, per-computer and system-wide
' access tests, query filters for several entity sets plus a generic one, and add, modify and
' delete vetoes. UnitOfWorkFactory.CreateUnitOfWork reads UseUserCredentialsForLogin to pick
' connection settings, then stores the new unit of work in UnitOfWork.
Imports EvvaLin.Data.Interfaces.Repositories
Imports EvvaLin.Data.Models
Imports EvvaLinCommon.PermissionsManager
Imports EvvaLin.Data.Interfaces

Namespace Interfaces
    Public Interface IAccessPermissions

        Property UnitOfWork As IUnitOfWork

        Function ClientAccess(permission As ClientPermissions, clientID As Integer) As Boolean
        Function ComputerAccess(permission As ComputerPermissions, computerID As Integer) As Boolean
        Function ComputerAccess(permission As ContactPermissions, computerID As Integer) As Boolean
        Function SystemAccess(permission As UserPermissions) As Boolean

        ReadOnly Property WebAccess As Boolean
        ReadOnly Property TicketBasedSecurity As Boolean
        ''' <summary>
        ''' True selects UserConnectionSettings and False selects SystemConnectionSettings; the
        ''' chosen one must be set or CreateUnitOfWork throws.
        ''' </summary>
        ReadOnly Property UseUserCredentialsForLogin As Boolean
        ReadOnly Property Username As String

        Function Filter(source As IQueryable(Of Computer)) As IQueryable(Of Computer)
        Function Filter(source As IQueryable(Of Client)) As IQueryable(Of Client)
        Function Filter(source As IQueryable(Of Location)) As IQueryable(Of Location)
        Function Filter(source As IQueryable(Of Ticket)) As IQueryable(Of Ticket)
        Function Filter(source As IQueryable(Of User)) As IQueryable(Of User)

        Function Filter(Of T As Class)(source As IQueryable(Of T)) As IQueryable(Of T)

        Function OkToDelete(entity As Object) As Boolean
        Function OkToAdd(entity As Object) As Boolean
        Function OkToModify(entity As Object) As Boolean
    End Interface
End Namespace
