' Uninstalls the remote agent. A confirmation from the window service is offered as
' PreExecuteVerify. Execute forwards every parameter to ExecuteWithParameters with the argument
' "Uninstall", and direct computer sends use the UninstallEvvaLin endpoint.
Imports EvvaLinCommon
Imports EvvaLin.Models
Imports IxbeDor.Classes
Imports IxbeDor.Services.WindowService.Interfaces

Namespace Commands.Computer.RemoteAgent
    Public Class UninstallRemoteAgentCommand
        Inherits RemoteCommandBase

        Public Sub New(dal As IControlCenterDAL, windowService As IWindowService)
            MyBase.New(dal)
            _windowService = windowService
        End Sub

#Region "Private Properties"
        ''' <summary>
        ''' This is injected through the constructor and used only for the confirmation prompt.
        ''' </summary>
        Private ReadOnly _windowService As IWindowService
#End Region

#Region "Overrides"
        Public Overrides ReadOnly Property CommandName As String = "Uninstall Remote Agent"
        Public Overrides ReadOnly Property CommandKey() As Guid = Constants.ComputerUninstallRemoteAgentCommandGuid
        Public Overrides ReadOnly Property CommandId() As EvvaLinCommon.ManagedEnums.RemoteCommandIDs = 1

        Public Overrides Sub Execute(parameter As Object)
            Dim commandArguments As String = "Uninstall"
            MyBase.ExecuteWithParameters(parameter, commandArguments)
        End Sub

        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            MessagingServiceEnpoints.MessagingServiceEndpoints.UninstallEvvaLin(targetId, MessagingService.Constants.TargetTypes.Computer)
        End Sub

        ''' <summary>
        ''' Returns the window service's result for the prompt, with "UNINSTALL" supplied as the
        ''' action text.
        ''' </summary>
        Protected Overrides Function PreExecuteVerify() As Boolean
            Return _windowService.ActionableResult("Uninstall the remote agent?", "Uninstall Remote Agent", "UNINSTALL")
        End Function
#End Region
    End Class
End Namespace
