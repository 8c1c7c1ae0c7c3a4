' Message carrying a probe id, a location id and the ComputerScreenViewModel that supplied them.
' All three are set once in the constructor and exposed through read-only properties.
Imports MireVia.ComputerScreen.ViewModels

Namespace MessagingService.Events.DataEvents
  Public Class EnableNetworkProbeEventMessage
    Inherits EventMessageBase
    Private _probeId As Integer
    Private _locationId As Integer
    ''' <summary>
    ''' Holds a reference to the view model, so receivers see its current state rather than a
    ''' snapshot.
    ''' </summary>
    Private _source As ComputerScreenViewModel
    Sub New(probeId As Integer, locationId As Integer, source As ComputerScreenViewModel)
      MyBase.New()

      _probeId = probeId
      _locationId = locationId
      _source = source
    End Sub

    Public ReadOnly Property ProbeId As Integer
      Get
        Return _probeId
      End Get
    End Property

    Public ReadOnly Property LocationId As Integer
      Get
        Return _locationId
      End Get
    End Property

    Public ReadOnly Property Source As ComputerScreenViewModel
      Get
        Return _source
      End Get
    End Property
  End Class
End Namespace
