Imports MireVia
Imports Xunit

''' <summary>
''' A status gauge of the dashboard counts, for the client chosen, the computers that its query
''' matches and that the user may see.
''' </summary>
<Collection("Forms")>
Public Class StatusGaugeTests
    Implements IDisposable
    Private Const ClientId As Integer = 937701

    Public Sub New()
        SignInForForms()
        Dispose()
        Run("INSERT INTO computers (ComputerID, ClientID, Name) VALUES (@p0, @p0, 'statusgauge test pc')", ClientId)
        Run("INSERT INTO usersec (UserID, ClientID, ComputerID, Permission) VALUES (@p0, 0, @p1, 0)", modMain.g_Permissions.User.UserID, ClientId)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Run("DELETE FROM usersec WHERE ComputerID=@p0", ClientId)
        Run("DELETE FROM computers WHERE ComputerID=@p0", ClientId)
    End Sub

    <Fact>
    Public Sub ClientGauge_WithAUserSecQuery_ShowsTheClientsCount()
        Using item As New ucStatusItem("statusgauge test", 0, "Select Count(*) From Computers Join UserSec Using (ComputerID)", "Computers.ComputerID", "", Nothing, 0, 0, 1, 0, 0, 0, 0, 0)
            item.RefreshData(modMain.objdbfrm, ClientId, 1)
            Assert.Equal("1", CType(item.gcMain.Gauges(0), DevExpress.XtraGauges.Win.Gauges.Digital.DigitalGauge).Text)
        End Using
    End Sub
End Class
