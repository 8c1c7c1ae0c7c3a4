' Builds a ChangeNetworkManagement internal command for one computer. It carries the management IP
' as a string and the port as an integer, exactly as given; no format or range check is done here.
Namespace MessagingService.InternalCommands.Computer
  Public Class ChangeNetworkManagementMessage
    Inherits ComputerInternalCommandMessageBase

    Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
      Get
        Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.ChangeNetworkManagement
      End Get
    End Property

    Public Sub New(ComputerId As Integer, ManagementIp As String, ManagementPort As Integer)
      MyBase.New(ComputerId)
      Me.ManagementIp = ManagementIp
      Me.ManagementPort = ManagementPort
    End Sub

    Public Property ManagementIp As String
    Public Property ManagementPort As Integer
  End Class
End Namespace
