Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' A client sent to a group from the client menu, computers, devices or contacts that may be sent
''' to a group, monitors that the database refuses to add, a computer retired (and the reason asked for), a retired asset opened, and the
''' network map of a location with its computers.
''' </summary>
<Collection("Forms")>
Public Class SendToRetireTests
    Implements IDisposable

    Private Const FirstComputer As Integer = 990231
    Private Const SecondComputer As Integer = 990232
    Private m_ClientId As Integer

    Public Sub New()
        SignInForForms()
        Dispose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        modMain.objCache.Clients.Remove(m_ClientId)
        Run("DELETE FROM subgroups WHERE ComputerID IN (@p0, @p1)", FirstComputer, SecondComputer)
        Run("DELETE FROM usersec WHERE ComputerID IN (@p0, @p1)", FirstComputer, SecondComputer)
        Run("DELETE FROM computers WHERE ComputerID IN (@p0, @p1)", FirstComputer, SecondComputer)
        Run("DELETE FROM retiredassets WHERE ComputerID IN (@p0, @p1)", FirstComputer, SecondComputer)
        Run("DELETE FROM mastergroups WHERE Name LIKE 'retiretest%'")
        Run("DELETE FROM locations WHERE Name LIKE 'retiretest%'")
        Run("DELETE FROM clients WHERE Name LIKE 'retiretest%'")
    End Sub

    Private Shared Function AddClient(Optional locationName As String = Nothing) As Integer
        Dim clientId As Integer = CInt(Run("INSERT INTO clients (Name) VALUES ('retiretest client'); SELECT LAST_INSERT_ID();"))
        Run("INSERT INTO computers (ComputerID, ClientID, Name, OS, AssetTag) VALUES (@p0, @p1, 'retiretest-pc', 'Windows 10', 'retiretag')", FirstComputer, clientId)
        Return clientId
    End Function

    ''' <summary>
    ''' Answers the reason prompt: with Cancel when reason is Nothing, else with OK and reason.
    ''' </summary>
    Private Shared Function ReasonAnswerer(reason As String) As Timer
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each prompt As frmInputBox In Application.OpenForms.OfType(Of frmInputBox)().ToList()
                                       If reason Is Nothing Then
                                           prompt.DialogResult = DialogResult.Cancel
                                       Else
                                           prompt.txtInput.Text = reason
                                           prompt.DialogResult = DialogResult.OK
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

    <Fact>
    Public Sub ClientSentToAGroupFromTheClientMenu_BecomesItsSubgroupWithTheClientsComputers()
        Dim clientId As Integer = AddClient()
        Dim groupId As Integer = CInt(Run("INSERT INTO mastergroups (Name, FullName, Parents, Children, GUID) VALUES ('retiretest servers', 'retiretest servers', ',', ',', UUID()); SELECT LAST_INSERT_ID();"))
        ' The session's cache as sign-in loads it with this client.
        m_ClientId = clientId
        modMain.objCache.Clients(clientId) = "retiretest client"
        Dim sendTo As New Commands.SendTo.SendToGroup(modMain.objdbfrm, Nothing, Nothing, Nothing)

        ' The client menu names its client as a tree group (ClientContextMenuService).
        Assert.True(sendTo.CanExecute(New Global.IxbeDor.Classes.TargetedObject(clientId, EvvaLin.Interfaces.ManagedType.TreeGroup, Nothing)))
        Assert.True(sendTo.SendClientToGroup(clientId, groupId))

        Dim subgroup As Integer = CInt(Run("SELECT GroupID FROM mastergroups WHERE ParentID=@p0 AND Control=1 AND ControlID=@p1 AND FullName='retiretest servers.retiretest client'", groupId, clientId))
        Assert.Equal(1L, CLng(Run("SELECT COUNT(*) FROM subgroups WHERE GroupID=@p0 AND ComputerID=@p1", subgroup, FirstComputer)))
        Assert.Equal("," & subgroup & ",", CStr(Run("SELECT Children FROM mastergroups WHERE GroupID=@p0", groupId)))
    End Sub

    <Fact>
    Public Sub ComputersDevicesOrContactsSelected_CanBeSentToAGroup()
        Dim sendTo As New Commands.SendTo.SendToGroup(modMain.objdbfrm, Nothing, Nothing, Nothing)

        Assert.True(sendTo.CanExecute(New List(Of EvvaLin.Models.Computer) From {New EvvaLin.Models.Computer With {.Id = FirstComputer.ToString()}}))
        Assert.True(sendTo.CanExecute(New List(Of EvvaLin.Models.NetworkDevice) From {New EvvaLin.Models.NetworkDevice With {.Id = "5"}}))
        Assert.True(sendTo.CanExecute(New List(Of EvvaLin.Models.Contact) From {New EvvaLin.Models.Contact With {.Id = "5"}}))
    End Sub

    <Fact>
    Public Sub MonitorsSentToAGroup_TheDatabaseRefusing_IsAFailure()
        Using refusing As New db(NewConfig("not the password"))
            Dim sendTo As New Commands.SendTo.SendToGroup(refusing, Nothing, Nothing, Nothing)

            Assert.False(sendTo.SendRemoteMonitorsToGroups({5}, {6}))
        End Using
    End Sub

    <Fact>
    Public Sub RetiredComputer_MovesToRetiredAssetsWithTheReason_CancelRetiresNothing()
        AddClient()
        Run("INSERT INTO subgroups (GroupID, ComputerID) VALUES (990239, @p0)", FirstComputer)
        Dim retire As New Commands.RetiredAssets.ComputerRetireCommand(modMain.objdbfrm, New ControlCenterDAL(modMain.objdbfrm))
        Dim computers As New List(Of EvvaLin.Models.Computer) From {New EvvaLin.Models.Computer With {.Id = FirstComputer.ToString()}}
        Assert.True(retire.CanExecute(computers))

        Using answerer As Timer = ReasonAnswerer(Nothing)
            retire.Execute(computers)
        End Using
        Assert.Equal(1L, CLng(Run("SELECT COUNT(*) FROM computers WHERE ComputerID=@p0", FirstComputer)))
        Assert.Equal(0L, CLng(Run("SELECT COUNT(*) FROM retiredassets WHERE ComputerID=@p0", FirstComputer)))

        Using answerer As Timer = ReasonAnswerer("retiretest replaced")
            retire.Execute(computers)
        End Using
        Assert.Equal("retiretest-pc|retiretest replaced|retiretag", CStr(Run("SELECT CONCAT_WS('|', Name, Comment, AssetTag) FROM retiredassets WHERE ComputerID=@p0 AND RetiredDate > NOW() - INTERVAL 1 HOUR", FirstComputer)))
        Assert.Equal(0L, CLng(Run("SELECT COUNT(*) FROM computers WHERE ComputerID=@p0", FirstComputer)))
        Assert.Equal(0L, CLng(Run("SELECT COUNT(*) FROM subgroups WHERE ComputerID=@p0", FirstComputer)))
    End Sub

    <Fact>
    Public Sub RetiredAsset_OpensInOneListedWindow()
        Dim assetId As Integer = CInt(Run("INSERT INTO retiredassets (ComputerID, Name, OS) VALUES (@p0, 'retiretest-pc', 'Windows 10'); SELECT LAST_INSERT_ID();", FirstComputer))
        Dim open As New Commands.RetiredAssets.RetiredAssetsOpenCommand(New ControlCenterDAL(modMain.objdbfrm))
        Dim key As String = "RetiredAssets\Asset-" & assetId

        open.Execute(assetId)
        open.Execute(assetId)

        Dim asset As frmAsset = Assert.IsType(Of frmAsset)(modMain.g_OpenWindows.List(key))
        modMain.g_OpenWindows.List.Remove(key)
        asset.Dispose()
    End Sub

    <Fact>
    Public Sub NetworkMap_ListsTheComputersOfEachLocation()
        Dim clientId As Integer = AddClient()
        Dim locationId As Integer = CInt(Run("INSERT INTO locations (ClientID, Name, City) VALUES (@p0, 'retiretest site', 'retiretown'); SELECT LAST_INSERT_ID();", clientId))
        Run("INSERT INTO computers (ComputerID, ClientID, Name, OS) VALUES (@p0, @p1, 'retiretest-srv', 'Windows Server')", SecondComputer, clientId)
        Run("UPDATE computers SET LocationID=@p0 WHERE ComputerID IN (@p1, @p2)", locationId, FirstComputer, SecondComputer)
        Run("INSERT INTO usersec (UserID, ClientID, ComputerID, Permission) VALUES (@p0, @p1, @p2, 0), (@p0, @p1, @p3, 0)", modMain.g_Permissions.User.UserID, clientId, FirstComputer, SecondComputer)
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "retiretest-map")
        IO.Directory.CreateDirectory(folder)
        ' The map goes to %temp% and is opened from %Temp% (one variable on Windows).
        Dim names As String() = {"temp", "Temp"}
        Dim saved As String() = names.Select(Function(n) Environment.GetEnvironmentVariable(n)).ToArray()
        For Each n In names
            Environment.SetEnvironmentVariable(n, folder)
        Next
        Try
            Using closer As New DialogCloser()
                modGoogleEarth.PlotEntireNetwork()
                Assert.Equal(0, closer.Closed)
            End Using
        Finally
            For i As Integer = 0 To names.Length - 1
                Environment.SetEnvironmentVariable(names(i), saved(i))
            Next
            For Each earth As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Text.StartsWith("Google Earth")).ToList()
                earth.Close()
            Next
        End Try

        Dim map = XDocument.Load(IO.Path.Combine(folder, "NetworkMap.KML"))
        Dim site = map.Descendants().Single(Function(e) e.Name.LocalName = "Placemark" AndAlso e.Elements().Any(Function(n) n.Name.LocalName = "name" AndAlso n.Value.EndsWith(" - retiretest site")))
        Dim description As String = site.Elements().Single(Function(n) n.Name.LocalName = "description").Value
        Assert.Contains("computerid=" & FirstComputer & "' >retiretest-pc</a>", description)
        Assert.Contains("computerid=" & SecondComputer & "' >retiretest-srv</a>", description)
    End Sub
End Class
