' Asks for a computer's maintenance settings to be cleared through the
' ClearComputerMaintenanceSettings internal command. It adds no data of its own beyond what the
' computer base keeps.
Namespace MessagingService.InternalCommands.Computer
  Public Class ClearComputerMaintenanceSettingsMessage
    Inherits ComputerInternalCommandMessageBase

    Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
      Get
        Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.ClearComputerMaintenanceSettings
      End Get
    End Property

    Public Sub New(ComputerId As Integer)
      MyBase.New(ComputerId)
    End Sub

    ''' <summary>
    ''' Also passes a queue id to the base; the one-argument form leaves that to the base's own
    ''' constructor.
    ''' </summary>
    Public Sub New(ComputerId As Integer, queueId As Integer)
      MyBase.New(ComputerId, queueId)
    End Sub

  End Class
End Namespace
