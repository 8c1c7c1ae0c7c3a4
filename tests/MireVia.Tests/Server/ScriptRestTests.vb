Imports EvvaLin.RepositoryAccess
Imports Xunit

Namespace Server
    ''' <summary>
    ''' The scripts grid's data: the console's REST data access reads the scripts the server
    ''' stand-in sends, with the user classes that may run and edit each one.
    ''' </summary>
    <Collection(ServerCollection.Name)>
    Public Class ScriptRestTests
        Implements IDisposable

        Private ReadOnly _server As ServerStandIn

        Public Sub New(server As ServerStandIn)
            _server = server
            SignIn()
            Dispose()
            ServerStandIn.Execute("INSERT INTO lt_scripts (ScriptID, ScriptName, Permission, EditPermission) VALUES (91301, 'REST script 1', '3,5,', '0,'), (91302, 'REST script 2', '0,', '7,')")
        End Sub

        <Fact>
        Public Async Function GetAllScriptsAsync_ReadsEachScriptWithItsClasses() As Task
            Dim http As New HttpClients.AutomateHttpClient(_server.Address, _server.Address & "/token", "admin", "admin")
            Dim dal As New MireVia.ControlCenterREST(New RepositoryAccessCached(http), http)

            Dim scripts = (Await dal.GetAllScriptsAsync()).Where(Function(s) s.Name.StartsWith("REST script")).OrderBy(Function(s) s.Id).ToList()

            Assert.Equal({"91301", "91302"}, scripts.Select(Function(s) s.Id).ToArray())
            Assert.Equal({3, 5}, scripts(0).Permission.ToArray())
            Assert.Empty(scripts(1).Permission)
            Assert.Equal({7}, scripts(1).EditPermission.ToArray())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            ServerStandIn.Execute("DELETE FROM lt_scripts WHERE ScriptID IN (91301, 91302)")
        End Sub
    End Class
End Namespace
