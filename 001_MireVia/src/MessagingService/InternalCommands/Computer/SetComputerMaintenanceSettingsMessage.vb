' Packs the settings for a computer's maintenance window into a SetComputerMaintenanceSettings
' internal command: disable type, start, duration, user id and comments, all stored as given.
Namespace MessagingService.InternalCommands.Computer
  Public Class SetComputerMaintenanceSettingsMessage
    Inherits ComputerInternalCommandMessageBase

    Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
      Get
        Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.SetComputerMaintenanceSettings
      End Get
    End Property

    Public Sub New(
      ComputerId As Integer,
      DisabledType As Integer,
      StartDate As DateTime,
      Duration As Integer,
      UserId As Integer,
      Optional Comments As String = "",
      Optional QueueId As Integer = 0
    )
      ' The queue id is not handed to the base constructor, unlike the two-argument call in the
      ' clear message. It is stored in QueueID instead and is 0 when omitted.
      MyBase.New(ComputerId)

      Me.DisabledType = DisabledType
      Me.StartDate = StartDate
      Me.Duration = Duration
      Me.UserId = UserId
      Me.Comments = Comments
      Me.QueueID = QueueId
    End Sub

    Public Property DisabledType As Integer
    Public Property StartDate As DateTime
    Public Property Duration As Integer
    Public Property UserId As Integer
    Public Property QueueID As Integer
    Public Property Comments As String

  End Class
End Namespace
