Imports MySql.Data.MySqlClient
Imports Xunit

Namespace EvvaLinData
    ''' <summary>
    ''' The computer screen's asynchronous SQL helpers (ComputerScreen.AsyncHelpers) over the
    ''' session's connection: the connection lives until the query has run.
    ''' </summary>
    Public Class AsyncHelpersTests
        Implements IDisposable

        Private ReadOnly _name As String = "A-async " & Guid.NewGuid().ToString("N")

        Public Sub New()
            TestSession.SignIn()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            TestDatabase.Scalar("DELETE FROM clients WHERE Name = @name", New MySqlParameter("@name", _name))
        End Sub

        <Fact>
        Public Sub ExecuteNonQueryAsync_AndGetDataSetAsync_RunOnTheSessionsServer()
            Global.MireVia.ComputerScreen.AsyncHelpers.ExecuteNonQueryAsync("INSERT INTO clients (Name, City) VALUES ('{0}', '{1}')", _name, "Springfield").Wait()

            Using ds As DataSet = Global.MireVia.ComputerScreen.AsyncHelpers.GetDataSetAsync("SELECT City FROM clients WHERE Name = '{0}'", _name).Result
                Assert.Equal("Springfield", CStr(ds.Tables(0).Rows(0)(0)))
            End Using
        End Sub
    End Class
End Namespace
