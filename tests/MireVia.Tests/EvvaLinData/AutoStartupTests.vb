Imports MySql.Data.MySqlClient
Imports Xunit

Namespace EvvaLinData
    ''' <summary>
    ''' The startup programs of a definition, read with their definition as the computer screen's
    ''' cross reference lists them.
    ''' </summary>
    Public Class AutoStartupTests
        Implements IDisposable

        Private ReadOnly _defId As Integer = New Random().Next(900000000, 999999999)

        Public Sub Dispose() Implements IDisposable.Dispose
            TestDatabase.Scalar("DELETE FROM autostartup WHERE AutoDefID = @id", New MySqlParameter("@id", _defId))
            TestDatabase.Scalar("DELETE FROM autostartupdefs WHERE AUTODEFID = @id", New MySqlParameter("@id", _defId))
        End Sub

        <Fact>
        Public Sub AutoStartups_OfADefinition_CarryTheDefinitionsPlaceAndRemoval()
            TestDatabase.Scalar("INSERT INTO autostartupdefs (AUTODEFID, Name, Location, LType, RemoveMethod) VALUES (@id, 'Run', 'HKLM\\Run', 1, 5)", New MySqlParameter("@id", _defId))
            TestDatabase.Scalar("INSERT INTO autostartup (ComputerID, AutoDefID, Name, Value, Filename, Last_date) VALUES (1, @id, 'Updater', 'C:\\u.exe', 'u.exe', NOW())", New MySqlParameter("@id", _defId))

            Using uow = TestDatabase.CreateFactory().CreateUnitOfWork(New TestPermissions)
                Dim entry = (From a In uow.AutoStartups.GetAll Where a.AutoDefID = _defId
                             Select New With {a.Name, .Definition = a.AutoDefinition.Name, a.AutoDefinition.LType, a.AutoDefinition.RemoveMethod}).Single()
                Assert.Equal("Updater", entry.Name)
                Assert.Equal("Run", entry.Definition)
                Assert.Equal(Global.EvvaLinCommon.ManagedEnums.AutoStartupLocationType.Computer, entry.LType)
                Assert.Equal(Global.EvvaLinCommon.ManagedEnums.AutoStartupRemovalType.RemoveValue, entry.RemoveMethod)
            End Using
        End Sub
    End Class
End Namespace
