' Defines a remote command that asks the messaging service to install the Windows Update Agent on
' target computers. Execute hands the command parameter, together with the fixed value "9", to the
' base ExecuteWithParameters. ComputerPerformCommand sends the install request for a single target
' id, addressed as a computer target.
Imports EvvaLinCommon
Imports MireVia.ControlCenter.Classes
Imports MireVia.Commands.MessagingServiceEnpoints
Imports EvvaLin.Interfaces
Imports MireVia.MessagingService
Imports IxbeDor.Classes
Namespace Commands.Computer.SystemTools
    Public Class InstallWindowsUpdateAgentCommand
        Inherits RemoteCommandBase

        Public Sub New(ByVal dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Install Required WUA (Windows 7/2008R2)"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ComputerInstallWindowsUpdateAgentCommandGuid
            End Get
        End Property

        Public Overrides ReadOnly Property CommandId As ManagedEnums.RemoteCommandIDs
            Get
                ' This returns the shared RunWindowsUpdate identifier, not one specific to
                ' installing the agent.
                Return ManagedEnums.RemoteCommandIDs.RunWindowsUpdate
            End Get
        End Property

        Public Overrides Sub Execute(parameter As Object)
            ' The string "9" is passed unchanged to ExecuteWithParameters alongside the caller's
            ' parameter.
            Dim installVal As String = "9"
            MyBase.ExecuteWithParameters(parameter, installVal)
        End Sub

        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            MessagingServiceEndpoints.InstallWindowsUpdateAgent(targetId, MireVia.MessagingService.Constants.TargetTypes.Computer)
        End Sub
    End Class
End Namespace
