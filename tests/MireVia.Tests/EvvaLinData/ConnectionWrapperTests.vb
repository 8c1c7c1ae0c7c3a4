Imports EvvaLin.Data.Models
Imports MySql.Data.MySqlClient
Imports Xunit

Namespace EvvaLinData
    ''' <summary>
    ''' Values that Entity Framework writes through the connection wrapper (DBCommandWrapper) and
    ''' EvvaLin.Data's DirectConnection reach the table as they were: NULL as NULL, bytes as bytes;
    ''' and eventlogs rows, which have no key column, read through the EventLog model.
    ''' </summary>
    Public Class ConnectionWrapperTests
        Implements IDisposable

        Private ReadOnly _marker As String = "A-test " & Guid.NewGuid().ToString("N")
        Private ReadOnly _computerId As Integer = New Random().Next(900000000, 999999999)

        Public Sub Dispose() Implements IDisposable.Dispose
            TestDatabase.Scalar("DELETE FROM ticketdata WHERE Address = @marker", New MySqlParameter("@marker", _marker))
            TestDatabase.Scalar("DELETE FROM eventlogs WHERE ComputerID = @id", New MySqlParameter("@id", _computerId))
        End Sub

        <Fact>
        Public Sub CommitChanges_WritesBytesAsBytesAndNothingAsNull()
            Dim bytes As Byte() = {0, 1, 2, 250, 255}
            Dim withAttachment As New TicketData With {.Address = _marker, .Data = "with", .Attachment = bytes, .TicketDataDate = Now}
            Dim withoutAttachment As New TicketData With {.Address = _marker, .Data = "without", .Attachment = Nothing, .TicketDataDate = Now}
            Using uow = TestDatabase.CreateFactory().CreateUnitOfWork(New TestPermissions)
                uow.TicketData.Add(withAttachment)
                uow.TicketData.Add(withoutAttachment)
                uow.CommitChanges()
            End Using

            Assert.Equal(bytes, DirectCast(TestDatabase.Scalar("SELECT Attachment FROM ticketdata WHERE Address = @marker AND Data = 'with'", New MySqlParameter("@marker", _marker)), Byte()))
            Assert.Equal(1L, Convert.ToInt64(TestDatabase.Scalar("SELECT COUNT(*) FROM ticketdata WHERE Address = @marker AND Data = 'without' AND Attachment IS NULL", New MySqlParameter("@marker", _marker))))
        End Sub

        <Fact>
        Public Sub ExecuteSQLCommand_WritesDBNullAndNothingAsNull()
            For Each value In {DBNull.Value, Nothing}
                TestDatabase.CreateFactory().ExecuteSQLCommand("INSERT INTO ticketdata (Address, Data) VALUES (@marker, @data)",
                                                               New Dictionary(Of String, Object) From {{"@marker", _marker}, {"@data", value}})
            Next

            Assert.Equal(2L, Convert.ToInt64(TestDatabase.Scalar("SELECT COUNT(*) FROM ticketdata WHERE Address = @marker AND Data IS NULL", New MySqlParameter("@marker", _marker))))
        End Sub

        <Fact>
        Public Sub EventLogs_ReadsRowsOfTheTableWithoutKeyColumn()
            For Each eventId In {7, 8}
                TestDatabase.Scalar("INSERT INTO eventlogs (ComputerID, LogName, EventID, EventType, Source, TimeGen, Message) VALUES (@id, 'System', @eventId, 1, 'Disk', NOW(), 'bad block')",
                                    New MySqlParameter("@id", _computerId), New MySqlParameter("@eventId", eventId))
            Next

            Using uow = TestDatabase.CreateFactory().CreateUnitOfWork(New TestPermissions)
                Dim events = uow.EventLogs.GetAll().Where(Function(e) e.ComputerId = _computerId).OrderBy(Function(e) e.EventId).ToList()
                Assert.Equal({7, 8}, events.Select(Function(e) e.EventId).ToArray())
            End Using
        End Sub
    End Class
End Namespace
