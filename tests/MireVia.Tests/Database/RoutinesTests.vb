Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The stored routines of database/02-routines.sql that the jobs rest on, called as the program
''' calls them, on rows each test inserts (ids from 910000 up) and removes again.
''' </summary>
Public Class RoutinesTests
    Private Const ConnectionString As String = "Server=127.0.0.1;Port=3306;Database=evvalin;User Id=admin;Password=admin;Allow User Variables=True;"

    Private Shared Function Run(cn As MySqlConnection, sql As String, ParamArray values() As Object) As Object
        Using cmd As New MySqlCommand(sql, cn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Shared Function Open() As MySqlConnection
        Dim cn As New MySqlConnection(ConnectionString)
        cn.Open()
        Return cn
    End Function

    ''' <summary>
    ''' Removes a test's rows. An id given to users, clients or mastergroups moves their
    ''' AUTO_INCREMENT on, so the ids right after it go to other tests' rows: of those tables only
    ''' the rows named rt-* go, of usersec only the test user's (baseId).
    ''' </summary>
    Private Shared Sub Clean(cn As MySqlConnection, baseId As Integer)
        Dim ids As Object() = Enumerable.Range(baseId, 10).Cast(Of Object)().ToArray()
        Dim names As String = String.Join(",", Enumerable.Range(0, ids.Length).Select(Function(i) "@p" & i))
        For Each sql As String In {"DELETE FROM commands WHERE ComputerID IN ({0})", "DELETE FROM usersec WHERE UserID = @p0",
                                   "DELETE FROM users WHERE UserID IN ({0}) AND Name LIKE 'rt-%'", "DELETE FROM clients WHERE ClientID IN ({0}) AND Name LIKE 'rt-%'",
                                   "DELETE FROM permissions WHERE PermID IN ({0})", "DELETE FROM computers WHERE ComputerID IN ({0})",
                                   "DELETE FROM mastergroups WHERE GroupID IN ({0}) AND Name LIKE 'rt-%'", "DELETE FROM subgroups WHERE ComputerID IN ({0})",
                                   "DELETE FROM subgroupwchildren WHERE ComputerID IN ({0})"}
            Run(cn, String.Format(sql, names), ids)
        Next
    End Sub

    <Fact>
    Public Sub RunCommandGroup_QueuesOneCommandPerReachableComputerOfTheGroupTree()
        Const b As Integer = 910000
        Using cn = Open()
            Clean(cn, b)
            Try
                ' Group b holds child group b+1; computer b+1 sits in the child, b+2 in the parent,
                ' b+3 in the parent too but outside the user's usersec rows.
                Run(cn, "INSERT INTO mastergroups (GroupID, Name, ParentID, Parents, Children) VALUES (@p0, 'rt-P', 0, ',', CONCAT(',', @p1, ',')), (@p1, 'rt-C', @p0, CONCAT(',', @p0, ','), ',')", b, b + 1)
                Run(cn, "INSERT INTO computers (ComputerID, ClientID, Name) VALUES (@p0, @p3, 'a'), (@p1, @p3, 'b'), (@p2, @p3, 'c')", b + 1, b + 2, b + 3, b)
                Run(cn, "INSERT INTO usersec (UserID, ClientID, ComputerID) VALUES (@p0, @p0, @p1), (@p0, @p0, @p2)", b, b + 1, b + 2)
                Run(cn, "CALL sp_FixMasterGroups(@p0, @p1, 0, 0)", b + 1, b + 1)
                Run(cn, "CALL sp_FixMasterGroups(@p0, @p1, 0, 0)", b, b + 2)
                Run(cn, "CALL sp_FixMasterGroups(@p0, @p1, 0, 0)", b, b + 3)

                Run(cn, "call sp_RunCommandGroup(@p0, @p1, @p2, @p3);", b.ToString(), "17", "x=1", b.ToString())

                Assert.Equal(2L, CLng(Run(cn, "SELECT COUNT(*) FROM commands WHERE Command=17 AND Parameters='x=1' AND Status=0 AND ComputerID IN (@p0, @p1)", b + 1, b + 2)))
                Assert.Equal(0L, CLng(Run(cn, "SELECT COUNT(*) FROM commands WHERE ComputerID=@p0", b + 3)))
            Finally
                Clean(cn, b)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub UpdateUserSec_GrantsTheClientsOfTheUsersClassesWithTheirComputers()
        Const b As Integer = 910100
        Using cn = Open()
            Clean(cn, b)
            Try
                ' The user is in classes b and b+1 (users.ClientID). Client b (PermID b) grants 1 to
                ' class b and 4 to class b+1; client b+1 (PermID b+1) only grants class b+2.
                Run(cn, "INSERT INTO users (UserID, Name, ClientID) VALUES (@p0, 'rt-usersec', CONCAT(@p0, ',', @p1, ','))", b, b + 1)
                Run(cn, "INSERT INTO clients (ClientID, Name, Permissions) VALUES (@p0, 'rt-x', @p0), (@p1, 'rt-y', @p1)", b, b + 1)
                Run(cn, "INSERT INTO permissions (PermID, ClassID, Permission) VALUES (@p0, @p0, 1), (@p0, @p1, 4), (@p1, @p2, 8)", b, b + 1, b + 2)
                Run(cn, "INSERT INTO computers (ComputerID, ClientID, Name) VALUES (@p0, @p0, 'a'), (@p1, @p0, 'b'), (@p2, @p3, 'c')", b, b + 1, b + 2, b + 1)
                Run(cn, "INSERT INTO usersec (UserID, ClientID, ComputerID) VALUES (@p0, @p1, @p1)", b, b + 1)

                Run(cn, "CALL sp_UpdateUserSec(@p0)", b.ToString())

                Assert.Equal(2L, CLng(Run(cn, "SELECT COUNT(*) FROM usersec WHERE UserID=@p0 AND ClientID=@p0 AND Permission=5 AND ComputerID IN (@p0, @p1)", b, b + 1)))
                Assert.Equal(2L, CLng(Run(cn, "SELECT COUNT(*) FROM usersec WHERE UserID=@p0", b)))
            Finally
                Clean(cn, b)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub DeleteGroup_RemovesTheSubtreeAndItsComputersFromTheAncestors()
        Const b As Integer = 910200
        Using cn = Open()
            Clean(cn, b)
            Try
                ' b > b+1 > b+2. Computer b+5 is in b+2 only; computer b+6 in b+2 and in b itself.
                Run(cn, "INSERT INTO mastergroups (GroupID, Name, ParentID, Parents, Children) VALUES (@p0, 'rt-R', 0, ',', CONCAT(',', @p1, ',', @p2, ',')), (@p1, 'rt-M', @p0, CONCAT(',', @p0, ','), CONCAT(',', @p2, ',')), (@p2, 'rt-L', @p1, CONCAT(',', @p0, ',', @p1, ','), ',')", b, b + 1, b + 2)
                Run(cn, "CALL sp_FixMasterGroups(@p0, @p1, 0, 0)", b + 2, b + 5)
                Run(cn, "CALL sp_FixMasterGroups(@p0, @p1, 0, 0)", b + 2, b + 6)
                Run(cn, "CALL sp_FixMasterGroups(@p0, @p1, 0, 0)", b, b + 6)
                Assert.Equal(3L, CLng(Run(cn, "SELECT COUNT(*) FROM subgroupwchildren WHERE ComputerID=@p0", b + 5)))

                Run(cn, "CALL sp_DeleteGroup(@p0)", b + 1)

                Assert.Equal(1L, CLng(Run(cn, "SELECT COUNT(*) FROM mastergroups WHERE GroupID IN (@p0, @p1, @p2)", b, b + 1, b + 2)))
                Assert.Equal(",", CStr(Run(cn, "SELECT Children FROM mastergroups WHERE GroupID=@p0", b)))
                Assert.Equal(0L, CLng(Run(cn, "SELECT COUNT(*) FROM subgroupwchildren WHERE ComputerID=@p0", b + 5)))
                Assert.Equal(1L, CLng(Run(cn, "SELECT COUNT(*) FROM subgroupwchildren WHERE ComputerID=@p0 AND GroupID=@p1", b + 6, b)))
            Finally
                Run(cn, "DELETE FROM subgroups WHERE ComputerID IN (@p0, @p1)", b + 5, b + 6)
                Run(cn, "DELETE FROM subgroupwchildren WHERE ComputerID IN (@p0, @p1)", b + 5, b + 6)
                Clean(cn, b)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ComputerSimpleSearch_PagesTheUsersMatchingComputersOnly()
        Const b As Integer = 910300
        Using cn = Open()
            Clean(cn, b)
            Try
                ' Three computers named like the term; the user reaches b+1 and b+2 only.
                Run(cn, "INSERT INTO computers (ComputerID, ClientID, Name) VALUES (@p0, @p3, 'srchpc-a'), (@p1, @p3, 'srchpc-b'), (@p2, @p3, 'srchpc-c')", b + 1, b + 2, b + 3, b)
                Run(cn, "INSERT INTO usersec (UserID, ClientID, ComputerID) VALUES (@p0, @p0, @p1), (@p0, @p0, @p2)", b, b + 1, b + 2)
                Dim ids As New List(Of Integer)
                For page As Integer = 1 To 3
                    Using cmd As New MySqlCommand("call sp_ComputerSimpleSearch('srchpc', @p0, 1, @p1)", cn)
                        cmd.Parameters.AddWithValue("@p0", page)
                        cmd.Parameters.AddWithValue("@p1", b)
                        Using rd = cmd.ExecuteReader()
                            While rd.Read()
                                ids.Add(rd.GetInt32(0))
                            End While
                        End Using
                    End Using
                Next

                Assert.Equal(New Integer() {b + 1, b + 2}, ids.ToArray())
            Finally
                Clean(cn, b)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Seed_FirstUserSignsInWithItsPasswordAndHasAUserSecRow()
        ' The sign-in reads users by name, decrypts Password with the UserID (frmUsers.LoadAndSave.vb) and
        ' StartMe refuses a user without usersec rows.
        Using cn = Open()
            Assert.Equal("admin", CStr(Run(cn, "SELECT CONVERT(AES_DECRYPT(Password, UserID) USING utf8) FROM users WHERE Name=@p0", "admin")))
            Assert.True(CLng(Run(cn, "SELECT COUNT(*) FROM usersec JOIN users USING(UserID) WHERE users.Name=@p0", "admin")) >= 1)
        End Using
    End Sub
End Class
