Namespace MessagingService.InternalCommands.NetworkProbe
  ''' <summary>
  ''' Queues EnableNetworkProbeCollection for one probe. DisableCollectionMessage is its
  ''' counterpart.
  ''' </summary>
  Public Class EnableCollectionMessage
    Inherits NetworkProbeInternalCommandMessageBase

    ''' <summary>
    ''' This has the same shape as the disable message: only the probe ID is passed on to the base.
    ''' </summary>
    Public Sub New(probeId As Integer)
      MyBase.New(probeId)
    End Sub

    Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
      Get
        ' This returned ID is the only member that differs from DisableCollectionMessage.
        Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.EnableNetworkProbeCollection
      End Get
    End Property
  End Class
End Namespace
