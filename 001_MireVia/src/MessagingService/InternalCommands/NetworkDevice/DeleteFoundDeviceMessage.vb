' Sends a found device id under the DeleteFoundDeviceMessage command id. The command id is all
' that sets it apart from DeleteDeviceMessage, which has the same payload.
Namespace MessagingService.InternalCommands.NetworkDevice
  Public Class DeleteFoundDeviceMessage
    Inherits NetworkDeviceInternalCommandMessageBase
    Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
      Get
        Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.DeleteFoundDeviceMessage
      End Get
    End Property

    Public Sub New(deviceId As Integer)
      MyBase.New(deviceId)
    End Sub
  End Class
End Namespace
