Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Data.Interfaces.Repositories
Imports EvvaLin.Data.Models

Namespace Repositories
    ''' <summary>
    ''' Filters event log entries in memory from the base GetAll, either by computer or by event id.
    ''' </summary>
    Public Class EventLogsRepository
        Inherits GenericRepository(Of EventLog)
        Implements IEventLogsRepository

        Friend Sub New(context As MySQLDBContext, permissions As IAccessPermissions)
            MyBase.New(context, permissions)
        End Sub

        Public Function GetByComputerId(computerId As Integer) As IQueryable(Of EventLog) Implements IEventLogsRepository.GetByComputerId
            ' Deferred Where: the filter runs when the caller enumerates. A computer with no
            ' entries yields an empty sequence.
            Return GetAll.Where(Function(c) c.ComputerId = computerId)
        End Function

        Public Function GetByEventId(eventId As Integer) As IQueryable(Of EventLog) Implements IEventLogsRepository.GetByEventId
            ' Many log entries can share one event id, so this returns a sequence rather than a
            ' single entry.
            Return GetAll.Where(Function(c) c.EventId = eventId)
        End Function
    End Class
End Namespace
