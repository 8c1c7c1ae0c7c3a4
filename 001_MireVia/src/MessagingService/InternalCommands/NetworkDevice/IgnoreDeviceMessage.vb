' Adds a computer id and a MAC address string to the device id for the IgnoreDeviceMessage
' command. The device id goes to the base; the other two are kept here as given.
Namespace MessagingService.InternalCommands.NetworkDevice
  Public Class IgnoreDeviceMessage
    Inherits NetworkDeviceInternalCommandMessageBase
    Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
      Get
        Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.IgnoreDeviceMessage
      End Get
    End Property

    Public Property ComputerId As Integer
    Public Property Mac As String

    Public Sub New(deviceId As Integer, computerId As Integer, mac As String)
      MyBase.New(deviceId)
      Me.ComputerId = computerId
      Me.Mac = mac
    End Sub
  End Class
End Namespace
