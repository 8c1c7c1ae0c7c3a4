Imports AgentCommand = EvvaLinCommon.ManagedEnums.RemoteCommandIDs

Namespace MessagingService.RemoteCommands
    ''' <summary>
    ''' The remote command messages of the computer screen tiles (processes, shares, drives, users,
    ''' scheduled tasks, probe files, startup items), of the patch dashboard and of custom
    ''' commands. Arguments are joined with "|" as the other commands of this encoder join them;
    ''' commands the agent runs as a program use the "program!!!arguments" form of execute.
    ''' </summary>
    Partial Public Class RemoteCommandMessageEncoder

#Region " Custom commands "

        ''' <summary>
        ''' The messages that carry out one custom command (CustomCommands row) on a computer: the
        ''' install of the command's tool first when the computer does not have it yet, then the
        ''' command itself, its fields joined by "!!!" (Command, Parameters, OutPutFile,
        ''' DataToSend) and %ASK%%prompt%%default% tokens filled in by the user.
        ''' </summary>
        Public Shared Function CreateCustomCommandMessageSet(targetId As Integer, targetType As Constants.TargetTypes, commandId As Integer) As IEnumerable(Of IRemoteCommandMessage)
            Dim messages As New List(Of IRemoteCommandMessage)
            Dim commandQuery As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "select Command,Parameters,AppID,Local,OutPutFile,DataToSend From CustomCommands Where ID=@id"}
            commandQuery.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", commandId.ToString()))
            ' The first row as column name -> text (as GetValuesTable gives it).
            Dim commandInfo As New Hashtable(StringComparer.OrdinalIgnoreCase)
            Using ds As DataSet = objdbCMD.ParameterizedQuery(commandQuery, False)
                If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                    For Each column As DataColumn In ds.Tables(0).Columns
                        commandInfo(column.ColumnName) = If(IsDBNull(ds.Tables(0).Rows(0)(column)), "", ds.Tables(0).Rows(0)(column).ToString())
                    Next
                End If
            End Using
            If commandInfo Is Nothing OrElse Not commandInfo.ContainsKey("Command") Then Return messages

            Dim appId As Integer = 0
            Integer.TryParse(Convert.ToString(commandInfo("AppID")), appId)
            Dim appsQuery As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "Select DistributedApps From Computers where computerid=@id"}
            appsQuery.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", targetId.ToString()))
            If appId > 0 AndAlso targetType = Constants.TargetTypes.Computer AndAlso
                objdbCMD.ParameterizedScalar(appsQuery, "-9999").IndexOf(appId & ",") = -1 Then
                Dim appInfo As Hashtable = CType(objCache.AvailableApps(objCache.AppNames(appId).ToString), Hashtable)
                Dim appLine As String = appInfo("AppID").ToString & "|" & appInfo("Filename").ToString & "|" & appInfo("Arguments").ToString & "|" & appInfo("postinstall").ToString & "|" & appInfo("AddReg").ToString
                messages.Add(CreateSimpleRemoteCommandMessage(targetId, targetType, 3, appLine))
            End If

            Dim params As String = Convert.ToString(commandInfo("Parameters"))
            For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(params, "\%ASK\%\%([^\%]*)\%\%([^\%]*)\%")
                params = Replace(params, m.Groups(0).Value, InputBox(m.Groups(1).Value, "Enter Parameters", m.Groups(2).Value, " "c, Nothing))
            Next
            If Convert.ToString(commandInfo("Command")) <> "" Then params = Convert.ToString(commandInfo("Command")) & "!!!" & params
            If Convert.ToString(commandInfo("OutPutFile")) <> "" Then
                params &= "!!!" & Convert.ToString(commandInfo("OutPutFile"))
            ElseIf Convert.ToString(commandInfo("DataToSend")) <> "" Then
                params &= "!!!"
            End If
            If Convert.ToString(commandInfo("DataToSend")) <> "" Then params &= "!!!" & Convert.ToString(commandInfo("DataToSend"))

            messages.Add(CreateSimpleRemoteCommandMessage(targetId, targetType, commandId, params))
            Return messages
        End Function

#End Region

