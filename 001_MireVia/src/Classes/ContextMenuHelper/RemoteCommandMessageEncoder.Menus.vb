Imports AgentCommand = EvvaLinCommon.ManagedEnums.RemoteCommandIDs

Namespace MessagingService.RemoteCommands
    ''' <summary>
    ''' The remote command messages of the context menu helper's power, agent and Windows Update
    ''' menus: the same agent commands and parameters MessagingServiceEndpoints sends.
    ''' </summary>
    Partial Public Class RemoteCommandMessageEncoder
        Public Shared Function CreateHibernateRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.Hibernate, "")
        End Function
        ''' <summary>Logs off the user of the given console session.</summary>
        Public Shared Function CreateLogoffRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, consoleId As Integer) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.Logoff, consoleId.ToString())
        End Function
        Public Shared Function CreateRebootRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.Reboot, "")
        End Function
        Public Shared Function CreateRebootToSafeModeRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.Reboot, "safemode")
        End Function
        Public Shared Function CreateRebootToSafeModeCommandPromptRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.Reboot, "safemodecmd")
        End Function
        Public Shared Function CreateLastKnownGoodRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.Reboot, "lastknowngood")
        End Function
        Public Shared Function CreateShutdownRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.Shutdown, "")
        End Function
        Public Shared Function CreateSuspendRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.Suspend, "")
        End Function
        ''' <summary>Asks the agent to update itself to the given agent version.</summary>
        Public Shared Function CreateForceRemoteToUpdateRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, version As String) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.DownloadandInstallLTechAgentUpdate, If(version, ""))
        End Function
        Public Shared Function CreateSendEvvaLinErrorLogRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.RetrieveErrorLog, "")
        End Function
        Public Shared Function CreateUninstallEvvaLinRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.UnInstall, "")
        End Function
        Public Shared Function CreateRestartEvvaLinAgentRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.RestartAgent, "")
        End Function
        Public Shared Function CreateUpdatePluginsRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.UpdatePlugins, "")
        End Function
        ''' <summary>Sets the agent's tracing options (the argument string of the tracing dialog).</summary>
        Public Shared Function CreateSetTracingOptionsRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, commandArguments As String) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.EnableAgentTracing, If(commandArguments, ""))
        End Function
        Public Shared Function CreateUpdateConfigRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.UpdateConfig, "")
        End Function
        Public Shared Function CreateForceWindowsUpdateToRunCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.RunWindowsUpdate, "")
        End Function
        Public Shared Function CreateSetWindowsUpdateDefaultsCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.rcSetWindowsUpdateDefaults, "")
        End Function
        Public Shared Function CreateSetWindowsUpdateToEvvaLinOnly(TargetId As Integer, TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.rcSetWindowsUpdateDefaults, "evvalinonly")
        End Function
        Public Shared Function CreateSetWSUSServerAddressCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, serverAddress As String) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.rcSetWindowsUpdateDefaults, "wsus|" & serverAddress)
        End Function
        Public Shared Function CreateDisableUserAccessToWindowsUpdateCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.rcSetWindowsUpdateDefaults, "disableaccess")
        End Function
        Public Shared Function CreateEnableUserAccessToWindowsUpdateCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.rcSetWindowsUpdateDefaults, "enableaccess")
        End Function
        Public Shared Function CreateDisableWindowsUpdateCommand(TargetId As Integer, TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.rcSetWindowsUpdateDefaults, "disable")
        End Function
        Public Shared Function CreateInstallWindowsUpdateRemoteMessage(TargetId As Integer, TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.rcSetWindowsUpdateDefaults, "installagent")
        End Function
    End Class
End Namespace
