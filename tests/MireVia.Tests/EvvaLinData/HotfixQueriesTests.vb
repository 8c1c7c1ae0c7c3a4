Imports EvvaLin.Data.Access
Imports MySql.Data.MySqlClient
Imports Xunit

Namespace EvvaLinData
    ''' <summary>
    ''' The patch manager's lists (UnitContainer.Hotfixes) over one device with an installed and a
    ''' failed patch, keyed as DeviceSummaryListSource and DevicePatchSummaryListSource key them.
    ''' </summary>
    Public Class HotfixQueriesTests
        Implements IDisposable

        Private ReadOnly _computerId As Integer = 900000 + New Random().Next(99999)
        Private ReadOnly _installed As Guid = Guid.NewGuid()
        Private ReadOnly _failed As Guid = Guid.NewGuid()

        Public Sub Dispose() Implements IDisposable.Dispose
            Dim id As New MySqlParameter("@id", _computerId)
            TestDatabase.Scalar("DELETE FROM hotfix WHERE ComputerID = @id", id)
            TestDatabase.Scalar("DELETE FROM computerpatchingstats WHERE computerid = @id", New MySqlParameter("@id", _computerId))
            TestDatabase.Scalar("DELETE FROM usersec WHERE ComputerID = @id", New MySqlParameter("@id", _computerId))
            TestDatabase.Scalar("DELETE FROM computers WHERE ComputerID = @id", New MySqlParameter("@id", _computerId))
            TestDatabase.Scalar("DELETE FROM hotfixdata WHERE HotFixID IN (@a, @b)", New MySqlParameter("@a", _installed.ToString()), New MySqlParameter("@b", _failed.ToString()))
        End Sub

        <Fact>
        Public Sub Hotfixes_DeviceWithInstalledAndFailedPatch_CountsAndReadsPatchesByKey()
            TestDatabase.Scalar("INSERT INTO computers (ComputerID, Name, OS) VALUES (@id, 'pm-test', 'Windows 10')", New MySqlParameter("@id", _computerId))
            TestDatabase.Scalar("INSERT INTO computerpatchingstats (computerid, overallcompliance) VALUES (@id, 50)", New MySqlParameter("@id", _computerId))
            For Each row In {({_installed.ToString(), "1", "0", "Installed update"}), ({_failed.ToString(), "0", "1", "Failed update"})}
                TestDatabase.Scalar("INSERT INTO hotfix (ComputerID, HotFixID, os, Installed, Failed) VALUES (@id, @hf, 'Windows 10', @inst, @fail)",
                                    New MySqlParameter("@id", _computerId), New MySqlParameter("@hf", row(0)),
                                    New MySqlParameter("@inst", CInt(row(1))), New MySqlParameter("@fail", CInt(row(2))))
                TestDatabase.Scalar("INSERT INTO hotfixdata (HotFixID, OS, Title) VALUES (@hf, 'Windows 10', @title)",
                                    New MySqlParameter("@hf", row(0)), New MySqlParameter("@title", row(3)))
            Next
            ' The form EvvaLinCriteria.ConvertToExpression gives CreateCriteriaEquals("`Patch`.`ComputerID`", id).
            Dim criteria As String = $"EQ(`&t;Patch&t;.&t;ComputerID&t;`,""{_computerId}"")"

            Using uow = New UnitOfWorkFactory("http://127.0.0.1/", "admin", "admin").CreateUnitOfWork()
                Dim hotfixes = uow.UnitContainer.Hotfixes
                Dim device = hotfixes.GetDeviceSummariesByKeys(New List(Of Integer) From {_computerId}, 0, 0).Execute().Single()
                Assert.Equal("pm-test", device.ComputerName)
                Assert.Equal(1, device.PatchesStatCurrentSuccess)
                Assert.Equal(1, device.PatchesStatCurrentFailed)
                Assert.Equal(0, device.PatchesStatCurrentUnattempted)

                Dim keys = hotfixes.GetDevicePatchSummaryKeys(criteria, "AND(BLANK(`Title`))", -1).Execute().ToList()
                Assert.Equal({$"{_computerId},{_failed}", $"{_computerId},{_installed}"}, keys)
                Dim patch = hotfixes.GetDevicePatchSummariesByKeys(keys.Take(1).ToList()).Execute().Single()
                Assert.Equal("Failed update", patch.Title)
                Assert.True(patch.Failed)
                Assert.Equal(_failed, patch.PatchGUID)
            End Using
        End Sub

        <Fact>
        Public Sub DevicesListSource_OnlineDeviceThatIsNotIdle_ReadsAsConnected()
            TestSession.SignIn()
            TestDatabase.Scalar("INSERT INTO computers (ComputerID, Name, OS, LastContact, IdleTime) VALUES (@id, 'pm-test', 'Microsoft Windows 10', NOW(), 10)", New MySqlParameter("@id", _computerId))
            TestDatabase.Scalar("INSERT INTO computerpatchingstats (computerid) VALUES (@id)", New MySqlParameter("@id", _computerId))
            TestDatabase.Scalar("INSERT INTO usersec (UserID, ComputerID) VALUES (@id, @id)", New MySqlParameter("@id", _computerId))

            Dim source As New MireVia.PatchManagerDevicesListSource(_computerId) With {.Filters = New List(Of Models.PatchingFilterItem)}
            Dim device = source.GetPageRowsByKeys(Nothing, New List(Of Object) From {_computerId})(_computerId)
            Assert.Equal("true", device.Connected)
            Assert.Equal("false", device.Idle)
        End Sub
    End Class
End Namespace
