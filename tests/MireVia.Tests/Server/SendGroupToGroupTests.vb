Imports MySql.Data.MySqlClient
Imports Xunit

Namespace Server
    ''' <summary>
    ''' Send To Group of a group (SendToGroup.SendGroupToGroup over the REST group repository): the
    ''' server puts the group, with the groups below it, under its new parent; and of a client or a
    ''' location: its new subgroup is published as created.
    ''' </summary>
    <Collection(ServerCollection.Name)>
    Public Class SendGroupToGroupTests
        Implements IDisposable

        Private ReadOnly _server As ServerStandIn

        Public Sub New(server As ServerStandIn)
            _server = server
            Dispose()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ServerStandIn.Execute("DELETE FROM mastergroups WHERE Name LIKE 'movegroup test%'")
        End Sub

        Private Shared Function AddGroup(name As String, parentId As Integer, parents As String) As Integer
            Return CInt(ServerStandIn.Execute("INSERT INTO mastergroups (Name, FullName, ParentID, Parents, Children, Depth, GUID) VALUES (@name, @name, @parent, @parents, ',', 0, UUID()); SELECT LAST_INSERT_ID();",
                                              New MySqlParameter("@name", name), New MySqlParameter("@parent", parentId), New MySqlParameter("@parents", parents)))
        End Function

        Private Shared Function Row(groupId As Integer) As String
            Return CStr(ServerStandIn.Execute("SELECT CONCAT_WS('|', ParentID, Parents, Depth, FullName, Children) FROM mastergroups WHERE GroupID=@id", New MySqlParameter("@id", groupId)))
        End Function

        <Fact>
        Public Sub GroupSentToAnotherGroup_GoesBelowItWithItsSubgroups()
            Dim top As Integer = AddGroup("movegroup test top", 0, ",")
            Dim moved As Integer = AddGroup("movegroup test moved", 0, ",")
            Dim below As Integer = AddGroup("movegroup test below", moved, "," & moved & ",")
            ServerStandIn.Execute("UPDATE mastergroups SET Children=@c WHERE GroupID=@id", New MySqlParameter("@c", "," & below & ","), New MySqlParameter("@id", moved))
            Dim http As New HttpClients.AutomateHttpClient(_server.Address, _server.Address & "/token", "admin", "admin")
            Dim sendTo As New MireVia.Commands.SendTo.SendToGroup(Nothing, Nothing, Nothing, New EvvaLin.Repositories.REST.GroupRepository(http))

            Assert.True(sendTo.SendGroupToGroup(moved, top).Result)

            Assert.Equal("0|,|0|movegroup test top|," & moved & "," & below & ",", Row(top))
            Assert.Equal(top & "|," & top & ",|1|movegroup test top.movegroup test moved|," & below & ",", Row(moved))
            Assert.Equal(moved & "|," & top & "," & moved & ",|2|movegroup test top.movegroup test moved.movegroup test below|,", Row(below))
        End Sub

        <Fact>
        Public Sub ClientOrLocationSentToAGroup_ItsNewSubgroupIsPublishedAsCreated()
            SignIn()
            If modMain.objCache Is Nothing Then modMain.objCache = New MireVia.clsCache
            modMain.objCache.Clients(990241) = "movegroup test client"
            modMain.objCache.Locations(990242) = "movegroup test site"
            Dim top As Integer = AddGroup("movegroup test top", 0, ",")
            Dim http As New HttpClients.AutomateHttpClient(_server.Address, _server.Address & "/token", "admin", "admin")
            Dim bus As New MireVia.MessagingService.MessagingService()
            Dim created As New List(Of String)
            Dim onCreated As Action(Of MireVia.MessagingService.Interfaces.IObjectCreatedEventMessage(Of EvvaLin.Models.Group)) = Sub(m) created.Add(m.Item.Id & " " & m.Item.Name)
            bus.Register(Me, Nothing, onCreated)
            Dim sendTo As New MireVia.Commands.SendTo.SendToGroup(New MireVia.db, Nothing, New MireVia.ControlCenterREST(New EvvaLin.RepositoryAccess.RepositoryAccessCached(http), http), Nothing, bus)
            Try
                sendTo.SendClientToGroup(990241, top)
                sendTo.SendLocationToGroup(990242, top)
            Finally
                modMain.objCache.Clients.Remove(990241)
                modMain.objCache.Locations.Remove(990242)
            End Try

            Dim subgroups = ServerStandIn.Execute("SELECT GROUP_CONCAT(GroupID, ' ', Name ORDER BY GroupID SEPARATOR '|') FROM mastergroups WHERE ParentID=@p", New MySqlParameter("@p", top))
            Assert.Equal(CStr(subgroups), String.Join("|", created))
        End Sub
    End Class
End Namespace
