Imports EvvaLin.Interfaces
Imports MireVia
Imports Xunit

''' <summary>
''' The add-on host's Set* calls as an add-on makes them: a new Info object with the id and the
''' fields it changes; the other columns stay as they are.
''' </summary>
<Collection("Forms")>
Public Class PluginHostTests
    Implements IDisposable

    Public Sub New()
        SignInForForms()
        Dispose()
        Run("INSERT INTO clients (ClientID, Name, City, Phone) VALUES (992611, 'ftest host client', 'Springfield', '555-0100')")
        Run("INSERT INTO locations (LocationID, ClientID, Name, City) VALUES (992612, 992611, 'ftest host office', 'Springfield')")
        Run("INSERT INTO computers (ComputerID, ClientID, LocationID, Name, Comment) VALUES (992613, 992611, 992612, 'ftest-host-pc', 'front desk')")
        Run("INSERT INTO mastergroups (GroupID, Name, Notes, Parents, Children) VALUES (992614, 'ftest host group', 'old notes', ',', ',')")
        Run("INSERT INTO networkdevices (DeviceID, LocationID, Name, IPAddress) VALUES (992615, 992612, 'ftest-switch', '10.0.0.9')")
    End Sub

    <Fact>
    Public Sub SetClient_ChangesOnlyTheGivenField()
        Dim host As IControlCenter6 = New clsPluginHost()
        Assert.True(host.SetClient(New ClientInfo With {.ClientID = 992611, .Phone = "555-0199"}))
        Assert.Equal("ftest host client|Springfield|555-0199", Run("SELECT CONCAT_WS('|', Name, City, Phone) FROM clients WHERE ClientID=992611").ToString())
    End Sub

    <Fact>
    Public Sub SetClientContactTicket_TheDatabaseRefusingSayFalse()
        Dim host As IControlCenter6 = New clsPluginHost()
        Dim saved As db = modMain.objdbtmr
        Using refusing As New db(NewConfig("not the password"))
            modMain.objdbtmr = refusing
            Try
                Assert.False(host.SetClient(New ClientInfo With {.ClientID = 992611, .Phone = "555-0199"}))
                Assert.False(host.SetContact(New ContactInfo With {.ContactID = 992611, .City = "Springfield"}))
                Assert.False(host.SetTicket(New TicketInfo With {.TicketID = 992611, .Subject = "ftest refused"}))
            Finally
                modMain.objdbtmr = saved
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub SetLocationComputerGroupDevice_ChangeTheGivenFieldAndSayTrue()
        Dim host As IControlCenter6 = New clsPluginHost()
        Assert.True(host.SetLocation(New LocationInfo With {.LocationID = 992612, .City = "Shelbyville"}))
        Assert.True(host.SetComputer(New ComputerInfo With {.ComputerID = 992613, .Comment = "back office"}))
        Assert.True(host.SetGroup(New GroupInfo With {.ID = 992614, .Notes = "new notes"}))
        Assert.True(host.SetDevice(New DeviceInfo With {.ID = 992615, .IP = "10.0.0.10"}))
        Assert.False(host.SetLocation(New LocationInfo With {.City = "Nowhere"}))
        Assert.Equal("ftest host office|Shelbyville|992611", Run("SELECT CONCAT_WS('|', Name, City, ClientID) FROM locations WHERE LocationID=992612").ToString())
        Assert.Equal("ftest-host-pc|back office|992612", Run("SELECT CONCAT_WS('|', Name, Comment, LocationID) FROM computers WHERE ComputerID=992613").ToString())
        Assert.Equal("ftest host group|new notes", Run("SELECT CONCAT_WS('|', Name, Notes) FROM mastergroups WHERE GroupID=992614").ToString())
        Assert.Equal("ftest-switch|10.0.0.10", Run("SELECT CONCAT_WS('|', Name, IPAddress) FROM networkdevices WHERE DeviceID=992615").ToString())
    End Sub

    <Fact>
    Public Sub CreateTicket_ForAComputerWithoutClientTakesTheLevelOfTheComputersClient()
        ' The client of the computer is chargeable (Flags bit 1), so its ticket gets level 0.
        Run("UPDATE clients SET Flags=1 WHERE ClientID=992611")
        Dim host As IControlCenter6 = New clsPluginHost()
        Dim ticketId As Integer = host.CreateTicket(0, 992613, 0, "ann@ftest.example", "", "ftest host ticket", 10)
        Try
            Assert.Equal("992611|0", Run("SELECT CONCAT_WS('|', ClientID, Level) FROM tickets WHERE TicketID=@p0", ticketId).ToString())
        Finally
            Run("DELETE FROM tickets WHERE TicketID=@p0", ticketId)
        End Try
    End Sub

    <Fact>
    Public Sub SetTicketInfo_SaysTrueWhenTheTicketIsSaved()
        Dim ticketId As Integer = CInt(Run("INSERT INTO tickets (ClientID, Subject, Priority) VALUES (992611, 'ftest info ticket', 1); SELECT LAST_INSERT_ID()"))
        Try
            Assert.True(TicketInfoImplementation.SetTicketInfo(New TicketInfo With {.TicketID = ticketId, .Subject = "ftest info saved"}, modMain.objdbfrm))
            Assert.Equal("ftest info saved", Run("SELECT Subject FROM tickets WHERE TicketID=@p0", ticketId).ToString())
        Finally
            Run("DELETE FROM tickets WHERE TicketID=@p0", ticketId)
        End Try
    End Sub

    <Fact>
    Public Sub ReplacementVariables_TicketItemKeepsItsTextBeforeTheMailHeaders()
        Dim host As IControlCenter6 = New clsPluginHost()
        Dim plain As Integer = CInt(Run("INSERT INTO ticketdata (TicketID, DataType, Data) VALUES (992616, 1, 'ftest the printer jams'); SELECT LAST_INSERT_ID()"))
        Dim mailed As Integer = CInt(Run("INSERT INTO ticketdata (TicketID, DataType, Data) VALUES (992616, 1, 'ftest it jams again<-Message Headers->From: ann'); SELECT LAST_INSERT_ID()"))
        Try
            Dim vars As New Hashtable
            host.LoadEvvaLinReplacementVariables(vars, plain, CType(15, ReplacementVariableIdType))
            Assert.Equal("ftest the printer jams", vars("%ticketitemdata%"))
            host.LoadEvvaLinReplacementVariables(vars, mailed, CType(15, ReplacementVariableIdType))
            Assert.Equal("ftest it jams again", vars("%ticketitemdata%"))
        Finally
            Run("DELETE FROM ticketdata WHERE TicketID=992616")
        End Try
    End Sub

    <Fact>
    Public Sub WriteStatTwice_ReadStatGivesTheLastCount()
        Dim host As IControlCenter6 = New clsPluginHost()
        Dim stat As New EvvaLinStat With {.ComputerID = 992613, .Name = "ftest backups", .Count = 3}
        host.WriteStat(stat)
        stat.Count = 5
        host.WriteStat(stat)
        Dim read As New EvvaLinStat With {.ComputerID = 992613, .Name = "ftest backups"}
        host.ReadStat(read)
        Assert.Equal(5, read.Count)
    End Sub

    <Fact>
    Public Sub RaiseAlertTemplate_KeepsTheContactAndTheLocation()
        Dim host As IControlCenter6 = New clsPluginHost()
        Assert.Equal("SUCCESS", host.RaiseAlertTemplate(7, 1, 992613, "ftest disk full", "", 992611, 22, 992612))
        Assert.Equal("992611|22|992612", Run("SELECT CONCAT_WS('|', clientid, contactid, locationid) FROM pluginalerts WHERE DeviceId=992613").ToString())
    End Sub

    <Fact>
    Public Sub QueueScript_OnASearchSchedulesTheScriptForItsComputers()
        Run("INSERT INTO sensorchecks (SensID, Name, `SQL`) VALUES (992617, 'ftest search', 'SELECT Computers.ComputerID FROM Computers WHERE Computers.ComputerID=992613')")
        Dim host As IControlCenter6 = New clsPluginHost()
        host.QueueScript(992617, IDDataTypes.SensorID, 992618, "ftest", Now, True)
        Assert.Equal("992613|10|ftest", Convert.ToString(Run("SELECT CONCAT_WS('|', ComputerID, Priority, Parameters) FROM scheduledscripts WHERE ScriptID=992618")))
    End Sub

    <Fact>
    Public Sub RegisterAuditAction_IsFoundByItsId()
        modMain.objPlugin = LoaderWithoutAddOns()
        Dim host As IControlCenter6 = New clsPluginHost()
        Dim action As IAuditAction = host.RegisterAuditAction("ftest host action", AuditActionLevel.Medium)
        Assert.Equal("ftest host action", host.GetAuditAction(action.ActionId).Name)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Run("DELETE FROM auditactions_plugins WHERE Name='ftest host action'")
        Run("DELETE FROM auditactions WHERE Name='ftest host action'")
        modMain.objPlugin = Nothing
        Run("DELETE FROM scheduledscripts WHERE ScriptID=992618")
        Run("DELETE FROM sensorchecks WHERE SensID=992617")
        Run("DELETE FROM pluginalerts WHERE DeviceId=992613")
        Run("DELETE FROM scriptstats WHERE ComputerID=992613")
        Run("DELETE FROM networkdevices WHERE DeviceID=992615")
        Run("DELETE FROM mastergroups WHERE GroupID=992614")
        Run("DELETE FROM computers WHERE ComputerID=992613")
        Run("DELETE FROM locations WHERE LocationID=992612")
        Run("DELETE FROM clients WHERE ClientID=992611")
    End Sub
End Class
