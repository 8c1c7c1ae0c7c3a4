' Opens a window for one selected computer through the injected window opener. CanExecute accepts
' only a single-computer parameter whose resolved id passes the OpenDetailedComputerView
' permission check. MayExecute accepts any parameter. ComputerPerformCommand receives the target
' id and hands it to the opener.
Imports EvvaLin.Models
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Interfaces
Imports MireVia.ControlCenter
Imports EvvaLinCommon.ManagedEnums

Namespace Commands.Computer.Open
	Partial Public Class ComputerOpenEditConfigWindowCommand
		Inherits RemoteCommandBase
		Public Sub New(dal As IControlCenterDAL, windowOpener as ControlCenter.IOpenWindow)
			MyBase.New(dal)
			' The messaging service is taken from the shared singleton instance, not passed in
			' like the data layer and window opener.
			_messagingService = MireVia.MessagingService.MessagingService.Instance
			_dal = dal
			_windowOpener = windowOpener
		End Sub

		Private ReadOnly Property MessageService As IMessagingService
			Get
				Return _messagingService
			End Get
		End Property

		Public Overrides ReadOnly Property CommandName As String
			Get
				Return "Open Edit Config Window"
			End Get
		End Property

		Public Overrides ReadOnly Property CommandKey As Guid
			Get
				Return IxbeDor.Classes.Constants.ComputerOpenEditConfigWindowCommandGuid
			End Get
		End Property

		Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
			Get
				Throw New NotImplementedException()
			End Get
		End Property

		''' <summary>
		''' Marks the command as working on one selection, which matches the single-computer test in
		''' CanExecute.
		''' </summary>
		Protected Overrides ReadOnly Property SingleSelect As Boolean
			Get
				Return True
			End Get
		End Property

		Public Overrides Function MayExecute(parameter As Object) As Boolean
			Return True
		End Function
		Public Overrides Function CanExecute(parameter As Object) As Boolean
			' Anything other than exactly one computer is rejected here, so the id lookup and
			' permission check below only ever run for a single computer.
			If HelperMethods.IsParameterSingleComputer(parameter) = False Then Return False
			Dim computerId As Integer = HelperMethods.GetComputerId(parameter, CommandName, _dal)
			Return g_Permissions.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.OpenDetailedComputerView, computerId)
		End Function
		Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
			' The first argument is always 0, and the computer id goes in the second position.
			_windowOpener.AgentTemplate(0, targetId)
		End Sub
	End Class
End Namespace
