Imports EvvaLin.Interfaces
Imports AgentCommand = EvvaLinCommon.ManagedEnums.RemoteCommandIDs
Imports MireVia.MessagingService.Constants
Imports MireVia.MessagingService.RemoteCommands

Namespace Commands.MessagingServiceEnpoints
    ''' <summary>
    ''' The actions of the command classes on computers: agent commands are published on the
    ''' message bus as remote command messages (RemoteCommandMessageManager queues them for the agents);
    ''' maintenance mode is written to the maintenancemode table the server reads.
    ''' </summary>
    Public Module MessagingServiceEndpoints

        Private Sub Send(targetId As Integer, targetType As TargetTypes, command As AgentCommand, Optional parameters As String = "")
            Dim message As IRemoteCommandMessage = New RemoteCommandMessage With {
                .TargetId = targetId,
                .TargetType = targetType,
                .RemoteCommandID = command,
                .Parameters = parameters
            }
            message.Tags.Add(targetType.ToString() & ":" & targetId)
            MessagingService.MessagingService.Instance.Publish(Of IRemoteCommandMessage)(message)
        End Sub

#Region "Power"
        Public Sub Hibernate(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.Hibernate)
        End Sub

        Public Sub Logoff(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.Logoff)
        End Sub

        Public Sub Reboot(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.Reboot)
        End Sub

        Public Sub RebootToSafemode(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.Reboot, "safemode")
        End Sub

        Public Sub RebootToSafemodeCommandPrompt(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.Reboot, "safemodecmd")
        End Sub

        Public Sub LastKnownGood(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.Reboot, "lastknowngood")
        End Sub

        Public Sub Shutdown(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.Shutdown)
        End Sub

        Public Sub Suspend(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.Suspend)
        End Sub
#End Region

#Region "User desktop"
        ''' <summary>
        ''' Shows a text message to the user at the target's computers ("message|priority").
        ''' </summary>
        Public Sub SendMessage(targetId As Integer, targetType As TargetTypes, priority As Integer, message As String)
            Send(targetId, targetType, AgentCommand.SendText, message & "|" & priority)
        End Sub
#End Region

