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
            For Each cmd In {New With {.Status = 2, .Updated = "2026-01-01 10:00:00"}, New With {.Status = 4, .Updated = "2026-01-02 10:00:00"}, New With {.Status = 0, .Updated = "2026-01-03 10:00:00"}}
                TestDatabase.Scalar("INSERT INTO commands (ComputerID, Command, Status, DateUpdated, Parameters, output) VALUES (@c, 100, @s, @d, '', '')",
                                    New MySqlParameter("@c", computerId), New MySqlParameter("@s", cmd.Status), New MySqlParameter("@d", cmd.Updated))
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

        <Fact>
        Public Sub DeviceMaintenance_ReadsTheCurrentModeAndTheQueuedWindows()
            Dim computerId As Integer = 500000 + New Random().Next(99999)
            TestDatabase.Scalar("INSERT INTO maintenancemode (ComputerID, TimeStart, Durration, Mode, UserID) VALUES (@c, '2026-02-03 04:05:06', 90, 3, 1)", New MySqlParameter("@c", computerId))
            For i = 1 To 2
                TestDatabase.Scalar("INSERT INTO maintenancemodequeue (ComputerID, TimeStart, Duration, Mode, Comments, UserID) VALUES (@c, '2026-03-01', @d, 1, 'q', 1)", New MySqlParameter("@c", computerId), New MySqlParameter("@d", i * 10))
            Next
            Try
                Using uow = CreateFactory().CreateUnitOfWork()
                    Dim current = (From c In uow.ComputerMaintenanceSettings.GetAll Where c.ComputerID = computerId).FirstOrDefault
                    Assert.Equal(90, current.Duration)
                    Assert.Equal(New DateTime(2026, 2, 3, 4, 5, 6), current.TimeStart)
                    Dim windows = (From c In uow.ComputerMaintenanceQueue.GetAll Where c.ComputerID = computerId).ToList
                    Assert.Equal({10, 20}, windows.OrderBy(Function(w) w.QueueID).Select(Function(w) w.Duration).ToArray())
                End Using
            Finally
                TestDatabase.Scalar("DELETE FROM maintenancemode WHERE ComputerID = @c", New MySqlParameter("@c", computerId))
                TestDatabase.Scalar("DELETE FROM maintenancemodequeue WHERE ComputerID = @c", New MySqlParameter("@c", computerId))
            End Try
        End Sub

        <Fact>
        Public Sub AlertTemplatesAndApprovalCategories_AreListed()
            Dim templateId As Integer = 400000 + New Random().Next(99999)
            TestDatabase.Scalar("INSERT INTO alerttemplate (AlertActionID, Name) VALUES (@id, @name)", New MySqlParameter("@id", templateId), New MySqlParameter("@name", _name))
            Dim categoryId As Integer = CInt(TestDatabase.Scalar("INSERT INTO approvalpolicycategories (CategoryName) VALUES (@name); SELECT LAST_INSERT_ID();", New MySqlParameter("@name", _name)))
            Try
                Using uow = CreateFactory().CreateUnitOfWork()
                    Assert.Equal(_name, uow.AlertTemplates.GetAll().ToDictionary(Function(a) a.AlertActionId, Function(a) a)(templateId).Name)
                    Assert.Contains(uow.ApprovalPolicyCategories.GetAll().ToList(), Function(c) c.Id = categoryId AndAlso c.CategoryName = _name)
                End Using
            Finally
                TestDatabase.Scalar("DELETE FROM alerttemplate WHERE AlertActionID = @id", New MySqlParameter("@id", templateId))
                TestDatabase.Scalar("DELETE FROM approvalpolicycategories WHERE Id = @id", New MySqlParameter("@id", categoryId))
            End Try
        End Sub

        <Fact>
        Public Sub ProbeCommand_QueuedGetsItsIdAndIsPolledFromIt()
            Dim probeId As Integer = 300000 + New Random().Next(99999)
            Try
                Dim command As New ProbeCommand With {.ProbeId = probeId, .Command = 7, .Parameters = String.Empty, .Status = 0, .FastTalk = 1, .Output = String.Empty, .DateUpdated = DateTime.Now()}
                Using uow = CreateFactory().CreateUnitOfWork()
                    uow.ProbeCommands.Add(command)
                    uow.CommitChanges(False)
                End Using
                Assert.True(command.CmdId > 0)

                TestDatabase.Scalar("UPDATE probecommands SET Status = 3, Output = 'done' WHERE CmdId = @id", New MySqlParameter("@id", command.CmdId))
                Using uow = CreateFactory().CreateUnitOfWork()
                    Dim polled = (From nc In uow.ProbeCommands.GetAll() Where nc.CmdId >= command.CmdId AndAlso nc.ProbeId = probeId).ToDictionary(Function(c) c.CmdId, Function(c) c)
                    Assert.Equal(3, polled(command.CmdId).Status)
                    Assert.Equal("done", polled(command.CmdId).Output)
                End Using
            Finally
                TestDatabase.Scalar("DELETE FROM probecommands WHERE ProbeId = @p", New MySqlParameter("@p", probeId))
            End Try
        End Sub

        <Fact>
        Public Sub GroupMembership_ListsDirectAndInheritedMembers()
            Dim groupId As Integer = 200000 + New Random().Next(99999)
            TestDatabase.Scalar("INSERT INTO subgroups (GroupID, ComputerID) VALUES (@g, 11)", New MySqlParameter("@g", groupId))
            TestDatabase.Scalar("INSERT INTO subgroupwchildren (GroupID, ComputerID) VALUES (@g, 11), (@g, 12)", New MySqlParameter("@g", groupId))
            Try
                Using uow = CreateFactory().CreateUnitOfWork()
                    Assert.Equal({11}, (From x In uow.SubGroups.GetAll Where x.GroupID = groupId Select x.ComputerID).ToArray())
                    Assert.Equal({11, 12}, (From x In uow.SubGroupsWithChildren.GetAll Where x.GroupID = groupId Order By x.ComputerID Select x.ComputerID).ToArray())
                End Using
            Finally
                TestDatabase.Scalar("DELETE FROM subgroups WHERE GroupID = @g", New MySqlParameter("@g", groupId))
                TestDatabase.Scalar("DELETE FROM subgroupwchildren WHERE GroupID = @g", New MySqlParameter("@g", groupId))
            End Try
        End Sub

        <Fact>
        Public Sub ExtraFieldValues_OfADevice_ComeAfterTheirDefaultsPerField()
            Dim fieldId As Integer = 900000 + New Random().Next(99999)
            Dim deviceId As Integer = 123456
            TestDatabase.Scalar("INSERT INTO extrafielddata (ID, ExtraFieldID, Value) VALUES (0, @f, 'default'), (@d, @f, 'own')", New MySqlParameter("@f", fieldId), New MySqlParameter("@d", deviceId))
            Try
                Using uow = CreateFactory().CreateUnitOfWork()
                    Dim values = EvvaLin.Data.Access.Interfaces.ToListAsync(From efd In uow.ExtraFieldData.GetAll.OrderBy(Function(e) e.ExtraFieldID).ThenByDescending(Function(e) e.ID) Where efd.ExtraFieldID = fieldId AndAlso (efd.ID = 0 OrElse efd.ID = deviceId)).Result
                    Assert.Equal({"own", "default"}, values.Select(Function(v) v.Value).ToArray())
                End Using
            Finally
                TestDatabase.Scalar("DELETE FROM extrafielddata WHERE ExtraFieldID = @f", New MySqlParameter("@f", fieldId))
            End Try
        End Sub

        <Fact>
        Public Sub CvssDetails_AreFoundByKbAndOsOrByProductKey()
            Dim kb As String = "KB" & _name.GetHashCode().ToString("X")
            TestDatabase.Scalar("INSERT INTO patchcvssinfo (KbID, OS, CVEID, CVSSScore, SeverityText, PublishDate) VALUES (@kb, 'Win10', 'CVE-1', 7.5, 'Important', '2026-01-02'), (@kb, 'Win11', 'CVE-2', 5, 'Moderate', '2026-01-02')", New MySqlParameter("@kb", kb))
            TestDatabase.Scalar("INSERT INTO thirdpartycvssinfo (LTProductKey, CVEID, StartVersion, EndVersion, CVSSScore) VALUES (@kb, 'CVE-3', '1.0', '1.9', 9.1)", New MySqlParameter("@kb", kb))
            Try
                Using uow = CreateFactory().CreateUnitOfWork()
                    Dim microsoft = uow.PatchCVSSInfos.GetAll().Where(Function(x) x.KbID = kb And x.OS = "Win10").ToList()
                    Assert.Equal(7.5, microsoft.Single().CVSSScore)
                    Assert.Equal("1.9", uow.ThirdPartyCvssInfos.GetAll().Where(Function(x) x.LTProductKey = kb).Single().EndVersion)
                End Using
            Finally
                TestDatabase.Scalar("DELETE FROM patchcvssinfo WHERE KbID = @kb", New MySqlParameter("@kb", kb))
                TestDatabase.Scalar("DELETE FROM thirdpartycvssinfo WHERE LTProductKey = @kb", New MySqlParameter("@kb", kb))
            End Try
        End Sub
    End Class
End Namespace
