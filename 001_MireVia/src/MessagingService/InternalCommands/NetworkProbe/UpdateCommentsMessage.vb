' Carries new comment text for one network probe under UpdateNetworkProbeComments; the probe id is
' stored by the base.
Namespace MessagingService.InternalCommands.NetworkProbe
  Public Class UpdateCommentsMessage
    Inherits NetworkProbeInternalCommandMessageBase

    ''' <summary>
    ''' Declared without an access modifier, which Visual Basic treats as Public for a class
    ''' property.
    ''' </summary>
    Property Comments As String

    Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
      Get
        Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.UpdateNetworkProbeComments
      End Get
    End Property

    Public Sub New(ProbeId As Integer, Comments As String)
      MyBase.New(ProbeId)
      Me.Comments = Comments
    End Sub
  End Class
End Namespace
