Imports EvvaLin.Data.Models
Imports MySql.Data.MySqlClient
Imports Xunit

Namespace EvvaLinData
    ''' <summary>
    ''' The password-reset tokens of the unit of work: plain SQL through MySQLDBContext and the
    ''' connection wrapper (parameters travel as text, rows come back as a DataSet).
    ''' </summary>
    Public Class ContactPasswordTokenRepositoryTests
        Implements IDisposable

        Private ReadOnly _token As String = Guid.NewGuid().ToString("N")

        Public Sub Dispose() Implements IDisposable.Dispose
            TestDatabase.Scalar("DELETE FROM ContactPWToken WHERE Token = @token", New MySqlParameter("@token", _token))
        End Sub

        <Fact>
        Public Sub AddThenGetAllThenDelete_KeepsTheTokenAndItsDate()
            Dim issued As New DateTime(2026, 3, 4, 5, 6, 7)
            Dim token As New ContactPasswordToken With {.ContactID = 42, .Email = "someone@example.test", .Date = issued, .Token = _token}

            Using uow = TestDatabase.CreateFactory().CreateUnitOfWork(New TestPermissions)
                uow.ContactPasswordTokens.Add(token)

                Dim stored As ContactPasswordToken = uow.ContactPasswordTokens.GetAll().SingleOrDefault(Function(t) t.Token = _token)
                Assert.NotNull(stored)
                Assert.Equal(42, stored.ContactID)
                Assert.Equal(issued, stored.Date)

                uow.ContactPasswordTokens.Delete(token)
                Assert.DoesNotContain(uow.ContactPasswordTokens.GetAll(), Function(t) t.Token = _token)
            End Using
        End Sub

        <Fact>
        Public Sub Add_WithoutToken_IsRefused()
            Using uow = TestDatabase.CreateFactory().CreateUnitOfWork(New TestPermissions)
                Assert.Throws(Of EvvaLin.Data.EvvaLinDataException)(Sub() uow.ContactPasswordTokens.Add(New ContactPasswordToken With {.ContactID = 42, .Email = "someone@example.test"}))
            End Using
        End Sub
    End Class
End Namespace
