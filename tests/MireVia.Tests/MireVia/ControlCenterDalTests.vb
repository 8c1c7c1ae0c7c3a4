Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' The SQL data access (ControlCenterDAL) as the commands and view models get it: its
''' synchronous calls on the UI thread, the models its lists build from the rows, and the id of a
''' new group.
''' </summary>
<Collection("Forms")>
Public Class ControlCenterDalTests
    Implements IDisposable

    Public Sub New()
        SignInForForms()
        Dispose()
        Run("INSERT INTO clients (ClientID, Name) VALUES (992601, 'ftest dal client')")
        Run("INSERT INTO locations (LocationID, ClientID, Name) VALUES (992602, 992601, 'ftest dal office')")
        Run("INSERT INTO computers (ComputerID, ClientID, LocationID, Name, OS) VALUES (992603, 992601, 992602, 'ftest-pc-1', 'Microsoft Windows 10'), (992604, 992601, 992602, 'ftest-pc-2', 'Linux')")
        Run("INSERT INTO retiredassets (ClientID, LocationID, Name, OS, Comment, RetiredDate) VALUES (992601, 992602, 'ftest-old-pc', 'Windows XP', 'replaced', NOW())")
    End Sub

    <Fact>
    Public Sub SynchronousCallOnTheUIThread_Returns()
        Dim dal As IControlCenterDAL = New ControlCenterDAL(New db)
        Dim count As Integer = -1
        Dim ui As New Threading.Thread(Sub()
                                           Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                                           count = dal.GetComputersForClientCount(992601)
                                       End Sub) With {.IsBackground = True}
        ui.SetApartmentState(Threading.ApartmentState.STA)
        ui.Start()
        Assert.True(ui.Join(10000), "the call waits for the UI thread it blocks")
        Assert.Equal(2, count)
    End Sub

    <Fact>
    Public Sub Lists_BuildTheirModelsFromTheRows()
        Dim dal As IControlCenterDAL = New ControlCenterDAL(New db)

        Dim computers = dal.GetComputersForClient(992601).OrderBy(Function(c) c.AgentId).ToList()
        Assert.Equal({992603, 992604}, computers.Select(Function(c) c.AgentId).ToArray())
        Assert.Equal({"ftest-pc-1", "ftest-pc-2"}, computers.Select(Function(c) c.ComputerName).ToArray())
        Assert.Equal("ftest dal office", computers(0).Location.Name)
        Assert.True(computers(1).IsLinux)

        Dim retired = dal.GetRetiredAssetsForLocation(992602).Single()
        Assert.Equal("ftest-old-pc", retired.ComputerName)
        Assert.Equal("ftest dal client", retired.Client.Name)
    End Sub

    <Fact>
    Public Sub CreateNewGroup_ReturnsTheNewGroupsId()
        Dim dal As IControlCenterDAL = New ControlCenterDAL(New db)
        Dim parentId As Integer = dal.CreateNewGroup(0)
        Dim childId As Integer = dal.CreateNewGroup(parentId)
        Try
            Assert.True(parentId > 0)
            Assert.Equal(parentId.ToString(), Run("SELECT ParentID FROM mastergroups WHERE GroupID=@p0", childId).ToString())
            Assert.Equal(0, dal.CreateNewGroup(992699))
        Finally
            Run("DELETE FROM mastergroups WHERE GroupID IN (@p0, @p1)", parentId, childId)
        End Try
    End Sub

    <Fact>
    Public Sub ComputerGroupKeys_WhenTheServerFails_KeepTheGroupAsTarget()
        ' Nothing listens on port 1, so the repository query throws.
        Dim source As New ControlCenter.DAL.InfiniteScrolling.ComputersListSource(New EvvaLin.Repositories.REST.ComputerRepository(New HttpClients.AutomateHttpClient("http://127.0.0.1:1/")), Nothing)
        source.TargetType = EvvaLin.Interfaces.ManagedType.ComputerGroup
        source.TargetId = 945001
        Assert.ThrowsAny(Of Exception)(Function() source.GetAllKeys(Nothing, Nothing))
        Assert.Equal(945001, source.TargetId)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Run("DELETE FROM retiredassets WHERE ClientID=992601")
        Run("DELETE FROM computers WHERE ComputerID IN (992603, 992604)")
        Run("DELETE FROM locations WHERE LocationID=992602")
        Run("DELETE FROM clients WHERE ClientID=992601")
    End Sub
End Class
