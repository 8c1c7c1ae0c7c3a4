Imports EvvaLin.Data
Imports EvvaLin.Data.Models
Imports MySql.Data.MySqlClient
Imports Xunit

Namespace EvvaLinData
    ''' <summary>
    ''' UnitOfWorkFactory and UnitOfWork of EvvaLin.Data against the MariaDB of the tests, through
    ''' the connection wrapper and the MySQL Entity Framework provider.
    ''' </summary>
    Public Class UnitOfWorkTests
        Implements IDisposable

        Private ReadOnly _clientName As String = "B-test " & Guid.NewGuid().ToString("N")

        Public Sub Dispose() Implements IDisposable.Dispose
            TestDatabase.Scalar("DELETE FROM clients WHERE Name = @name", New MySqlParameter("@name", _clientName))
        End Sub

        Private Function InsertClient(company As String) As Integer
            Return CInt(TestDatabase.Scalar("INSERT INTO clients (Name, Company) VALUES (@name, @company); SELECT LAST_INSERT_ID();",
                                            New MySqlParameter("@name", _clientName), New MySqlParameter("@company", company)))
        End Function

        <Fact>
        Public Sub CreateUnitOfWork_ForUserPermissions_LinksPermissionsToTheUnitOfWork()
            Dim permissions As New TestPermissions
            Using uow = TestDatabase.CreateFactory().CreateUnitOfWork(permissions)
                Assert.Same(uow, permissions.UnitOfWork)
                Assert.Same(permissions, uow.AccessPermissions)
            End Using

            ' Without system settings a login that does not use the user's credentials is refused.
            Dim systemLogin As New TestPermissions With {.UseUserCredentialsForLogin = False}
            Assert.Throws(Of ArgumentException)(Sub() TestDatabase.CreateFactory().CreateUnitOfWork(systemLogin))
        End Sub

        <Fact>
        Public Sub Repository_ReadsAndSavesAnEntity()
            Dim clientId As Integer = InsertClient("Before")

            Using uow = TestDatabase.CreateFactory().CreateUnitOfWork(New TestPermissions)
                Dim client As Client = uow.Clients.GetAll().SingleOrDefault(Function(c) c.ClientID = clientId)
                Assert.NotNull(client)
                Assert.Equal(_clientName, client.Name)
                Assert.Equal("Before", client.Company)

                client.Company = "After"
                uow.CommitChanges()
            End Using

            Assert.Equal("After", CStr(TestDatabase.Scalar("SELECT Company FROM clients WHERE ClientID = @id", New MySqlParameter("@id", clientId))))

            ' A new entity added through the repository gets the key the server gave it.
            Using uow = TestDatabase.CreateFactory().CreateUnitOfWork(New TestPermissions)
                Dim added As New Client With {.Name = _clientName, .Company = "Added"}
                uow.Clients.Add(added)
                uow.CommitChanges()
                Assert.True(added.ClientID > 0)
                Assert.Equal("Added", CStr(TestDatabase.Scalar("SELECT Company FROM clients WHERE ClientID = @id", New MySqlParameter("@id", added.ClientID))))
            End Using
        End Sub

        <Fact>
        Public Sub CommitChanges_DeniedModification_RollsBackAndThrows()
            Dim deniedId As Integer = InsertClient("Denied")
            Dim otherId As Integer = InsertClient("Other")
            Dim permissions As New TestPermissions
            permissions.DeniedModifications.Add(GetType(Client))

            Using uow = TestDatabase.CreateFactory().CreateUnitOfWork(permissions)
                Dim clients = uow.Clients.GetAll().Where(Function(c) c.Name = _clientName).OrderBy(Function(c) c.ClientID).ToList()
                Assert.Equal(2, clients.Count)
                clients(0).Company = "Changed"
                clients(1).Company = "Changed"

                Assert.Throws(Of EvvaLinDataPermissionsException)(Sub() uow.CommitChanges())

                ' The changes are rolled back in memory as well as kept out of the database.
                Assert.Equal("Denied", clients(0).Company)
                Assert.Equal("Other", clients(1).Company)
            End Using

            Assert.Equal("Denied", CStr(TestDatabase.Scalar("SELECT Company FROM clients WHERE ClientID = @id", New MySqlParameter("@id", deniedId))))
            Assert.Equal("Other", CStr(TestDatabase.Scalar("SELECT Company FROM clients WHERE ClientID = @id", New MySqlParameter("@id", otherId))))
        End Sub

        <Fact>
        Public Sub ComputerRoleDefinition_LoadsItsComputer()
            Dim id As Integer = New Random().Next(900000000, 999999999)
            Try
                TestDatabase.Scalar("INSERT INTO computers (ComputerID, Name) VALUES (@id, 'B-test pc')", New MySqlParameter("@id", id))
                TestDatabase.Scalar("INSERT INTO computerroledefinitions (ComputerID, RoleDefinitionId, CurrentlyDetected) VALUES (@id, 7, 1)", New MySqlParameter("@id", id))
                Using uow = TestDatabase.CreateFactory().CreateUnitOfWork(New TestPermissions)
                    Assert.Equal("B-test pc", uow.ComputerRoleDefinitions.GetAll().Where(Function(r) r.ComputerId = id).ToList().Single().Computer.Name)
                End Using
            Finally
                TestDatabase.Scalar("DELETE FROM computerroledefinitions WHERE ComputerID = @id", New MySqlParameter("@id", id))
                TestDatabase.Scalar("DELETE FROM computers WHERE ComputerID = @id", New MySqlParameter("@id", id))
            End Try
        End Sub
    End Class
End Namespace
