Imports MireVia.MessagingService.Constants
Imports MireVia.MessagingService.RemoteCommands
Imports Xunit

''' <summary>
''' A remote command published on the bus reaches the agents' queue: a commands row.
''' </summary>
Public Class RemoteCommandDispatcherTests
    Private Const ComputerId As Integer = 930001

    Public Sub New()
        SignIn()
        Run("DELETE FROM commands WHERE ComputerID=@p0", ComputerId)
    End Sub

    <Fact>
    Public Sub PublishedComputerCommand_IsQueuedInTheCommandsTable()
        Dim bus As New MireVia.MessagingService.MessagingService()
        Dim message As New RemoteCommandMessage With {
            .TargetId = ComputerId,
            .TargetType = TargetTypes.Computer,
            .RemoteCommandID = Global.EvvaLinCommon.ManagedEnums.RemoteCommandIDs.Reboot,
            .Parameters = "now"
        }
        Try
            bus.Publish(Of IRemoteCommandMessage)(message)
            Assert.Equal(1L, Convert.ToInt64(Run("SELECT COUNT(*) FROM commands WHERE ComputerID=@p0 AND Command=@p1 AND Parameters='now' AND Status=0", ComputerId, CInt(Global.EvvaLinCommon.ManagedEnums.RemoteCommandIDs.Reboot))))
            Assert.True(message.CommandId > 0)
        Finally
            Run("DELETE FROM commands WHERE ComputerID=@p0", ComputerId)
        End Try
    End Sub

    <Fact>
    Public Sub PublishedEventsResend_IsQueuedAsTheEventsInventoryResend()
        Dim bus As New MireVia.MessagingService.MessagingService()
        Try
            bus.Publish(RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(ComputerId, TargetTypes.Computer, Global.EvvaLinCommon.ManagedEnums.InventoryTypes.Event))
            Assert.Equal(1L, Convert.ToInt64(Run("SELECT COUNT(*) FROM commands WHERE ComputerID=@p0 AND Command=@p1", ComputerId, CInt(Global.EvvaLinCommon.ManagedEnums.RemoteCommandIDs.ReSendEventsInventory))))
        Finally
            Run("DELETE FROM commands WHERE ComputerID=@p0", ComputerId)
        End Try
    End Sub
End Class
