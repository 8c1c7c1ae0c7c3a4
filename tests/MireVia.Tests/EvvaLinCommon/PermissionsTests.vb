Imports System.Numerics
Imports EvvaLin.Data.DirectConnection
Imports EvvaLin.Interfaces
Imports EvvaLinCommon
Imports MySql.Data.MySqlClient
Imports Xunit

Namespace EvvaLinCommon
    ''' <summary>
    ''' The rights of user classes as 004 reads them: the 128-bit system mask of each class and
    ''' the plug-in rights merged over the classes of a user.
    ''' </summary>
    Public Class PermissionsTests
        Private Const ConnectionString As String = "Server=127.0.0.1;Port=3306;Database=evvalin;User Id=admin;Password=admin;Convert Zero Datetime=True;Allow User Variables=True;character set=utf8;"

        Private Shared Function Execute(sql As String, ParamArray parameters As MySqlParameter()) As Object
            Using connection As New MySqlConnection(ConnectionString), command As New MySqlCommand(sql, connection)
                command.Parameters.AddRange(parameters)
                connection.Open()
                Return command.ExecuteScalar()
            End Using
        End Function

        Private Shared Function AddClass(name As String, low As Long, high As Long) As Integer
            Return Convert.ToInt32(Execute("INSERT INTO userclasses (Name, Permissions, PermissionsHigh) VALUES (@n, @l, @h); SELECT LAST_INSERT_ID();",
                New MySqlParameter("@n", name), New MySqlParameter("@l", low), New MySqlParameter("@h", high)))
        End Function

        Private Shared Function HasBit(mask As BigInteger, permission As PermissionsManager.UserPermissions) As Boolean
            Return ((mask >> CInt(permission)) And BigInteger.One) = BigInteger.One
        End Function

        <Fact>
        Public Sub AClassKeepsItsRightsInBothHalvesOfTheMask()
            ' Bit 63 makes the low BIGINT negative; 114 (User Class Manager) is bit 50 of the high half.
            Dim classId As Integer = AddClass("A-test both halves", Long.MinValue Or (1L << CInt(PermissionsManager.UserPermissions.Reports)), 1L << (CInt(PermissionsManager.UserPermissions.UserClassManagerAccess) - 64))
            Try
                Dim context As New ManagedSqlContext(New MySqlRepository)
                Dim uc As ManagedUserClass = context.UserClasses.GetAll().Single(Function(c) c.UserClassID = classId)

                Assert.True(HasBit(uc.UserClassPermission, PermissionsManager.UserPermissions.Reports))
                Assert.True(HasBit(uc.UserClassPermission, PermissionsManager.UserPermissions.UserClassManagerAccess))
                Assert.True(((uc.UserClassPermission >> 63) And BigInteger.One) = BigInteger.One)
                Assert.False(HasBit(uc.UserClassPermission, PermissionsManager.UserPermissions.SuperAdmin))
                Assert.True(uc.UserClassPermission.Sign > 0)
            Finally
                Execute("DELETE FROM userclasses WHERE ClassID=@c", New MySqlParameter("@c", classId))
            End Try
        End Sub

        <Fact>
        Public Sub PluginRightsOfAUsersClassesAreMergedIntoTheUser()
            Dim plugin As Guid = Guid.NewGuid()
            Dim other As Guid = Guid.NewGuid()
            Dim first As Integer = AddClass("A-test plugin 1", 0, 0)
            Dim second As Integer = AddClass("A-test plugin 2", 0, 0)
            Try
                Execute("INSERT INTO userclasspluginpermissions (ClassID, PluginGUID, Permission) VALUES (@a, @p, 1), (@b, @p, 4), (@b, @o, 8)",
                    New MySqlParameter("@a", first), New MySqlParameter("@b", second), New MySqlParameter("@p", plugin.ToString()), New MySqlParameter("@o", other.ToString()))
                Dim user As New ManagedUserClass
                Dim repository As New PermissionRepository(Nothing, New DirectFactory, New ManagedSqlContext(New MySqlRepository))

                repository.AssignUserClassPluginPermmission(New Dictionary(Of Integer, IManagedUserClass) From {{first, user}, {second, user}})

                Assert.Equal(5L, user.UserClassPluginPermssion(plugin))
                Assert.Equal(8L, user.UserClassPluginPermssion(other))
            Finally
                Execute("DELETE FROM userclasspluginpermissions WHERE ClassID IN (@a, @b); DELETE FROM userclasses WHERE ClassID IN (@a, @b);",
                    New MySqlParameter("@a", first), New MySqlParameter("@b", second))
            End Try
        End Sub


        <Fact>
        Public Sub AUsersRightsComeFromAllItsClassesAndAComputerAddsItsOwnToItsClients()
            Dim classA As Integer = AddClass("A-test user class A", 1L << CInt(PermissionsManager.UserPermissions.Reports), 0)
            Dim classB As Integer = AddClass("A-test user class B", 0, 1L << (CInt(PermissionsManager.UserPermissions.UserClassManagerAccess) - 64))
            Dim classC As Integer = AddClass("A-test other class", 1L << CInt(PermissionsManager.UserPermissions.ViewClients), 0)
            Dim permId As Integer = 900000 + New Random().Next(99999)
            Dim name As String = "a-test-" & Guid.NewGuid().ToString("N").Substring(0, 12)
            Dim userId As Integer = Convert.ToInt32(Execute("INSERT INTO users (Name, ClientID) VALUES (@n, @p); SELECT LAST_INSERT_ID();",
                New MySqlParameter("@n", name), New MySqlParameter("@p", classA & "," & classB & ",")))
            Dim clientId As Integer = Convert.ToInt32(Execute("INSERT INTO clients (Name, Permissions) VALUES ('A-test client', @perm); SELECT LAST_INSERT_ID();", New MySqlParameter("@perm", permId)))
            Dim computerId As Integer = 900000 + New Random().Next(99999)
            Dim hidden As Integer = computerId + 1
            Try
                ' Class A may send commands on the client, class B may schedule scripts, the user's
                ' own usersec row of the computer adds the registry editor.
                Execute("INSERT INTO permissions (PermID, ClassID, Permission) VALUES (@perm, @a, @send), (@perm, @b, @sched), (@perm, @c, @files);" &
                        "INSERT INTO computers (ComputerID, ClientID, Name) VALUES (@comp, @client, 'A-test pc'), (@hidden, @client, 'A-test hidden');" &
                        "INSERT INTO usersec (UserID, ClientID, ComputerID, Permission) VALUES (@user, @client, 0, 0), (@user, 0, @comp, @reg);",
                    New MySqlParameter("@perm", permId), New MySqlParameter("@a", classA), New MySqlParameter("@b", classB), New MySqlParameter("@c", classC),
                    New MySqlParameter("@send", 1L << CInt(PermissionsManager.ComputerPermissions.SendCommand)),
                    New MySqlParameter("@sched", 1L << CInt(PermissionsManager.ComputerPermissions.ScheduleScripts)),
                    New MySqlParameter("@files", 1L << CInt(PermissionsManager.ComputerPermissions.FileExplorer)),
                    New MySqlParameter("@reg", 1L << CInt(PermissionsManager.ComputerPermissions.RegEditor)),
                    New MySqlParameter("@comp", computerId), New MySqlParameter("@hidden", hidden), New MySqlParameter("@client", clientId), New MySqlParameter("@user", userId))

                Dim p As New Global.EvvaLinCommon.PermissionsManager(name, New PermissionRepository(Nothing, New DirectFactory, New ManagedSqlContext(New MySqlRepository)))

                Assert.True(p.SystemAccess(PermissionsManager.UserPermissions.Reports))
                Assert.True(p.SystemAccess(PermissionsManager.UserPermissions.UserClassManagerAccess))
                Assert.False(p.SystemAccess(PermissionsManager.UserPermissions.ViewClients))
                Assert.False(p.SuperAdmin)

                Assert.True(p.ClientAccess(PermissionsManager.ClientPermissions.SendCommand, clientId))
                Assert.False(p.ClientAccess(PermissionsManager.ClientPermissions.AllowTunnels, clientId))
                Assert.True(p.ComputerAccess(PermissionsManager.ComputerPermissions.SendCommand, computerId))
                Assert.True(p.ComputerAccess(PermissionsManager.ComputerPermissions.ScheduleScripts, computerId))
                Assert.True(p.ComputerAccess(PermissionsManager.ComputerPermissions.RegEditor, computerId))
                Assert.False(p.ComputerAccess(PermissionsManager.ComputerPermissions.FileExplorer, computerId))
                Assert.False(p.ComputerAccess(PermissionsManager.ComputerPermissions.SendCommand, hidden))
                Assert.Equal(computerId.ToString(), p.ComputerList)
            Finally
                Execute("DELETE FROM usersec WHERE UserID=@user; DELETE FROM computers WHERE ComputerID IN (@comp, @hidden); DELETE FROM permissions WHERE PermID=@perm;" &
                        "DELETE FROM clients WHERE ClientID=@client; DELETE FROM users WHERE UserID=@user; DELETE FROM userclasses WHERE ClassID IN (@a, @b, @c);",
                    New MySqlParameter("@user", userId), New MySqlParameter("@comp", computerId), New MySqlParameter("@hidden", hidden), New MySqlParameter("@perm", permId),
                    New MySqlParameter("@client", clientId), New MySqlParameter("@a", classA), New MySqlParameter("@b", classB), New MySqlParameter("@c", classC))
            End Try
        End Sub

        ''' <summary>
        ''' Plain SQL on the test database, as the program's ManagedSQLConnection runs it.
        ''' </summary>
        Private Class MySqlRepository
            Implements IManagedSqlRepository

            Public Function ExecuteInsertGetIdentifier(sqlString As String) As Integer Implements IManagedSqlRepository.ExecuteInsertGetIdentifier
                Return Convert.ToInt32(Execute(sqlString & "; SELECT LAST_INSERT_ID();"))
            End Function

            Public Sub ExecuteStatement(sqlString As String) Implements IManagedSqlRepository.ExecuteStatement
                Execute(sqlString)
            End Sub

            Public Function RetrieveDataSet(sqlString As String) As DataSet Implements IManagedSqlRepository.RetrieveDataSet
                Dim ds As New DataSet
                Using adapter As New MySqlDataAdapter(sqlString, ConnectionString)
                    adapter.Fill(ds)
                End Using
                Return ds
            End Function
        End Class

        Private Class DirectFactory
            Implements IEvvaLinConnectionFactory

            Public Function CreateConnection(connectionInformation As IEvvaLinConnectionSettings) As IEvvaLinConnection Implements IEvvaLinConnectionFactory.CreateConnection
                Return CreateDirectConnection(ConnectionString)
            End Function

            Public Function CreateDirectConnection(connectionString As String) As IEvvaLinConnection Implements IEvvaLinConnectionFactory.CreateDirectConnection
                Return New DirectConnection(connectionString, MySqlClientFactory.Instance, Nothing)
            End Function

            Public Function CreateWebConnection(server As String, webUsername As String, webPassword As String) As IEvvaLinConnection Implements IEvvaLinConnectionFactory.CreateWebConnection
                Throw New NotSupportedException("The tests use the database directly.")
            End Function
        End Class
    End Class
End Namespace
