' Message telling receivers which grids to refresh, given as a flags value that can be combined.
Namespace MessagingService.Events.DataEvents
  Public Class GridRefreshEventMessage
    Inherits EventMessageBase
    Private _refreshTypes As GridRefreshTypes

    ''' <summary>
    ''' The bit values 1 and 2 combine: Schedules Or CustomCommands gives 3, and HasFlag tests each
    ''' part.
    ''' </summary>
    <Flags>
    Public Enum GridRefreshTypes
      Schedules = 1
      CustomCommands = 2
    End Enum

    Public Sub New(refreshGridTypes As GridRefreshTypes)
      MyBase.new
      _refreshTypes = refreshGridTypes
    End Sub

    Public ReadOnly Property RefreshTypes As GridRefreshTypes
      Get
        Return _refreshTypes
      End Get
    End Property
  End Class
End Namespace