#Region "Agent"
        Public Sub ForceRemoteUpdate(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.DownloadandInstallLTechAgentUpdate)
        End Sub

        Public Sub RestartEvvaLinAgent(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.RestartAgent)
        End Sub

        Public Sub SendEvvaLinErrorLog(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.RetrieveErrorLog)
        End Sub

        Public Sub Tracing(targetId As Integer, targetType As TargetTypes, commandArguments As String)
            Send(targetId, targetType, AgentCommand.EnableAgentTracing, commandArguments)
        End Sub

        Public Sub UninstallEvvaLin(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.UnInstall)
        End Sub

        Public Sub UpdatePlugins(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.UpdatePlugins)
        End Sub

        Public Sub FindFile(targetId As Integer, targetType As TargetTypes, searchPath As String, fileName As String)
            Send(targetId, targetType, AgentCommand.FindFile, searchPath & "|" & fileName)
        End Sub

        ''' <summary>
        ''' Asks the probe of a network device to leave the device out of its scans.
        ''' </summary>
        Public Sub IgnoreNetworkDevice(deviceId As Integer, probeComputerId As Integer, macAddress As String)
            Send(probeComputerId, TargetTypes.Computer, AgentCommand.IgnoreDevice, deviceId & "|" & macAddress)
        End Sub
#End Region

#Region "Virus scanning and Windows Update"
        Public Sub FullSystemVirusScan(targetId As Integer, targetType As TargetTypes, scanCommand As String, scanTemplate As String)
            Send(targetId, targetType, AgentCommand.FullSystemVirusScan, scanCommand & "|" & scanTemplate)
        End Sub

        Public Sub UpdateVirusDefs(targetId As Integer, targetType As TargetTypes, updateCommand As String)
            Send(targetId, targetType, AgentCommand.UpdateVirusDefs, updateCommand)
        End Sub

        Public Sub ForceWindowsUpdateToRun(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.RunWindowsUpdate)
        End Sub

        Public Sub SetWindowsUpdateDefaults(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.rcSetWindowsUpdateDefaults)
        End Sub

        Public Sub SetWindowsUpdateToEvvaLinOnly(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.rcSetWindowsUpdateDefaults, "evvalinonly")
        End Sub

        Public Sub SetWsusServerAddress(targetId As Integer, targetType As TargetTypes, serverAddress As String)
            Send(targetId, targetType, AgentCommand.rcSetWindowsUpdateDefaults, "wsus|" & serverAddress)
        End Sub

        Public Sub DisableAccessToWindowsUpdate(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.rcSetWindowsUpdateDefaults, "disableaccess")
        End Sub

        Public Sub EnableAccessToWindowsUpdate(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.rcSetWindowsUpdateDefaults, "enableaccess")
        End Sub

        Public Sub DisableWindowsUpdate(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.rcSetWindowsUpdateDefaults, "disable")
        End Sub

        Public Sub InstallWindowsUpdateAgent(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.rcSetWindowsUpdateDefaults, "installagent")
        End Sub
#End Region

#Region "Maintenance mode"
        ''' <summary>
        ''' Puts a computer in maintenance mode (alerts of the ignored kinds are held) from start
        ''' for duration minutes.
        ''' </summary>
        Public Sub SetMaintenanceMode(computerId As Integer, mode As Integer, start As Date, duration As Integer, userId As Integer, comments As String, queueId As Integer)
            Dim objdb As db = If(objdbCMD, objdbfrm)
            Dim clear As New ParameterizedQuery With {.Query = "DELETE FROM maintenancemode WHERE ComputerID=@computer"}
            clear.Parameters.Add(New QueryParameter("@computer", computerId.ToString()))
            objdb.ParameterizedNonQuery(clear)
            Dim q As New ParameterizedQuery With {
                .Query = "INSERT INTO maintenancemode (ComputerID,TimeStart,`Durration`,`Mode`,UserID) VALUES (@computer,@start,@duration,@mode,@user);"
            }
            q.Parameters.Add(New QueryParameter("@computer", computerId.ToString()))
            q.Parameters.Add(New QueryParameter("@start", start.ToString("yyyy-MM-dd HH:mm:ss")))
            q.Parameters.Add(New QueryParameter("@duration", duration.ToString()))
            q.Parameters.Add(New QueryParameter("@mode", mode.ToString()))
            q.Parameters.Add(New QueryParameter("@user", userId.ToString()))
            If objdb.ParameterizedNonQuery(q) AndAlso g_Audit IsNot Nothing Then
                g_Audit.AuditAction("Maintenance mode " & start.ToString("yyyy-MM-dd HH:mm") & " " & duration & " min " & If(comments, ""), AuditActions.SetMaintenance, computerId, objdb, "")
            End If
        End Sub

        Public Sub ClearMaintenanceMode(computerId As Integer, Optional queueId As Integer = 0, Optional mode As Integer = 0, Optional timeStart As Date = Nothing, Optional duration As Integer = 0)
            Dim objdb As db = If(objdbCMD, objdbfrm)
            ' The statement reports the rows it removed (ROW_COUNT), as Execute did.
            Dim clear As New ParameterizedQuery With {.Query = "DELETE FROM maintenancemode WHERE ComputerID=@computer; SELECT ROW_COUNT();"}
            clear.Parameters.Add(New QueryParameter("@computer", computerId.ToString()))
            If CInt(Val(objdb.ParameterizedScalar(clear, "-1"))) > 0 AndAlso g_Audit IsNot Nothing Then
                g_Audit.AuditAction("Maintenance mode cleared", AuditActions.ClearMaintenance, computerId, objdb, "")
            End If
        End Sub
#End Region
#Region "Inventory"
        Public Sub ResendHotfixes(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.ResendInstalledHotfixes)
        End Sub
        Public Sub ResendDiskInfo(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.ResendDiskInfo)
        End Sub
        Public Sub ResendEvents(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.ResendEvents)
        End Sub
        ''' <summary>The single agent command that asks for all inventory at once.</summary>
        Public Sub ResendEverything(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.Resend_Inventory)
        End Sub
        Public Sub ResendHardware(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.ResendHardware)
        End Sub
        Public Sub ResendNetworkInfo(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.ResendNetworkInfo)
        End Sub
        Public Sub ResendPrinters(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.ResendPrinters)
        End Sub
        Public Sub ResendProcesses(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.ResendProcesses)
        End Sub
        Public Sub ResendServices(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.ResendServices)
        End Sub
        Public Sub ResendSoftware(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.ResendSoftware)
        End Sub
        Public Sub ResendStartupList(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.ResendStartupList)
        End Sub
        Public Sub ResendSystemInfo(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.ResendSystemInfo)
        End Sub
        Public Sub UpdateConfig(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.UpdateConfig)
        End Sub
