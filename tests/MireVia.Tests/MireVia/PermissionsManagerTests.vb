Imports MireVia
Imports Xunit

''' <summary>
''' g_Permissions (PermissionsManager) of a user who is no super admin: the rights of the user's
''' classes, and the clients, computers, locations and groups they reach.
''' </summary>
Public Class PermissionsManagerTests
    Implements IDisposable

    Public Sub New()
        SignIn()
        CleanUp()
    End Sub

    Private Shared Sub CleanUp()
        Run("DELETE FROM userclasses WHERE ClassID IN (990911, 990912)")
        Run("DELETE FROM permissions WHERE PermID IN (990950, 990951, 990952)")
        Run("DELETE FROM usersec WHERE UserID IN (SELECT UserID FROM users WHERE Name = 'ktest_perm')")
        Run("DELETE FROM users WHERE Name = 'ktest_perm'")
        Run("DELETE FROM locations WHERE Name LIKE 'ktest\_perm%'")
        Run("DELETE FROM clients WHERE Name LIKE 'ktest\_perm%'")
        Run("DELETE FROM mastergroups WHERE Name LIKE 'ktest\_perm%'")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CleanUp()
    End Sub

    Private Shared Function NewId(sql As String, ParamArray values() As Object) As Integer
        Return CInt(Run(sql & "; SELECT LAST_INSERT_ID();", values))
    End Function

    <Fact>
    Public Sub UserOfTwoClasses_GetsTheRightsOfBoth_OnlyOnTheClientsOfTheirUsersec()
        Run("INSERT INTO userclasses (ClassID, Name, Permissions, PermissionsHigh) VALUES (990911, 'ktest a', 2, 0), (990912, 'ktest b', 8, 1)")
        Dim seen As Integer = NewId("INSERT INTO clients (Name, Permissions) VALUES ('ktest_perm seen', 990950)")
        Dim hidden As Integer = NewId("INSERT INTO clients (Name, Permissions) VALUES ('ktest_perm hidden', 990950)")
        Dim seenLocation As Integer = NewId("INSERT INTO locations (Name, ClientID) VALUES ('ktest_perm here', @p0)", seen)
        Dim hiddenLocation As Integer = NewId("INSERT INTO locations (Name, ClientID) VALUES ('ktest_perm there', @p0)", hidden)
        Run("INSERT INTO permissions (ClassID, PermID, Permission) VALUES (990911, 990950, 4), (990912, 990950, 16), (990912, 990951, 32), (990913, 990952, 64)")
        Dim group As Integer = NewId("INSERT INTO mastergroups (Name, Permissions, Parents) VALUES ('ktest_perm group', 990951, ',77,78,')")
        Dim otherGroup As Integer = NewId("INSERT INTO mastergroups (Name, Permissions) VALUES ('ktest_perm other', 990952)")
        Dim userId As Integer = NewId("INSERT INTO users (Name, ClientID, Email) VALUES ('ktest_perm', '990911,990912', '')")
        Run("INSERT INTO usersec (UserID, ClientID, ComputerID, Permission) VALUES (@p0, @p1, 0, 0), (@p0, @p1, 990977, 256)", userId, seen)

        Dim p As New PermissionsManager("ktest_perm", Nothing, New db())

        Assert.False(p.SuperAdmin)
        Assert.True(p.SystemAccess(1))
        Assert.True(p.SystemAccess(3))
        Assert.True(p.SystemAccess(64))
        Assert.False(p.SystemAccess(2))
        Assert.True(p.ClientAccess(2, seen))
        Assert.True(p.ClientAccess(4, seen))
        Assert.False(p.ClientAccess(3, seen))
        Assert.False(p.ClientAccess(-1, hidden))
        Assert.True(p.ComputerAccess(8, 990977))
        Assert.True(p.ComputerAccess(4, 990977))
        Assert.Contains(seenLocation, p.LocationIDList)
        Assert.DoesNotContain(hiddenLocation, p.LocationIDList)
        Assert.True(p.GroupAccess(5, group))
        Assert.False(p.GroupAccess(-1, otherGroup))
        Assert.Contains("77,", p.Parents)
        Assert.Contains("78,", p.Parents)
    End Sub
End Class
