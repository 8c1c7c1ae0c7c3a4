' Holds only a device id, stored by the base, and sends it under the DeleteDeviceMessage command
' id.
Namespace MessagingService.InternalCommands.NetworkDevice
  Public Class DeleteDeviceMessage
    Inherits NetworkDeviceInternalCommandMessageBase
    Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
      Get
        Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.DeleteDeviceMessage
      End Get
    End Property

    Public Sub New(deviceId As Integer)
      MyBase.New(deviceId)
    End Sub
  End Class
End Namespace
