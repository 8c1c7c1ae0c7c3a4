' Sends remote commands to managed computers through the messaging service singleton.
Imports MireVia.MessagingService.Constants
Imports MireVia.MessagingService
Imports MireVia.MessagingService.RemoteCommands
Imports EvvaLinCommon

Namespace ActionService.Services
    Public Class CommandActionService : Implements Interfaces.ICommandActions

        Public Sub ResendHardware(targetIds As List(Of Integer)) Implements Interfaces.ICommandActions.ResendHardware
            ' Publishes one resend-hardware-inventory message per id, in list order, each
            ' addressed to a computer target; an empty list publishes nothing.
            For Each id In targetIds
                Dim m = RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(id, TargetTypes.Computer, ManagedEnums.InventoryTypes.Hardware)
                MessagingService.MessagingService.Instance.Publish(m)
            Next
        End Sub

        Public Sub ClearMaintenanceMode() Implements Interfaces.ICommandActions.ClearMaintenanceMode
        End Sub

        Public Sub SetMaintenanceMode() Implements Interfaces.ICommandActions.SetMaintenanceMode
        End Sub
    End Class
End Namespace
