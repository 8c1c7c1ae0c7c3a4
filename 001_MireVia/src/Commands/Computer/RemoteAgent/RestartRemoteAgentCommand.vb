' Restarts the remote agent. Execute hands every parameter to the base ExecuteWithParameters with
' the fixed argument string "LTService|1" and the StartService command id. Direct computer sends
' go through the RestartEvvaLinAgent endpoint.
Imports EvvaLinCommon
Imports EvvaLin.Models
Imports IxbeDor.Classes

Namespace Commands.Computer.RemoteAgent
    Public Class RestartRemoteAgentCommand
        Inherits RemoteCommandBase

        Public Sub New(dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

#Region "Overrides"
        Public Overrides ReadOnly Property CommandName As String = "Restart Remote Agent"
        Public Overrides ReadOnly Property CommandKey() As Guid = Constants.ComputerRestartRemoteAgentCommandGuid
        Public Overrides ReadOnly Property CommandId() As EvvaLinCommon.ManagedEnums.RemoteCommandIDs = EvvaLinCommon.ManagedEnums.RemoteCommandIDs.StartService

        Public Overrides Sub Execute(parameter As Object)
            ' This string is passed through unchanged; its format is read by whatever consumes it,
            ' not by this class.
            Dim args As String = "LTService|1"
            MyBase.ExecuteWithParameters(parameter, args)
        End Sub

        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            MessagingServiceEnpoints.MessagingServiceEndpoints.RestartEvvaLinAgent(targetId, MessagingService.Constants.TargetTypes.Computer)
        End Sub
#End Region
    End Class
End Namespace
