Namespace MessagingService.InternalCommands.NetworkProbe
  ''' <summary>
  ''' Queues DisableNetworkProbeCollection. PurgeDevicesMessage uses a separate ID,
  ''' PurgeDevicesAndDisableCollection.
  ''' </summary>
  Public Class DisableCollectionMessage
    Inherits NetworkProbeInternalCommandMessageBase

    ''' <summary>
    ''' The probe ID is handed to the base constructor unchanged; this class adds no validation or
    ''' state of its own.
    ''' </summary>
    Public Sub New(probeId As Integer)
      MyBase.New(probeId)
    End Sub

    Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
      Get
        ' This is a constant, so every instance queues the same command whatever probe it targets.
        Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.DisableNetworkProbeCollection
      End Get
    End Property
  End Class
End Namespace
