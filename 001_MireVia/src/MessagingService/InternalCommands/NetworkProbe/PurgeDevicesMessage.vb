' Sends one probe id under the PurgeDevicesAndDisableCollection command id. It carries nothing
' beyond that probe id.
Namespace MessagingService.InternalCommands.NetworkProbe
  Public Class PurgeDevicesMessage
    Inherits NetworkProbeInternalCommandMessageBase

    Public Sub New(probeId As Integer)
      MyBase.New(probeId)
    End Sub

    Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
      Get
        Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.PurgeDevicesAndDisableCollection
      End Get
    End Property
  End Class
End Namespace