#Region " Patching "

        ''' <summary>Reboot with a reboot code (the patch dashboard sends 99, a reboot after patching).</summary>
        Public Shared Function CreateRebootRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, rebootCode As Integer) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.Reboot, rebootCode.ToString())
        End Function

        ''' <summary>Clears the agent's daytime patching window: the patch install command with "daytime|0".</summary>
        Public Shared Function CreateClearDaytimePatchingRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.rcPatchInstall, "daytime|0")
        End Function

#End Region

#Region " Processes "

        Public Shared Function CreateEndProcessRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, procId As Integer) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.execute, "taskkill.exe!!!/F /PID " & procId)
        End Function

        Public Shared Function CreateEndProcessByNameRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, processName As String) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.cProcessKillName, If(processName, ""))
        End Function

        ''' <summary>
        ''' Process lockdown: the lockdown type number, then the process names, all joined with "|".
        ''' </summary>
        Public Shared Function CreateProcessLockdownRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, type As LockdownCommandType, processNames As IEnumerable(Of String)) As IRemoteCommandMessage
            Dim parts As New List(Of String) From {CInt(type).ToString()}
            If processNames IsNot Nothing Then parts.AddRange(processNames)
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.ProcessOnlyLockDown, String.Join("|", parts))
        End Function

#End Region

#Region " Network "

        Public Shared Function CreateShareDirectoryRemoteCommandMessage(computerId As Integer, folderName As String, folderPath As String) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(computerId, Constants.TargetTypes.Computer, AgentCommand.Share_Directory, folderName & "|" & folderPath)
        End Function

        Public Shared Function CreateUnshareDirectoryRemoteCommandMessage(computerId As Integer, shareName As String) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(computerId, Constants.TargetTypes.Computer, AgentCommand.Unshare_Directory, If(shareName, ""))
        End Function

        ''' <summary>
        ''' Maps \\parentName\name to the drive letter in the given console session: "/add|Z|5|\\server\share",
        ''' the counterpart of the unmap command's "/delete|Z|5".
        ''' </summary>
        Public Shared Function CreateMapNetworkDriveRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, parentName As String, name As String, driveLetter As String, consoleId As Integer) As IRemoteCommandMessage
            If IsCleanDriveLetter(driveLetter) AndAlso IsValidConsoleId(consoleId) Then
                Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.net, String.Format("/add|{0}|{1}|\\{2}\{3}", driveLetter, consoleId, parentName, name))
            End If
            Return Nothing
        End Function

#End Region

#Region " Users "

        Public Shared Function CreateAddUserRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, user As String, password As String) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.Add_User, user & "|" & password)
        End Function

        Public Shared Function CreateChangePasswordRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, user As String, password As String) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.Change_Password, user & "|" & password)
        End Function

        Public Shared Function CreateUnlockAccountRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, user As String) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.execute, String.Format("net.exe!!!user ""{0}"" /active:yes", user))
        End Function

        ''' <summary>The user must choose a new password at the next logon.</summary>
        Public Shared Function CreateResetPasswordRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, user As String) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.execute, String.Format("net.exe!!!user ""{0}"" /logonpasswordchg:yes", user))
        End Function

        Public Shared Function CreateMakeAdminRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, user As String) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.execute, String.Format("net.exe!!!localgroup Administrators ""{0}"" /add", user))
        End Function

#End Region

#Region " Scheduled tasks "

        ''' <summary>
        ''' Adds a scheduled task: command|start (yyyy-MM-dd HH:mm:ss)|repeat|interactive|days of
        ''' week|daylight savings|user|password|task name (flags as 1 or 0).
        ''' </summary>
        Public Shared Function CreateAddNewTaskRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, command As String, startTime As DateTime, repeat As Boolean, interactive As Boolean,
                                                                    daysOfWeek As EvvaLinCommon.CommonEnums.DaysOfWeek, inDaylightSavings As Boolean, username As String, password As String, taskName As String) As IRemoteCommandMessage
            Dim parameters As String = String.Join("|", {command, startTime.ToString("yyyy-MM-dd HH:mm:ss"), If(repeat, "1", "0"), If(interactive, "1", "0"),
                                                         CInt(daysOfWeek).ToString(), If(inDaylightSavings, "1", "0"), username, password, taskName})
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.Add_New_Task, parameters)
        End Function

        Public Shared Function CreateDeleteTaskRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, taskName As String) As IRemoteCommandMessage
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.execute, String.Format("schtasks.exe!!!/delete /tn ""{0}"" /f", taskName))
        End Function