#End Region

#Region "Network probe"
        ' The probe commands go to the probe on the computer as network probe command messages
        ' (NetworkProbeCommandMessageManager tracks them).
        Private Sub SendProbe(message As MessagingService.NetworkProbeCommands.INetworkProbeCommandMessage)
            MessagingService.MessagingService.Instance.Publish(Of MessagingService.NetworkProbeCommands.INetworkProbeCommandMessage)(message)
        End Sub
        Public Sub RunDeviceDetection(probeId As Integer)
            SendProbe(MessagingService.NetworkProbeCommands.NetworkProbeCommandMessageEncoder.CreateRedetectDevicesNetworkProbeCommandMessage(probeId))
        End Sub
        Public Sub ProbeFasTalk(probeId As Integer, tracingOn As Boolean)
            SendProbe(MessagingService.NetworkProbeCommands.NetworkProbeCommandMessageEncoder.CreateFasTalkNetworkProbeCommandMessage(probeId, tracingOn))
        End Sub
        Public Sub DisableCollection(probeId As Integer)
            SendProbe(MessagingService.NetworkProbeCommands.NetworkProbeCommandMessageEncoder.CreateDisableDeviceCollectionNetworkProbeCommandMessage(probeId))
        End Sub
        Public Sub EnableCollection(probeId As Integer)
            SendProbe(MessagingService.NetworkProbeCommands.NetworkProbeCommandMessageEncoder.CreateEnableDeviceCollectionNetworkProbeCommandMessage(probeId))
        End Sub
        Public Sub ProbeTracing(probeId As Integer, commandArguments As String)
            SendProbe(MessagingService.NetworkProbeCommands.NetworkProbeCommandMessageEncoder.CreateToggleDebuggingNetworkProbeCommandMessage(probeId, commandArguments))
        End Sub
        Public Sub PurgeDevices(probeId As Integer)
            SendProbe(MessagingService.NetworkProbeCommands.NetworkProbeCommandMessageEncoder.CreatePurgeDevicesNetworkProbeCommandMessage(probeId))
        End Sub
        Public Sub PushRemoteAgentToPC(probeId As Integer, host As String)
            SendProbe(MessagingService.NetworkProbeCommands.NetworkProbeCommandMessageEncoder.CreatePushRemoteAgentProbeCommandMessage(probeId, host))
        End Sub
        Public Sub RefreshConfiguration(probeId As Integer)
            SendProbe(MessagingService.NetworkProbeCommands.NetworkProbeCommandMessageEncoder.CreateRefreshConfigNetworkProbeCommandMessage(probeId))
        End Sub
        Public Sub RefreshPushInstaller(probeId As Integer)
            SendProbe(MessagingService.NetworkProbeCommands.NetworkProbeCommandMessageEncoder.CreateUpdateAgentInstallerNetworkProbeCommandMessage(probeId))
        End Sub
        Public Sub StartNetworkScan(probeId As Integer)
            SendProbe(MessagingService.NetworkProbeCommands.NetworkProbeCommandMessageEncoder.CreateRescanNetworkNetworkProbeCommandMessage(probeId))
        End Sub
        Public Sub TraceDump(probeId As Integer)
            SendProbe(MessagingService.NetworkProbeCommands.NetworkProbeCommandMessageEncoder.CreateTraceDumpNetworkProbeCommandMessage(probeId))
        End Sub
#End Region
    End Module
End Namespace
