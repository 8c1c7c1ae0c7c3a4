Imports EvvaLin.Data.Access
Imports MySql.Data.MySqlClient
Imports Xunit

Namespace EvvaLinData
    ''' <summary>
    ''' The other reads of the computer screen's tiles and the patch manager through the data
    ''' access, each from rows the test inserts for a computer (or group) of its own.
    ''' </summary>
    Public Class AccessTileReadsTests
        Implements IDisposable

        Private ReadOnly _id As Integer = New Random().Next(900000000, 999999999)

        Public Sub Dispose() Implements IDisposable.Dispose
            For Each statement In {"DELETE FROM eventlogs WHERE ComputerID = @id", "DELETE FROM probe_receivedsnmptraps WHERE ProbeId = @id",
                                   "DELETE FROM software WHERE computerid = @id", "DELETE FROM inv_operatingsystem WHERE computerid = @id",
                                   "DELETE FROM scheduledtasks WHERE ComputerID = @id", "DELETE FROM inv_devices WHERE ComputerID = @id",
                                   "DELETE FROM computerroledefinitions WHERE ComputerID = @id", "DELETE FROM patchgrouppolicies WHERE GroupID = @id",
                                   "DELETE FROM computerpatchingstatshistory WHERE ComputerID = @id",
                                   "DELETE FROM networkdevices WHERE ComputerID = @id", "DELETE FROM founddevice WHERE LocationId = @id",
                                   "DELETE FROM probe_syslogmonitors WHERE NetworkProbeID = @id", "DELETE FROM probe_snmptrapacceptancecriteria WHERE NetworkProbeID = @id",
                                   "DELETE FROM hotfixgroups WHERE GroupID = @id"}
                TestDatabase.Scalar(statement, New MySqlParameter("@id", _id))
            Next
        End Sub

        Private Sub Insert(sql As String)
            TestDatabase.Scalar(sql, New MySqlParameter("@id", _id))
        End Sub

        Private Shared Function Open() As Global.EvvaLin.Data.Access.Interfaces.IUnitOfWork
            Return New UnitOfWorkFactory("http://127.0.0.1/", "admin", "admin").CreateUnitOfWork()
        End Function

        <Fact>
        Public Sub NetworkProbeTile_ReadsItsEventsAndTraps()
            Insert("INSERT INTO eventlogs (ComputerID, LogName, EventID, Source, TimeGen, Message) VALUES (@id, 'Windows Update', 19, 'Microsoft-Windows-WindowsUpdateClient', NOW(), 'installed')")
            Insert("INSERT INTO probe_receivedsnmptraps (ProbeId, RecTime, Oid, TrapOid, TrapValue) VALUES (@id, NOW(), '1.3.6.1.2', '1.3.6.1.2.1', 'link down')")
            Insert("INSERT INTO probe_syslogmonitors (NetworkProbeID, Level, Keyword, Facility) VALUES (@id, 3, 'denied', 4)")
            Insert("INSERT INTO probe_snmptrapacceptancecriteria (NetworkProbeID, AcceptanceType, Value, IgnoreCase) VALUES (@id, 1, 'linkDown', 1)")

            Using uow = Open()
                Dim logged = uow.EventLogs.GetAll().Where(Function(e) e.ComputerID = _id AndAlso e.LogName = "Windows Update").ToList().Single()
                Assert.Equal(19, logged.EventId)
                Assert.Equal("Microsoft-Windows-WindowsUpdateClient", logged.EventSource)
                Assert.Equal("1.3.6.1.2.1", uow.ReceivedSnmpTraps.GetAll().Where(Function(t) t.NetworkProbeID = _id).ToList().Single().TrapOid)
                Assert.Equal("denied", uow.SyslogMonitors.GetAll().Where(Function(m) m.NetworkProbeID = _id).ToList().Single().Keyword)
                Assert.True(uow.SnmpTrapAcceptanceCriterias.GetAll().Where(Function(c) c.NetworkProbeID = _id).ToList().Single().IgnoreCase)
            End Using
        End Sub

        <Fact>
        Public Sub ComputerTiles_ReadSoftwareSystemTasksDevicesAndRoles()
            Insert("INSERT INTO software (computerid, name, Version, Location, Language) VALUES (@id, 'Editor', '2.1', 'C:\\Editor', 'en')")
            Insert("INSERT INTO inv_operatingsystem (computerid, Name) VALUES (@id, 'Microsoft Windows 10 Pro')")
            Insert("INSERT INTO scheduledtasks (ComputerID, Command, StartTime) VALUES (@id, 2, NOW())")
            Insert("INSERT INTO inv_devices (ComputerID, PNPDeviceID, Name) VALUES (@id, 'PCI\\VEN_8086', 'Ethernet')")
            Insert("INSERT INTO computerroledefinitions (ComputerID, RoleDefinitionId, CurrentlyDetected) VALUES (@id, 7, 1)")

            Using uow = Open()
                Dim software = uow.GetRepository(Of Global.EvvaLin.Data.Access.Models.Software)().Queryable().Where(Function(s) s.ComputerId = _id).ToList().Single()
                Assert.Equal("Editor", software.SoftwareName)
                Assert.Equal("C:\Editor", software.InstallPath)
                Assert.Equal("Microsoft Windows 10 Pro", uow.DeviceCollectionAgentInfoFT.GetAll().Where(Function(a) a.ComputerID = _id).Select(Function(a) a.OS).ToList().Single())
                Assert.Equal(2, uow.ScheduledTasks.GetScheduledTasksForComputer(_id).Result.Single().Command)
                Assert.Equal("Ethernet", uow.InventoryDevices.GetAll().Where(Function(d) d.ComputerId = _id).ToList().Single().Name)
                Assert.Equal(7, uow.ComputerRoleDefinitions.GetAll().Where(Function(r) r.ComputerId = _id).ToList().Single().RoleDefinitionId)
                Assert.Equal(1L, uow.GetDataValueAsync(Of Long)("SELECT COUNT(*) FROM software WHERE computerid = " & _id).Result)
            End Using
        End Sub

        <Fact>
        Public Sub MonitorsTile_ListsAPassingMonitorWithAZeroInterval()
            ' Rows with ids 943xxx: a passing ping monitor of computer 943001 with interval 0.
            Try
                TestDatabase.Scalar("INSERT INTO agents (AgentID, ComputerID, Name, CheckAction, AlertAction, `Where`, `interval`) VALUES (943001, 943001, 'tiles test ping', 1, 1, '127.0.0.1', 0)")
                TestDatabase.Scalar("INSERT INTO h_agents (AgentID, Checks, LastSuccessDate, LastFailDate, LastWarningDate) VALUES (943001, 5, NOW(), NOW() - INTERVAL 1 DAY, NOW() - INTERVAL 2 DAY)")

                Dim repo As New Global.MireVia.ComputerScreen.Repos.MonitorMaxTileRepo(New Global.MireVia.EvvaLinConnection.EvvaLinConnectionFactory(), TestSession.NewConfig())
                Dim monitor = repo.GetMonitors(943001).Single()
                Assert.Equal("tiles test ping", monitor.Name)
                Assert.Equal(Global.EvvaLinCommon.ManagedEnums.MonitorState.Pass, monitor.State)
            Finally
                TestDatabase.Scalar("DELETE FROM agents WHERE AgentID = 943001")
                TestDatabase.Scalar("DELETE FROM h_agents WHERE AgentID = 943001")
            End Try
        End Sub

        <Fact>
        Public Sub PatchManager_ReadsGroupsHistoryAndDevices()
            Insert("INSERT INTO patchgrouppolicies (GroupID, computerLeveloverride, GroupName, Priority) VALUES (@id, 0, 'A-test patch group', 4)")
            Insert("INSERT INTO computerpatchingstatshistory (ComputerID, PendingReboot) VALUES (@id, 1)")
            Insert("INSERT INTO networkdevices (ComputerID, Name, LocationID) VALUES (@id, 'A-test switch', 3)")
            Insert("INSERT INTO founddevice (LocationId, IpAddress, LastUpdate) VALUES (@id, '10.0.0.9', NOW())")
            Insert("INSERT INTO hotfixgroups (GroupID, HotFixID, Approved) VALUES (@id, 'KB5034441', 1)")

            Using uow = Open()
                Dim group = uow.V_PatchGroupInfos.GetAll().Where(Function(g) g.GroupID = _id).ToList().Single()
                Assert.Equal("A-test patch group", group.GroupName)
                Assert.Equal(4, group.Priority)
                Assert.Equal(1, uow.ComputerPatchingStatsHistory.GetAll().Where(Function(h) h.ComputerID = _id).ToList().Single().PendingReboot)
                Assert.Equal("A-test switch", uow.NetworkDevices.GetAll().Where(Function(n) n.ComputerID = _id).ToList().Single().Name)
                Assert.Equal("10.0.0.9", uow.FoundDevices.GetAll().Where(Function(f) f.LocationId = _id).ToList().Single().IpAddress)
                Assert.Equal("KB5034441", uow.HotfixGroups.GetAll().Where(Function(h) h.GroupID = _id).ToList().Single().HotFixID)
            End Using
        End Sub
    End Class
End Namespace
