Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Models
Imports MySql.Data.MySqlClient
Imports Xunit

Namespace EvvaLinData
    ''' <summary>
    ''' Reads of the computer screen's tiles through the data access: the network probe's counts
    ''' and a computer's drives.
    ''' </summary>
    Public Class AccessComputerTilesTests
        Implements IDisposable

        Private ReadOnly _computerId As Integer = New Random().Next(900000000, 999999999)

        Public Sub Dispose() Implements IDisposable.Dispose
            For Each statement In {"DELETE FROM networkdevices WHERE ComputerID = @id", "DELETE FROM eventlogs WHERE ComputerID = @id",
                                   "DELETE FROM probe_receivedsnmptraps WHERE ProbeId = @id", "DELETE FROM drives WHERE ComputerID = @id",
                                   "DELETE FROM computers WHERE ComputerID = @id", "DELETE FROM subgroupwchildren WHERE ComputerID = @id",
                                   "DELETE FROM computerpatchingstats WHERE ComputerID = @id", "DELETE FROM locations WHERE LocationID = @id",
                                   "DELETE FROM clients WHERE ClientID = @id"}
                TestDatabase.Scalar(statement, New MySqlParameter("@id", _computerId))
            Next
        End Sub

        <Fact>
        Public Sub ProbeCounts_CountTheProbesDevicesSyslogsAndRecentTraps()
            TestDatabase.Scalar("INSERT INTO networkdevices (ComputerID, Name) VALUES (@id, 'printer'), (@id, 'switch')", New MySqlParameter("@id", _computerId))
            TestDatabase.Scalar("INSERT INTO eventlogs (ComputerID, LogName, Source, TimeGen, Message) VALUES (@id, 'Syslog', 'Syslog Monitor', NOW(), 'up'), (@id, 'System', 'Disk', NOW(), 'bad')", New MySqlParameter("@id", _computerId))
            TestDatabase.Scalar("INSERT INTO probe_receivedsnmptraps (ProbeId, RecTime) VALUES (@id, NOW()), (@id, NOW() - INTERVAL 2 DAY)", New MySqlParameter("@id", _computerId))

            Using uow = New UnitOfWorkFactory("http://127.0.0.1/", "admin", "admin").CreateUnitOfWork()
                Assert.Equal(2, uow.ReportingReadOnlyRepository.GetProbeDetectedDevicesCountAsync(_computerId).Result)
                Assert.Equal(1, uow.ReportingReadOnlyRepository.GetProbeReceivedSyslogsCountAsync(_computerId).Result)
                Assert.Equal(1, uow.ReportingReadOnlyRepository.GetProbeReceivedTraps24HoursCountAsync(_computerId).Result)
            End Using
        End Sub

        <Fact>
        Public Sub DrivesByComputer_GiveTheComputersDrivesWithTheirFreePercentage()
            TestDatabase.Scalar("INSERT INTO drives (ComputerID, Letter, Size, Free, Internal) VALUES (@id, 'C', 2000, 500, 1)", New MySqlParameter("@id", _computerId))

            Using uow = New UnitOfWorkFactory("http://127.0.0.1/", "admin", "admin").CreateUnitOfWork()
                Dim drive As Drive = uow.Repository(Of Drive)().GetByComputerIdAsync(_computerId).Result.Single()
                Assert.Equal("C", drive.Letter)
                Assert.Equal(25, drive.FreePercentage)
            End Using
        End Sub

        <Fact>
        Public Sub PatchingStats_FilteredByTheGroupsOfTheirComputer_AndAgentStatusIsRead()
            TestDatabase.Scalar("INSERT INTO clients (ClientID, Name) VALUES (@id, 'A-test client')", New MySqlParameter("@id", _computerId))
            TestDatabase.Scalar("INSERT INTO locations (LocationID, ClientID, Name) VALUES (@id, @id, 'A-test site')", New MySqlParameter("@id", _computerId))
            TestDatabase.Scalar("INSERT INTO computers (ComputerID, Name, ClientID, LocationID, Domain, Permissions) VALUES (@id, 'A-test', @id, @id, 'WORKGROUP', '3|1|2|-1|2026-12-15 10:00:00|12')", New MySqlParameter("@id", _computerId))
            TestDatabase.Scalar("INSERT INTO subgroupwchildren (GroupID, ComputerID) VALUES (@group, @id)", New MySqlParameter("@group", _computerId Mod 100000), New MySqlParameter("@id", _computerId))
            TestDatabase.Scalar("INSERT INTO computerpatchingstats (ComputerID) VALUES (@id)", New MySqlParameter("@id", _computerId))

            Using uow = New UnitOfWorkFactory("http://127.0.0.1/", "admin", "admin").CreateUnitOfWork()
                Dim groupId As Integer = _computerId Mod 100000
                Dim stats = uow.ComputerPatchingStats.GetAll().Where(Function(cps) cps.Computer.GroupsWithChildren.Any(Function(g) g.GroupID = groupId)).ToList()
                Assert.Equal(_computerId, stats.Single().ComputerID)
                Assert.Equal(_computerId, stats.Single().Computer.ClientID)

                Dim computer As Computer = stats.Single().Computer
                Assert.Equal(3, computer.RunningCommandsCount)
                Assert.Equal(1, computer.PendingCommandsCount)
                Assert.Equal("Done", computer.ProbeScannerPosition)
                Assert.Equal(12, computer.ActiveThreadsCount)

                ' The membership window's list of computers (with client and location names).
                Dim stub = uow.ComputerStubs.GetAll().Where(Function(c) c.ComputerID = _computerId).Single()
                Assert.Equal("A-test", stub.ComputerName)
                Assert.Equal("A-test site", stub.Location)
            End Using
        End Sub
    End Class
End Namespace
