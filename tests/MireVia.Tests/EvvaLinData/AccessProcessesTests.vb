Imports EvvaLin.Data.Access
Imports MySql.Data.MySqlClient
Imports Xunit

Namespace EvvaLinData
    ''' <summary>
    ''' The processes tile's reads through the data access: a computer's processes, and the
    ''' classifications of the processes it runs.
    ''' </summary>
    Public Class AccessProcessesTests
        Implements IDisposable

        Private ReadOnly _name As String = "A-test-" & Guid.NewGuid().ToString("N").Substring(0, 12)
        Private ReadOnly _computerId As Integer = New Random().Next(900000000, 999999999)

        Public Sub Dispose() Implements IDisposable.Dispose
            TestDatabase.Scalar("DELETE FROM processes WHERE ComputerID = @id", New MySqlParameter("@id", _computerId))
            TestDatabase.Scalar("DELETE FROM processlist WHERE ProcName LIKE @name", New MySqlParameter("@name", _name & "%"))
        End Sub

        <Fact>
        Public Sub ProcessDefinitionsForComputer_AreTheClassificationsOfItsProcesses()
            TestDatabase.Scalar("INSERT INTO processes (ComputerID, Name, ProcID, MemSize, procpath) VALUES (@id, @name, 42, 4096, 'C:\\app.exe')",
                                New MySqlParameter("@id", _computerId), New MySqlParameter("@name", _name))
            TestDatabase.Scalar("INSERT INTO processlist (ProcName, ExeName, Description, Status) VALUES (@name, 'app', 'known', 5), (@other, 'other', 'not running', 4)",
                                New MySqlParameter("@name", _name), New MySqlParameter("@other", _name & "-other"))

            Using uow = New UnitOfWorkFactory("http://127.0.0.1/", "admin", "admin").CreateUnitOfWork()
                Dim processes = uow.Processes.GetProcesses(_computerId).Result
                Assert.Equal(42, processes.Single().ProcID)
                Assert.Equal("C:\app.exe", processes.Single().ProcPath)

                Dim definitions = uow.ProcessDefinitions.GetProcessDefinitionsForComputer(_computerId).Result
                Assert.Equal("known", definitions.Single().Information)
                Assert.Equal(Global.EvvaLinCommon.ManagedEnums.ProcessClassification.MALEVOLENT, definitions.Single().ProcessClassification)
            End Using
        End Sub
    End Class
End Namespace
