' Shared parent for device commands: it stores the device id and passes Nothing to the internal
' command base.
Namespace MessagingService.InternalCommands.NetworkDevice
  Public MustInherit Class NetworkDeviceInternalCommandMessageBase
    Inherits InternalCommandMessage

    Public Property DeviceId As Integer

    Public Sub New(deviceId As Integer)
      MyBase.New(Nothing)
      Me.DeviceId = deviceId
    End Sub

  End Class
End Namespace
