Imports MireVia
Imports Xunit

''' <summary>
''' modUtil's jobs behind the menus: Import SQL File (the statement splitter it runs on) and Send
''' Web Password Email (SetWebPasswords against MariaDB).
''' </summary>
Public Class ModUtilFormsTests
    Public Sub New()
        SignIn()
        Run("DELETE FROM outgoingemails WHERE `To` LIKE 'otest%'")
        Run("DELETE FROM contacts WHERE FirstName='otest'")
    End Sub

    <Fact>
    Public Sub SplitSqlScript_SplitsAtTheDelimiterOutsideQuotesAndComments()
        Dim script As String = "INSERT INTO t VALUES ('a;b'); -- note; here" & vbCrLf &
                               "UPDATE t SET x=""c;d"";" & vbLf &
                               "DELIMITER //" & vbLf &
                               "CREATE PROCEDURE p() BEGIN SELECT 1; SELECT 2; END//" & vbLf &
                               "DELIMITER ;" & vbLf &
                               "SELECT 3"
        Dim statements As List(Of String) = modUtil.SplitSqlScript(script)
        Assert.Equal(4, statements.Count)
        Assert.Equal("INSERT INTO t VALUES ('a;b')", statements(0))
        Assert.Equal("UPDATE t SET x=""c;d""", statements(1))
        Assert.Equal("CREATE PROCEDURE p() BEGIN SELECT 1; SELECT 2; END", statements(2))
        Assert.Equal("SELECT 3", statements(3))
    End Sub

    <Fact>
    Public Sub SetWebPasswords_GivesTheLocationsContactsWithEmailANewPasswordAndQueuesTheirEmail()
        Run("INSERT INTO contacts (FirstName, LastName, Email, LocationID, ClientID, Password) VALUES ('otest','one','otest1@example.com',9901,9901,'old'),('otest','two','',9901,9901,'old'),('otest','three','otest3@example.com',9902,9901,'old')")
        Using objdb As New db()
            Assert.Equal(1, modUtil.SetWebPasswords(objdb, 0, 9901, 0))
        End Using
        Dim newPassword As String = Run("SELECT Password FROM contacts WHERE FirstName='otest' AND LastName='one'").ToString()
        Assert.NotEqual("old", newPassword)
        Assert.Equal("old", Run("SELECT Password FROM contacts WHERE FirstName='otest' AND LastName='two'").ToString())
        Assert.Equal("old", Run("SELECT Password FROM contacts WHERE FirstName='otest' AND LastName='three'").ToString())
        Dim body As String = Run("SELECT Body FROM outgoingemails WHERE `To`='otest1@example.com'").ToString()
        Assert.Contains(newPassword, body)
        Assert.Equal(0L, Convert.ToInt64(Run("SELECT COUNT(*) FROM outgoingemails WHERE `To`='otest3@example.com'")))
    End Sub
End Class
