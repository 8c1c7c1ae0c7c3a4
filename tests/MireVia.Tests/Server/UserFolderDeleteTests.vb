Imports EvvaLin.RepositoryAccess
Imports MireVia
Imports MireVia.DependencyInjection
Imports Xunit

Namespace Server
    ''' <summary>
    ''' Deleting a user folder (the user folder menu's Delete): the container gives the command the
    ''' data access that counts a folder's users and deletes it, and it does so on the server; the
    ''' REST data access lists every user folder.
    ''' </summary>
    <Collection(ServerCollection.Name)>
    Public Class UserFolderDeleteTests
        Implements IDisposable

        Private ReadOnly _server As ServerStandIn

        Public Sub New(server As ServerStandIn)
            _server = server
            SignIn()
            Dispose()
            ServerStandIn.Execute("INSERT INTO userfolders (FolderID, name) VALUES (992621, 'ftest techs A'), (992622, 'ftest techs B')")
            ServerStandIn.Execute("INSERT INTO users (UserID, Name, Email, FolderID) VALUES (992621, 'ftest-tech', 'tech@example.test', 992621)")
        End Sub

        <Fact>
        Public Sub UserFolderDelete_CountsTheFoldersUsersAndDeletesItOnTheServer()
            Dim http As New HttpClients.AutomateHttpClient(_server.Address, _server.Address & "/token", "admin", "admin")
            ' The data access part of DefaultRegistry (its window service is WPF, which Mono lacks).
            Dim windowService As Type = GetType(Commands.User.UserFolderDeleteCommand).GetConstructors()(0).GetParameters()(1).ParameterType
            Dim container As New StructureMap.Container(Sub(x)
                                                             x.For(Of IControlCenterDAL)().Use(New ControlCenterDAL(New db))
                                                             x.For(Of IControlCenterDAL)().Add(New ControlCenterREST(New RepositoryAccessCached(http), http)).Named(RestDalPolicy.RestDalName)
                                                             x.For(windowService).Use("no WPF", Function(c) Nothing)
                                                             x.Policies.Add(New RestDalPolicy())
                                                         End Sub)
            Dim command = container.GetInstance(Of Commands.User.UserFolderDeleteCommand)()
            Dim dal = DirectCast(GetType(Commands.CommandBase).GetField("_dal", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(command), IControlCenterDAL)

            Assert.Equal(1, dal.GetUserCountForFolderAsync(992621).Result)
            Assert.Equal(0, dal.GetUserCountForFolderAsync(992622).Result)
            ' The delete the command runs once the user confirmed (the confirmation is a WPF dialog).
            Dim delete = GetType(Commands.User.UserFolderDeleteCommand).GetMethod("DeleteUserFolderAsync", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Assert.True(DirectCast(delete.Invoke(command, {"992622"}), Task(Of Boolean)).Result)
            Assert.Equal(0L, Convert.ToInt64(ServerStandIn.Execute("SELECT COUNT(*) FROM userfolders WHERE FolderID=992622")))
            Assert.Equal(1L, Convert.ToInt64(ServerStandIn.Execute("SELECT COUNT(*) FROM userfolders WHERE FolderID=992621")))
        End Sub

        <Fact>
        Public Sub GetAllUserFolders_ReadsEveryFolder()
            Dim http As New HttpClients.AutomateHttpClient(_server.Address, _server.Address & "/token", "admin", "admin")
            Dim dal As New ControlCenterREST(New RepositoryAccessCached(http), http)

            Dim ids = dal.GetAllUserFolders().Select(Function(f) f.Id).ToList()

            Assert.Contains("992621", ids)
            Assert.Contains("992622", ids)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ServerStandIn.Execute("DELETE FROM users WHERE UserID=992621")
            ServerStandIn.Execute("DELETE FROM userfolders WHERE FolderID IN (992621, 992622)")
        End Sub
    End Class
End Namespace
