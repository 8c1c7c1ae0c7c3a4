' Tells remote agents to update their plugins through the UpdatePluginsCommand id. Computer
' targets call the UpdatePlugins messaging endpoint, and other target kinds are left to
' RemoteCommandBase.
Imports EvvaLinCommon
Imports IxbeDor.Classes

Namespace Commands.Computer.RemoteAgent
    Public Class UpdatePluginsCommand
        Inherits RemoteCommandBase

        Public Sub New(dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

#Region " Overrides "
        Public Overrides ReadOnly Property CommandName As String = "Update Plugins"
        Public Overrides ReadOnly Property CommandKey() As Guid = Constants.ComputerUpdatePluginsCommandGuid
        Public Overrides ReadOnly Property CommandId() As EvvaLinCommon.ManagedEnums.RemoteCommandIDs = EvvaLinCommon.ManagedEnums.RemoteCommandIDs.UpdatePlugins


        ''' <summary>
        ''' The computer id is sent with the Computer target type; no database access happens here.
        ''' </summary>
        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            MessagingServiceEnpoints.MessagingServiceEndpoints.UpdatePlugins(targetId, MessagingService.Constants.TargetTypes.Computer)
        End Sub
#End Region
    End Class
End Namespace
