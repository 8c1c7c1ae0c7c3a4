' Tags a single network device id with the AddFoundDeviceManuallyMessage command id; the id itself
' is held by the network device base class.
Namespace MessagingService.InternalCommands.NetworkDevice
  Public Class AddFoundDeviceManuallyMessage
    Inherits NetworkDeviceInternalCommandMessageBase
    Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
      Get
        Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.AddFoundDeviceManuallyMessage
      End Get
    End Property

    Public Sub New(deviceId As Integer)
      MyBase.New(deviceId)
    End Sub
  End Class
End Namespace
