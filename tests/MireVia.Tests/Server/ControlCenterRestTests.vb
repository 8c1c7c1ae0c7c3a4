Imports EvvaLin.RepositoryAccess
Imports Xunit

Namespace Server
    ''' <summary>
    ''' The REST data access of the console (ControlCenterREST over the REST client) against the
    ''' server stand-in's REST API.
    ''' </summary>
    <Collection(ServerCollection.Name)>
    Public Class ControlCenterRestTests
        Implements IDisposable

        Private ReadOnly _server As ServerStandIn

        Public Sub New(server As ServerStandIn)
            _server = server
            Dispose()
            ServerStandIn.Execute("INSERT INTO clients (ClientID, Name) VALUES (91201, 'REST client'), (91202, 'Other REST client')")
            ServerStandIn.Execute("INSERT INTO computers (ComputerID, ClientID, Name, OS) VALUES (91211, 91201, 'rest-pc-1', 'Microsoft Windows 10'), (91212, 91201, 'rest-pc-2', 'Linux'), (91213, 91202, 'other-pc', 'Microsoft Windows 10')")
        End Sub

        <Fact>
        Public Sub GetComputersForClient_ReadsTheComputersOfThatClient()
            Dim http As New HttpClients.AutomateHttpClient(_server.Address, _server.Address & "/token", "admin", "admin")
            Dim dal As New MireVia.ControlCenterREST(New RepositoryAccessCached(http), http)

            Dim computers = dal.GetComputersForClient(91201).OrderBy(Function(c) c.Id).ToList()

            Assert.Equal({"91211", "91212"}, computers.Select(Function(c) c.Id).ToArray())
            Assert.Equal({"rest-pc-1", "rest-pc-2"}, computers.Select(Function(c) c.ComputerName).ToArray())
            Assert.All(computers, Sub(c) Assert.Equal("REST client", c.Client.Name))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ServerStandIn.Execute("DELETE FROM computers WHERE ComputerID IN (91211, 91212, 91213)")
            ServerStandIn.Execute("DELETE FROM clients WHERE ClientID IN (91201, 91202)")
        End Sub
    End Class
End Namespace