#End Region

#Region " Network probe "

        Private Shared Function CreateProbeRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, probeCommand As EvvaLinCommon.ManagedEnums.NetworkProbeCommandID, ParamArray arguments As String()) As IRemoteCommandMessage
            Dim parts As New List(Of String) From {CInt(probeCommand).ToString()}
            parts.AddRange(arguments)
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.ProbeCommand, String.Join("|", parts))
        End Function

        ''' <summary>Pushes the agent again to the devices whose install failed.</summary>
        Public Shared Function CreateProbeReattemptFailedAgentInstallsCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            Return CreateProbeRemoteCommandMessage(TargetId, TargetType, EvvaLinCommon.ManagedEnums.NetworkProbeCommandID.PushRemoteAgent, "failed")
        End Function

        Public Shared Function CreateTftpTransferAgentToServerRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, fileName As String) As IRemoteCommandMessage
            Return CreateProbeRemoteCommandMessage(TargetId, TargetType, EvvaLinCommon.ManagedEnums.NetworkProbeCommandID.TFTPSend, "toserver", fileName)
        End Function

        Public Shared Function CreateTftpTransferServerToAgentRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, fileName As String) As IRemoteCommandMessage
            Return CreateProbeRemoteCommandMessage(TargetId, TargetType, EvvaLinCommon.ManagedEnums.NetworkProbeCommandID.TFTPSend, "toagent", fileName)
        End Function

        Public Shared Function CreateTftpDeleteAgentFileRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, fileName As String) As IRemoteCommandMessage
            Return CreateProbeRemoteCommandMessage(TargetId, TargetType, EvvaLinCommon.ManagedEnums.NetworkProbeCommandID.TFTPSend, "delete", fileName)
        End Function

#End Region

#Region " Startup items "

        ''' <summary>
        ''' A startup item of the computer screen with the removal the action chose. Editing the
        ''' value (CreateAndRenameValueAndDA) writes it as the modify command does; the rm* kinds go
        ''' through the registry command above; the other removals are the clean command with the
        ''' removal type's number.
        ''' </summary>
        Public Shared Function CreateRegistryModifcationRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, startup As ComputerScreen.ViewModels.AutoStartupViewModel,
                                                                             removalType As EvvaLinCommon.ManagedEnums.AutoStartupRemovalType, newValue As String,
                                                                             registryDataType As Constants.RegistryDataTypes) As IRemoteCommandMessage
            Dim item As New ViewModels.AutoStartupViewModel With {
                .AutoStartId = startup.AutoStartId, .AutoDefId = startup.AutoDefId, .Name = startup.Name, .Definition = startup.Definition,
                .Value = startup.Value, .FileName = startup.FileName, .Location = startup.Location, .LocationType = startup.LocationType,
                .RemovalType = removalType, .LastDate = startup.LastDate, .ComputerId = startup.ComputerId}
            Select Case removalType
                Case EvvaLinCommon.ManagedEnums.AutoStartupRemovalType.CreateAndRenameValueAndDA
                    item.RemovalType = EvvaLinCommon.ManagedEnums.AutoStartupRemovalType.rmAllUsersModify
                    Return CreateRegistryModifcationRemoteCommandMessage(TargetId, TargetType, item, newValue, registryDataType)
                Case EvvaLinCommon.ManagedEnums.AutoStartupRemovalType.rmAllUsers, EvvaLinCommon.ManagedEnums.AutoStartupRemovalType.rmAllUsersModify,
                     EvvaLinCommon.ManagedEnums.AutoStartupRemovalType.rmComputer, EvvaLinCommon.ManagedEnums.AutoStartupRemovalType.rmCurrentUser,
                     EvvaLinCommon.ManagedEnums.AutoStartupRemovalType.rmSpecialFolder
                    Return CreateRegistryModifcationRemoteCommandMessage(TargetId, TargetType, item, newValue, registryDataType)
            End Select
            Dim target As String = If(String.IsNullOrEmpty(startup.FileName), startup.Location, startup.FileName)
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, AgentCommand.CleanAll, String.Format("{0}|{1}|{2}", target, startup.Name, CInt(removalType)))
        End Function

#End Region

    End Class
End Namespace
