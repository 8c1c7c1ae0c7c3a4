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
    Public NotInheritable Class MessagingServiceEndpoints
        Private Sub New()
        End Sub

        Private Shared Sub Send(targetId As Integer, targetType As TargetTypes, command As AgentCommand, Optional parameters As String = "")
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
        Public Shared Sub Hibernate(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.Hibernate)
        End Sub

        Public Shared Sub Logoff(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.Logoff)
        End Sub

        Public Shared Sub Reboot(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.Reboot)
        End Sub

        Public Shared Sub RebootToSafemode(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.Reboot, "safemode")
        End Sub

        Public Shared Sub RebootToSafemodeCommandPrompt(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.Reboot, "safemodecmd")
        End Sub

        Public Shared Sub LastKnownGood(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.Reboot, "lastknowngood")
        End Sub

        Public Shared Sub Shutdown(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.Shutdown)
        End Sub

        Public Shared Sub Suspend(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.Suspend)
        End Sub
#End Region

#Region "User desktop"
        ''' <summary>
        ''' Shows a text message to the user at the target's computers ("message|priority").
        ''' </summary>
        Public Shared Sub SendMessage(targetId As Integer, targetType As TargetTypes, priority As Integer, message As String)
            Send(targetId, targetType, AgentCommand.SendText, message & "|" & priority)
        End Sub
#End Region

#Region "Agent"
        Public Shared Sub ForceRemoteUpdate(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.DownloadandInstallLTechAgentUpdate)
        End Sub

        Public Shared Sub RestartEvvaLinAgent(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.RestartAgent)
        End Sub

        Public Shared Sub SendEvvaLinErrorLog(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.RetrieveErrorLog)
        End Sub

        Public Shared Sub Tracing(targetId As Integer, targetType As TargetTypes, commandArguments As String)
            Send(targetId, targetType, AgentCommand.EnableAgentTracing, commandArguments)
        End Sub

        Public Shared Sub UninstallEvvaLin(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.UnInstall)
        End Sub

        Public Shared Sub UpdatePlugins(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.UpdatePlugins)
        End Sub

        Public Shared Sub FindFile(targetId As Integer, targetType As TargetTypes, searchPath As String, fileName As String)
            Send(targetId, targetType, AgentCommand.FindFile, searchPath & "|" & fileName)
        End Sub

        ''' <summary>
        ''' Asks the probe of a network device to leave the device out of its scans.
        ''' </summary>
        Public Shared Sub IgnoreNetworkDevice(deviceId As Integer, probeComputerId As Integer, macAddress As String)
            Send(probeComputerId, TargetTypes.Computer, AgentCommand.IgnoreDevice, deviceId & "|" & macAddress)
        End Sub
#End Region

#Region "Virus scanning and Windows Update"
        Public Shared Sub FullSystemVirusScan(targetId As Integer, targetType As TargetTypes, scanCommand As String, scanTemplate As String)
            Send(targetId, targetType, AgentCommand.FullSystemVirusScan, scanCommand & "|" & scanTemplate)
        End Sub

        Public Shared Sub UpdateVirusDefs(targetId As Integer, targetType As TargetTypes, updateCommand As String)
            Send(targetId, targetType, AgentCommand.UpdateVirusDefs, updateCommand)
        End Sub

        Public Shared Sub ForceWindowsUpdateToRun(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.RunWindowsUpdate)
        End Sub

        Public Shared Sub SetWindowsUpdateDefaults(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.rcSetWindowsUpdateDefaults)
        End Sub

        Public Shared Sub SetWindowsUpdateToEvvaLinOnly(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.rcSetWindowsUpdateDefaults, "evvalinonly")
        End Sub

        Public Shared Sub SetWsusServerAddress(targetId As Integer, targetType As TargetTypes, serverAddress As String)
            Send(targetId, targetType, AgentCommand.rcSetWindowsUpdateDefaults, "wsus|" & serverAddress)
        End Sub

        Public Shared Sub DisableAccessToWindowsUpdate(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.rcSetWindowsUpdateDefaults, "disableaccess")
        End Sub

        Public Shared Sub EnableAccessToWindowsUpdate(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.rcSetWindowsUpdateDefaults, "enableaccess")
        End Sub

        Public Shared Sub DisableWindowsUpdate(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.rcSetWindowsUpdateDefaults, "disable")
        End Sub

        Public Shared Sub InstallWindowsUpdateAgent(targetId As Integer, targetType As TargetTypes)
            Send(targetId, targetType, AgentCommand.rcSetWindowsUpdateDefaults, "installagent")
        End Sub
#End Region

#Region "Maintenance mode"
        ''' <summary>
        ''' Puts a computer in maintenance mode (alerts of the ignored kinds are held) from start
        ''' for duration minutes.
        ''' </summary>
        Public Shared Sub SetMaintenanceMode(computerId As Integer, mode As Integer, start As Date, duration As Integer, userId As Integer, comments As String, queueId As Integer)
            Dim objdb As db = If(objdbCMD, objdbfrm)
            objdb.Execute("DELETE FROM maintenancemode WHERE ComputerID=" & computerId)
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

        Public Shared Sub ClearMaintenanceMode(computerId As Integer, Optional queueId As Integer = 0, Optional mode As Integer = 0, Optional timeStart As Date = Nothing, Optional duration As Integer = 0)
            Dim objdb As db = If(objdbCMD, objdbfrm)
            If objdb.Execute("DELETE FROM maintenancemode WHERE ComputerID=" & computerId) > 0 AndAlso g_Audit IsNot Nothing Then
                g_Audit.AuditAction("Maintenance mode cleared", AuditActions.ClearMaintenance, computerId, objdb, "")
            End If
        End Sub
#End Region
    End Class
End Namespace
