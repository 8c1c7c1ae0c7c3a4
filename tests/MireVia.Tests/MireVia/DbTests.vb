Imports MireVia
Imports Xunit

''' <summary>
''' db, the class every form queries through: its query and statement paths against MariaDB.
''' </summary>
Public Class DbTests
    Public Sub New()
        SignIn()
        Run("DELETE FROM properties WHERE Name LIKE 'ftest\_db%'")
    End Sub

    <Fact>
    Public Sub ExecuteAndGetValue_WriteAndReadARow()
        Using objdb As New db()
            Assert.Equal(1, objdb.Execute("INSERT INTO properties (Name,Value) VALUES ('ftest_db1','one')"))
            Assert.Equal("one", objdb.GetValue("SELECT Value FROM properties WHERE Name='ftest_db1'", "-9999"))
            Assert.Equal(1, objdb.Execute("UPDATE properties SET Value='two' WHERE Name='ftest_db1'"))
            Assert.Equal("two", objdb.GetValue("SELECT Value FROM properties WHERE Name='ftest_db1'", "-9999"))
        End Using
    End Sub

    <Fact>
    Public Sub GetValue_ReturnsTheDefaultWhenNoRowMatches()
        Using objdb As New db()
            Assert.Equal("-9999", objdb.GetValue("SELECT Value FROM properties WHERE Name='ftest_db_missing'", "-9999"))
        End Using
    End Sub

    <Fact>
    Public Sub Execute_ReturnsMinusOneForAFailingStatement()
        Using objdb As New db()
            Assert.Equal(-1, objdb.Execute("UPDATE ftest_no_such_table SET x=1", False))
            Assert.Null(objdb.ExecuteDataTable("SELECT * FROM ftest_no_such_table", False))
        End Using
    End Sub

    <Fact>
    Public Sub ExecuteSQLL_ReturnsTheIdOfTheInsertedRow()
        Using objdb As New db()
            Dim id As Integer = objdb.ExecuteSQLL("INSERT INTO timers (Notes) VALUES ('ftest_db')")
            Try
                Assert.True(id > 0)
                Assert.Equal("ftest_db", CStr(Run("SELECT Notes FROM timers WHERE TimerID=@p0", id)))
            Finally
                Run("DELETE FROM timers WHERE Notes='ftest_db'")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub GetValuesAndGetRowsTable_ReadEveryRow()
        Using objdb As New db()
            objdb.Execute("INSERT INTO properties (Name,Value) VALUES ('ftest_db_a','1'),('ftest_db_b','2')")
            Dim names As ArrayList = objdb.GetValues("SELECT Name FROM properties WHERE Name LIKE 'ftest\_db\_%' ORDER BY Name")
            Assert.Equal(New String() {"ftest_db_a", "ftest_db_b"}, names.Cast(Of String).ToArray())
            Dim ht As Hashtable = objdb.GetRowsTable("SELECT Name,Value FROM properties WHERE Name LIKE 'ftest\_db\_%'")
            Assert.Equal("2", ht("ftest_db_b").ToString())
        End Using
    End Sub
End Class
