Imports Xunit

''' <summary>
''' sp_UpdateUserSec as the product's server calls it when clients or computers change: it rebuilds
''' the rows the classes grant and keeps those no class grants (the no-client row a user signs in
''' with, the row the maker of a new client gets), giving those clients' computers too.
''' </summary>
Public Class UserSecTests
    <Fact>
    Public Sub UpdateUserSec_KeepsTheRowsNoClassGrantsWithTheirComputers()
        Const b As Integer = 910400
        Try
            Run("INSERT INTO users (UserID, Name, ClientID) VALUES (@p0, 'rt-keep', '')", b)
            Run("INSERT INTO clients (ClientID, Name) VALUES (@p0, 'rt-made')", b)
            Run("INSERT INTO computers (ComputerID, ClientID, Name) VALUES (@p0, @p0, 'rt-pc')", b)
            Run("INSERT INTO usersec (UserID, ClientID, ComputerID, Permission) VALUES (@p0, 0, 0, 0), (@p0, @p0, 0, 0)", b)

            Run("CALL sp_UpdateUserSec(@p0)", b)

            Assert.Equal(1L, CLng(Run("SELECT COUNT(*) FROM usersec WHERE UserID=@p0 AND ClientID=0", b)))
            Assert.Equal(1L, CLng(Run("SELECT COUNT(*) FROM usersec WHERE UserID=@p0 AND ClientID=@p0 AND ComputerID=0", b)))
            Assert.Equal(1L, CLng(Run("SELECT COUNT(*) FROM usersec WHERE UserID=@p0 AND ClientID=@p0 AND ComputerID=@p0", b)))
        Finally
            Run("DELETE FROM usersec WHERE UserID=@p0", b)
            Run("DELETE FROM computers WHERE ComputerID=@p0", b)
            Run("DELETE FROM clients WHERE ClientID=@p0 AND Name='rt-made'", b)
            Run("DELETE FROM users WHERE UserID=@p0 AND Name='rt-keep'", b)
        End Try
    End Sub
End Class
