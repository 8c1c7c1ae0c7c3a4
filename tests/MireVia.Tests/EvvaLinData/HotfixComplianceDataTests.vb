Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Models
Imports MySql.Data.MySqlClient
Imports Xunit

Namespace EvvaLinData
    ''' <summary>
    ''' The patch dashboard's compliance figures (severity and CVSS bars, the patch list and its page
    ''' count) over two devices of a client of their own and two patches.
    ''' </summary>
    Public Class HotfixComplianceDataTests
        Implements IDisposable

        Private ReadOnly _tag As String = Guid.NewGuid().ToString("N")
        Private ReadOnly _clientId As Integer
        Private ReadOnly _computers As New List(Of Integer)

        Public Sub New()
            _clientId = CInt(TestDatabase.Scalar("INSERT INTO clients (Name, Company) VALUES (@n, ''); SELECT LAST_INSERT_ID();", New MySqlParameter("@n", "J-" & _tag)))
            Dim firstId As Integer = 700000 + New Random().Next(99998)
            For i = 0 To 1
                TestDatabase.Scalar("INSERT INTO computers (ComputerID, ClientID, LocationID, Name) VALUES (@id, @c, 0, @n)", New MySqlParameter("@id", firstId + i), New MySqlParameter("@c", _clientId), New MySqlParameter("@n", "J-" & _tag & i))
                _computers.Add(firstId + i)
            Next
            ' Patch A: critical, CVSS 8.0; installed on the first device, failed on the second.
            ' Patch B: low, CVSS 2.0; installed on both.
            For Each p In {New With {.Id = "A" & _tag, .Severity = "Critical", .Cvss = 8.0}, New With {.Id = "B" & _tag, .Severity = "Low", .Cvss = 2.0}}
                TestDatabase.Scalar("INSERT INTO hotfixdata (HotFixID, OS, Title, Severity, CVSS) VALUES (@id, 'Win', @title, @sev, @cvss)",
                                    New MySqlParameter("@id", p.Id), New MySqlParameter("@title", "Title " & p.Id), New MySqlParameter("@sev", p.Severity), New MySqlParameter("@cvss", p.Cvss))
            Next
            InsertHotfix(_computers(0), "A" & _tag, installed:=1, failed:=0)
            InsertHotfix(_computers(1), "A" & _tag, installed:=0, failed:=1)
            InsertHotfix(_computers(0), "B" & _tag, installed:=1, failed:=0)
            InsertHotfix(_computers(1), "B" & _tag, installed:=1, failed:=0)
        End Sub

        Private Shared Sub InsertHotfix(computerId As Integer, hotfixId As String, installed As Integer, failed As Integer)
            TestDatabase.Scalar("INSERT INTO hotfix (ComputerID, HotFixID, OS, Installed, Failed) VALUES (@c, @h, 'Win', @i, @f)",
                                New MySqlParameter("@c", computerId), New MySqlParameter("@h", hotfixId), New MySqlParameter("@i", installed), New MySqlParameter("@f", failed))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            For Each id In _computers
                TestDatabase.Scalar("DELETE FROM hotfix WHERE ComputerID = @c", New MySqlParameter("@c", id))
                TestDatabase.Scalar("DELETE FROM computers WHERE ComputerID = @c", New MySqlParameter("@c", id))
            Next
            TestDatabase.Scalar("DELETE FROM hotfixdata WHERE HotFixID IN (@a, @b)", New MySqlParameter("@a", "A" & _tag), New MySqlParameter("@b", "B" & _tag))
            TestDatabase.Scalar("DELETE FROM clients WHERE ClientID = @c", New MySqlParameter("@c", _clientId))
        End Sub

        Private Function ClientFilter() As List(Of PatchingFilterItem)
            Return New List(Of PatchingFilterItem) From {New PatchingFilterItem With {.FilterType = FilterType.Client, .Value = _clientId.ToString()}}
        End Function

        <Fact>
        Public Sub SeverityAndCvssBars_CountInstallationsOfTheFilteredDevices()
            Using uow = New UnitOfWorkFactory("http://127.0.0.1", "admin", "admin").CreateUnitOfWork()
                Dim severity = uow.HotfixComplianceData.GetSeverityStats(ClientFilter()).Result
                Assert.Equal({2, 1, 2, 2, 0}, {severity.CriticalTotal, severity.CriticalInstalled, severity.LowTotal, severity.LowInstalled, severity.ImportantTotal})
                Dim cvss = uow.HotfixComplianceData.GetCVSSStats(ClientFilter()).Result
                Assert.Equal({2, 1, 0, 2, 2}, {cvss.HighTotal, cvss.HighInstalled, cvss.MediumTotal, cvss.LowTotal, cvss.LowInstalled})
            End Using
        End Sub

        <Fact>
        Public Sub PatchList_IsPagedBySortOrderAndNarrowedBySearchText()
            Using uow = New UnitOfWorkFactory("http://127.0.0.1", "admin", "admin").CreateUnitOfWork()
                Assert.Equal(2, uow.HotfixComplianceData.GetPatchComplianceItemCount(ClientFilter()).Result)

                ' Sort 1 (compliance): the half-installed patch A comes first.
                Dim first = uow.HotfixComplianceData.GetGroupedByKBComplianceData(ClientFilter(), 1, 0, 1).Result.Single()
                Assert.Equal("A" & _tag, first.HotFixID)
                Assert.Equal({1, 1, 0}, {first.SuccessCount, first.FailedCount, first.NotAttemptedCount})
                Assert.Equal(50.0, first.Compliance)
                Assert.Equal("B" & _tag, uow.HotfixComplianceData.GetGroupedByKBComplianceData(ClientFilter(), 1, 1, 1).Result.Single().HotFixID)

                Dim searched = ClientFilter()
                searched.Add(New PatchingFilterItem With {.FilterType = FilterType.SearchText, .Value = "Title B"})
                Assert.Equal(1, uow.HotfixComplianceData.GetPatchComplianceItemCount(searched).Result)
            End Using
        End Sub
    End Class
End Namespace
