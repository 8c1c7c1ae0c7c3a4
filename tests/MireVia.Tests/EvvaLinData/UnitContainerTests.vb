Imports EvvaLin.Data.Access
Imports MySql.Data.MySqlClient
Imports Xunit

Namespace EvvaLinData
    ''' <summary>
    ''' The computer screen's event grid query (UnitContainer.EventLogStubs) with the criteria text
    ''' ComputerEventsListSource sends: one computer's rows, filtered by the grid's condition.
    ''' </summary>
    Public Class UnitContainerTests
        Implements IDisposable

        Private ReadOnly _computerId As Integer = 800000 + New Random().Next(99999)

        Public Sub Dispose() Implements IDisposable.Dispose
            TestDatabase.Scalar("DELETE FROM eventlogs WHERE ComputerID = @id", New MySqlParameter("@id", _computerId))
        End Sub

        <Fact>
        Public Sub EventLogStubs_FilterByComputerAndLog_ReadsOnlyMatchingRowsByKey()
            For Each row In {({"Application", "0", "first"}), ({"Application", "2", "second"}), ({"System", "0", "other log"})}
                TestDatabase.Scalar("INSERT INTO eventlogs (ComputerID, LogName, EventType, Message, Source, TimeGen) VALUES (@id, @log, @type, @msg, 'test', NOW())",
                                    New MySqlParameter("@id", _computerId), New MySqlParameter("@log", row(0)),
                                    New MySqlParameter("@type", CInt(row(1))), New MySqlParameter("@msg", row(2)))
            Next
            Dim criteria As String = $"AND(EQ(`ComputerId`,""{_computerId}""),EQ(`LogName`,""Application""))"

            Using uow = New UnitOfWorkFactory("http://127.0.0.1/", "admin", "admin").CreateUnitOfWork()
                Dim events = uow.UnitContainer.EventLogStubs
                Assert.Equal(2, events.GetEventLogStubsCriteriaInformation(criteria).GetValue().RowCount)
                ' Sorted by Message descending (NBLANK), as the grid asks.
                Dim keys = events.GetEventLogStubsEventKeys(criteria, "AND(NBLANK(`Message`))", -1).Execute().ToList()
                Assert.Equal(2, keys.Count)
                Dim rows = events.GetEventLogStubsEventViewByKeys(keys.Take(1).ToList(), criteria).Execute().ToList()
                Assert.Equal("second", rows.Single().Message)
                Assert.Equal("Warning", rows.Single().EventTypeText)
            End Using
        End Sub
    End Class
End Namespace
