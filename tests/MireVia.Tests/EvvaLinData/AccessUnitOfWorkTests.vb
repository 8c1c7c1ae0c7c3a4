Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Models
Imports MySql.Data.MySqlClient
Imports Xunit

Namespace EvvaLinData
    ''' <summary>
    ''' The console's data access (EvvaLin.Data.Access) as the patch manager uses it: a factory made
    ''' from the server address and the session's credentials, repositories over MariaDB.
    ''' </summary>
    Public Class AccessUnitOfWorkTests
        Implements IDisposable

        Private ReadOnly _name As String = "J-test " & Guid.NewGuid().ToString("N")

        Public Sub Dispose() Implements IDisposable.Dispose
            For Each statement As String In {"DELETE FROM installsoftwarepolicies WHERE Name = @name",
                             "DELETE FROM rebootpolicies WHERE Name = @name",
                             "DELETE FROM patchgroupapprovalpolicies WHERE GroupName = @name",
                             "DELETE FROM patchgrouppolicies WHERE GroupName = @name",
                             "DELETE r FROM patchfilteritemrelations r JOIN patchfilters f ON f.ID = r.PatchFilterID WHERE f.FilterName = @name",
                             "DELETE FROM patchfilters WHERE FilterName = @name",
                             "DELETE FROM patchfilteritems WHERE Name = @name",
                             "DELETE FROM patchmanagersettings WHERE Name = @name",
                             "DELETE FROM mastergroups WHERE Name = @name"}
                TestDatabase.Scalar(statement, New MySqlParameter("@name", _name))
            Next
        End Sub

        Private Shared Function CreateFactory() As UnitOfWorkFactory
            ' The console passes objConfig.WebServerAddress: the database is on that host.
            Return New UnitOfWorkFactory("http://127.0.0.1/", "admin", "admin")
        End Function

        <Fact>
        Public Sub InstallPolicy_AddedAndCommitted_IsReadBackAndUpdated()
            Dim id As Integer
            Using uow = CreateFactory().CreateUnitOfWork()
                Dim policy As New InstallSoftwarePolicy With {.Name = _name, .Options = 5, .LastDay = True, .BeforeScript = "", .AfterScript = "", .IsThirdParty = True}
                uow.InstallSoftwarePolicies.Add(policy)
                uow.CommitChanges(False)
                id = policy.ID
                Assert.True(id > 0)
            End Using

            Using uow = CreateFactory().CreateUnitOfWork()
                Dim stored = (From p In uow.InstallSoftwarePolicies.GetAll() Where p.IsThirdParty = True AndAlso p.ID = id).Single()
                Assert.Equal(_name, stored.Name)
                Assert.True(stored.LastDay)
                Assert.Equal(5, stored.Options)
                stored.Options = 7
                uow.InstallSoftwarePolicies.Update(stored)
                uow.CommitChanges()
            End Using
            Assert.Equal(7, CInt(TestDatabase.Scalar("SELECT Options FROM installsoftwarepolicies WHERE ID = @id", New MySqlParameter("@id", id))))
        End Sub

        <Fact>
        Public Sub DeviceOverride_IsReadThroughTheOverridesView_WithItsPolicyNames()
            Dim computerId As Integer = 900000 + New Random().Next(99999)
            Using uow = CreateFactory().CreateUnitOfWork()
                Dim reboot As New RebootPolicy With {.Name = _name, .BeforeScript = "", .AfterScript = ""}
                uow.RebootPolicies.Add(reboot)
                uow.CommitChanges(False)
                uow.PatchGroupPolicies.Add(New PatchGroupPolicy With {.GroupID = -1, .GroupName = _name, .Priority = -1, .InstallPolicy = -1, .SoftwarePolicy = -1, .RebootPolicy = reboot.ID, .ComputerLevelOverride = computerId})
                uow.PatchGroupApprovalPolicies.Add(New PatchGroupApprovalPolicy With {.GroupID = -1, .ApprovalPolicyID = 1, .ComputerLevelOverride = computerId, .GroupName = _name, .PolicyName = "p", .SetBy = "admin", .SetTime = Date.Now})
                uow.CommitChanges(False)
            End Using

            Using uow = CreateFactory().CreateUnitOfWork()
                Dim override = uow.V_PMComputerLevelOverrides.GetAll().FirstOrDefault(Function(x) x.ComputerLevelOverride = computerId)
                Assert.NotNull(override)
                Assert.Equal(_name, override.RebootPolicy)
                Assert.Equal(-1, override.InstallPolicyID)
                Assert.Equal(1, override.ApprovalPolicies)
                Assert.Equal(0, uow.V_PMComputerPatchingGroups.GetAll().Count(Function(x) x.ComputerID = computerId))
            End Using
        End Sub

        <Fact>
        Public Sub PatchFilter_ItemsAreLinkedAndUnlinkedById()
            Dim itemId As Integer = CInt(TestDatabase.Scalar("INSERT INTO patchfilteritems (Name, Category, Value) VALUES (@name, 3, '2'); SELECT LAST_INSERT_ID();", New MySqlParameter("@name", _name)))
            Dim filterId As Integer
            Using uow = CreateFactory().CreateUnitOfWork()
                Dim filter As New PatchFilter With {.FilterName = _name, .UserID = 0}
                uow.PatchFilters.Add(filter)
                uow.PatchFilters.AddPatchFilterItemById(filter, itemId)
                uow.CommitChanges()
                filterId = filter.ID
            End Using

            Using uow = CreateFactory().CreateUnitOfWork()
                Dim items = uow.PatchFilters.GetAll().Where(Function(p) p.ID = filterId).Take(1).Select(Function(p) New With {.Name = p.FilterName, .PatchFilterItems = p.PatchFilterItems}).ToList().Select(Function(p) p.PatchFilterItems.ToList()).First()
                Assert.Equal("2", items.Single().Value)
                Dim filter = uow.PatchFilters.GetAll().First(Function(p) p.ID = filterId)
                uow.PatchFilters.RemovePatchFilterItemById(filter, itemId)
                uow.CommitChanges()
            End Using
            Assert.Equal(0L, CLng(TestDatabase.Scalar("SELECT COUNT(*) FROM patchfilteritemrelations WHERE PatchFilterID = @id", New MySqlParameter("@id", filterId))))
        End Sub

        <Fact>
        Public Sub MasterGroup_ComesWithTheColumnsOfTheDataModelAndItsGuid()
            Dim guid As String = System.Guid.NewGuid().ToString()
            Dim groupId As Integer
            Using uow = CreateFactory().CreateUnitOfWork()
                Dim group As New MasterGroup With {.Name = _name, .FullName = "Patching." & _name, .GUID = guid, .GroupType = 2, .ParentID = 0, .Parents = ",", .Children = ",", .Notes = String.Empty, .MaintWindowApplied = Now()}
                uow.MasterGroups.Add(group)
                uow.CommitChanges(False)
                groupId = group.GroupID
            End Using

            Using uow = CreateFactory().CreateUnitOfWork()
                Dim stored = (From x In uow.MasterGroups.GetAll() Where x.GUID = guid).Single()
                Assert.Equal(groupId, stored.GroupID)
                Assert.Equal("Patching." & _name, stored.FullName)
                Assert.Equal(2, stored.GroupType)
            End Using
        End Sub

        <Fact>
        Public Sub ProbeConfig_OfAProbe_IsReadWithItsEmptySettingsLeftEmpty()
            Dim probeId As Integer = 800000 + New Random().Next(99999)
            TestDatabase.Scalar("INSERT INTO probeconfig (ProbeID, ScanFrequency, Usernames, EvvalinPush, CommunityStrings, TftpPort) VALUES (@id, 4, '3,7', 1, 'public', 69)", New MySqlParameter("@id", probeId))
            Try
                Using uow = CreateFactory().CreateUnitOfWork()
                    Dim config = System.Data.Entity.QueryableExtensions.FirstOrDefaultAsync(uow.ProbeConfigs.GetAll().Where(Function(p) p.ProbeID = probeId)).Result
                    Assert.Equal(4, config.ScanFrequency)
                    Assert.False(config.PingTimeout.HasValue)
                    Assert.Equal("3,7", config.Usernames)
                    Assert.Equal(1, config.EvvalinPush)
                End Using
            Finally
                TestDatabase.Scalar("DELETE FROM probeconfig WHERE ProbeID = @id", New MySqlParameter("@id", probeId))
            End Try
        End Sub

        <Fact>
        Public Sub RebootPolicyCategories_AreReadFromTicketAndReportCategories()
            Dim infoId As Integer = CInt(TestDatabase.Scalar("INSERT INTO infocategories (CategoryName) VALUES (@name); SELECT LAST_INSERT_ID();", New MySqlParameter("@name", _name)))
            Dim reportId As Integer = CInt(TestDatabase.Scalar("INSERT INTO reportcategory (Name) VALUES (@name); SELECT LAST_INSERT_ID();", New MySqlParameter("@name", _name)))
            Try
                Using uow = CreateFactory().CreateUnitOfWork()
                    Assert.Equal(_name, uow.InfoCategories.GetAll().Where(Function(i) i.Id = infoId).Select(Function(x) x.CategoryName).FirstOrDefault())
                    Assert.Equal(_name, uow.ReportCategories.GetAll().Where(Function(i) i.ID = reportId).Select(Function(x) x.Name).FirstOrDefault())
                End Using
            Finally
                TestDatabase.Scalar("DELETE FROM infocategories WHERE Id = @id", New MySqlParameter("@id", infoId))
                TestDatabase.Scalar("DELETE FROM reportcategory WHERE ID = @id", New MySqlParameter("@id", reportId))
            End Try
        End Sub

        <Fact>
        Public Sub AutoJoinSearchesAndPolicyScripts_AreListed()
            Dim sensId As Integer = CInt(TestDatabase.Scalar("INSERT INTO sensorchecks (Name, QueryType, `SQL`) VALUES (@name, 4, 'SELECT 1'); SELECT LAST_INSERT_ID();", New MySqlParameter("@name", _name)))
            Dim scriptGuid As String = Guid.NewGuid().ToString()
            Dim scriptId As Integer = CInt(TestDatabase.Scalar("INSERT INTO lt_scripts (ScriptName, ScriptGuid) VALUES (@name, @guid); SELECT LAST_INSERT_ID();", New MySqlParameter("@name", _name), New MySqlParameter("@guid", scriptGuid)))
            Try
                Using uow = CreateFactory().CreateUnitOfWork()
                    Dim search = uow.SensorChecks.GetAll().Where(Function(x) x.QueryType = 4).OrderBy(Function(x) x.Name).ToList().Single(Function(x) x.SensID = sensId)
                    Assert.Equal("SELECT 1", search.SQL)
                    Assert.Equal(scriptGuid, uow.CurrentScripts.GetAll().Where(Function(c) c.ScriptName = _name).Select(Function(c) c.ScriptGuid).Single())
                End Using
            Finally
                TestDatabase.Scalar("DELETE FROM sensorchecks WHERE SensID = @id", New MySqlParameter("@id", sensId))
                TestDatabase.Scalar("DELETE FROM lt_scripts WHERE ScriptID = @id", New MySqlParameter("@id", scriptId))
            End Try
        End Sub

        <Fact>
        Public Sub DeviceCommands_AreCountedByStateAndTheLatestComeFirst()
            Dim computerId As Integer = 600000 + New Random().Next(99999)
            For Each c In {New With {.Status = 2, .Updated = "2026-01-01 10:00:00"}, New With {.Status = 4, .Updated = "2026-01-02 10:00:00"}, New With {.Status = 0, .Updated = "2026-01-03 10:00:00"}}
                TestDatabase.Scalar("INSERT INTO commands (ComputerID, Command, Status, DateUpdated, Parameters, output) VALUES (@c, 100, @s, @d, '', '')",
                                    New MySqlParameter("@c", computerId), New MySqlParameter("@s", c.Status), New MySqlParameter("@d", c.Updated))
            Next
            Try
                Using uow = CreateFactory().CreateUnitOfWork()
                    Dim active = EvvaLin.Data.Access.Interfaces.CountAsync(uow.Commands.GetAll().Where(Function(rc) rc.ComputerID.Value = computerId AndAlso (rc.Status = 2 OrElse rc.Status = 1 OrElse rc.Status = 0))).Result
                    Assert.Equal(2, active)
                    Dim latest = EvvaLin.Data.Access.Interfaces.TakeAsync(uow.Commands.GetAll().Where(Function(c) c.ComputerID.Value = computerId).OrderByDescending(Function(c) c.DateUpdated), 2).Result
                    Assert.Equal({0, 4}, latest.Select(Function(c) c.Status).ToArray())
                End Using
            Finally
                TestDatabase.Scalar("DELETE FROM commands WHERE ComputerID = @c", New MySqlParameter("@c", computerId))
            End Try
        End Sub
    End Class
End Namespace
