' Requests the remote agent's error log, using command id 299. Computer targets go to the
' SendEvvaLinErrorLog messaging endpoint, and all other targets follow RemoteCommandBase's own
' handling.
Imports EvvaLinCommon
Imports EvvaLin.Models
Imports IxbeDor.Classes

Namespace Commands.Computer.RemoteAgent
	Public Class SendRemoteAgentErrorLogCommand
		Inherits RemoteCommandBase

		Public Sub New(dal As IControlCenterDAL)
			MyBase.New(dal)
		End Sub

#Region "Overrides"
		Public Overrides ReadOnly Property CommandName As String = "Send Remote Agent Error Log"
		Public Overrides ReadOnly Property CommandKey() As Guid = Constants.ComputerSendRemoteAgentErrorLogCommandGuid
		Public Overrides ReadOnly Property CommandId() As EvvaLinCommon.ManagedEnums.RemoteCommandIDs = 299

		Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
			MessagingServiceEnpoints.MessagingServiceEndpoints.SendEvvaLinErrorLog(targetId, MessagingService.Constants.TargetTypes.Computer)
		End Sub
#End Region
	End Class
End Namespace
