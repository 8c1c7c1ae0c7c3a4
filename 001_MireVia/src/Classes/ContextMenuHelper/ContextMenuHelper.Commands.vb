Imports IxbeDor
Imports IxbeDor.Services
Imports MireVia.Classes.ContextMenuHelper.Interfaces
Imports MireVia.Commands
Imports MireVia.MessagingService.RemoteCommands

Namespace Classes.ContextMenuHelper
    ''' <summary>
    ''' The System Tools, File, Desktop and Network remote commands of the computer menu. The ones
    ''' the console registers as permission commands (schedule task, virus scan and definitions,
    ''' find a file, send message) run through those with the targets' computer ids; the others ask
    ''' for their arguments as the legacy console menus do and send the agent command to each
    ''' target.
    ''' </summary>
    Partial Public Class ContextMenuHelper

#Region " Permission commands "

        Private Function TargetIds() As List(Of Integer)
            Return Targets.Select(Function(t) t.TargetId).ToList()
        End Function

        Private Sub RunPermissionCommand(commandKey As Guid)
            Dim command = CommandHelpers.GetPermissionCommand(commandKey)
            Dim ids = TargetIds()
            If command IsNot Nothing AndAlso command.CanExecute(ids) Then command.Execute(ids)
        End Sub

        Public ReadOnly Property ScheduledTaskCommand As RelayCommand
            Get
                Return myScheduledTaskCommand
            End Get
        End Property

        Private Sub ScheduledTaskCommandHandler(param As Object)
            RunPermissionCommand(IxbeDor.Classes.Constants.ComputerScheduleTaskCommandGuid)
        End Sub

        Private Function CanScheduleTaskExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.ScheduleTask)
        End Function

        Public ReadOnly Property FullSystemVirusScanCommand As RelayCommand
            Get
                Return _fullSystemVirusScanCommand
            End Get
        End Property

        Private Sub FullSystemVirusScanAction(param As Object)
            RunPermissionCommand(IxbeDor.Classes.Constants.ComputerFullSystemVirusScanCommandGuid)
        End Sub

        Public ReadOnly Property UpdateVirusDefsCommand As RelayCommand
            Get
                Return _updateVirusDefsCommand
            End Get
        End Property

        Private Sub UpdateVirusDefsAction(param As Object)
            RunPermissionCommand(IxbeDor.Classes.Constants.ComputerUpdateVirusDefsCommandGuid)
        End Sub

        ''' <summary>
        ''' The virus commands go through the scanner of each computer; they need a target and the
        ''' privilege of the anti-virus command.
        ''' </summary>
        Private Function CanVirusCommandExecute(sender As Object) As Boolean
            Return Targets IsNot Nothing AndAlso Targets.Count > 0 AndAlso CheckCommandPrivilege(RemoteCommandIDs.AntiVirusServerPluginCommand)
        End Function

        Public ReadOnly Property FindAFileCommand As RelayCommand
            Get
                Return _findAFileCommand
            End Get
        End Property

        Private Sub FindAFileAction(param As Object)
            RunPermissionCommand(IxbeDor.Classes.Constants.ComputerFindFileCommandGuid)
        End Sub

        Private Function CanFindAFileExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.FindFile)
        End Function

        Public ReadOnly Property SendMessageCommand As RelayCommand
            Get
                Return _sendMessageCommand
            End Get
        End Property

        Private Sub SendMessageAction(param As Object)
            RunPermissionCommand(IxbeDor.Classes.Constants.ComputerSendMessageCommandGuid)
        End Sub

        Private Function CanSendMessageExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.Message)
        End Function

#End Region

#Region " Agent commands "

        ''' <summary>
        ''' Sends the agent command with the given parameters to every target.
        ''' </summary>
        Private Sub SendToTargets(command As RemoteCommandIDs, parameters As String)
            For Each target As ITargetedObject In Targets
                _messagingService.Publish(Of IRemoteCommandMessage)(New RemoteCommandMessage(target.TargetId, target.TargetType, CType(CInt(command), EvvaLinCommon.ManagedEnums.RemoteCommandIDs), parameters))
            Next
        End Sub

        Private Shared Function Ask(prompt As String, title As String, Optional defaultValue As String = "") As String
            Return If(modMainHelper.InputBox(prompt, title, defaultValue, " "c, Nothing), "")
        End Function

        Public ReadOnly Property DownloadFileFromElnoLinCommand As RelayCommand
            Get
                Return _downloadFileFromElnoLinCommand
            End Get
        End Property

        ''' <summary>
        ''' The file is picked in (or typed for) the server's ElnoLin Transfer folder and sent as
        ''' its path relative to that folder.
        ''' </summary>
        Private Sub DownloadFileFromElnoLinAction(param As Object)
            Dim transfer As String = objConfig.Main.Item("ElnoLin").ToString & "\Transfer"
            Dim fileName As String = ""
            If IO.Directory.Exists(transfer) Then
                Using dialog As New System.Windows.Forms.OpenFileDialog() With {.InitialDirectory = transfer, .Multiselect = False}
                    If dialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Return
                    If Not dialog.FileName.ToLower.StartsWith(transfer.ToLower) Then
                        DialogService.ShowDialog("The file selected is not in the " & transfer & " Directory", "Download File", IDialogService.DialogButtons.Ok, Nothing)
                        Return
                    End If
                    fileName = dialog.FileName.Substring(transfer.Length)
                End Using
            Else
                fileName = Ask("Enter the name of the file in the transfer Folder to send.", "")
            End If
            If fileName <> "" Then SendToTargets(RemoteCommandIDs.DownLoad_LT, fileName)
        End Sub

        Private Function CanDownloadFileFromElnoLinExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.DownLoad_LT)
        End Function

        Public ReadOnly Property DownloadFileFromAddressCommand As RelayCommand
            Get
                Return _downloadFileFromAddressCommand
            End Get
        End Property

        ''' <summary>The remote file name to save as, then the URL: "file|url".</summary>
        Private Sub DownloadFileFromAddressAction(param As Object)
            Dim url As String = Ask("Enter a URL to the file you wish the remote PC to download.", "URL to Download?", objConfig.Prop("CCDownloadFileURL", "http://www.vendor.example/someFile.zip"))
            If url = "" Then Return
            Dim fileName As String = IO.Path.GetFileName(url)
            If fileName = "" Then Return
            fileName = Ask("Enter Remote Filename to SaveAs.", "Remote File?", fileName)
            If fileName <> "" Then SendToTargets(RemoteCommandIDs.DownLoad, fileName & "|" & url)
        End Sub

        Private Function CanDownloadFileFromAddressExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.DownLoad)
        End Function

        Public ReadOnly Property DiskCleanupCommand As RelayCommand
            Get
                Return _diskCleanupCommand
            End Get
        End Property

        Private Sub DiskCleanupAction(param As Object)
            SendToTargets(RemoteCommandIDs.CleanDisk, "")
        End Sub

        Private Function CanDiskCleanupExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.CleanDisk)
        End Function

        Public ReadOnly Property OpenBrowserCommand As RelayCommand
            Get
                Return _openBrowserCommand
            End Get
        End Property

        Private Sub OpenBrowserAction(param As Object)
            Dim url As String = Ask("Enter an Internet Address to open on the selected computer.", "URL to Send?", objConfig.Prop("CCOpenIEURL", "http://www.vendor.example"))
            If url <> "" Then SendToTargets(RemoteCommandIDs.IEOpenPage, url)
        End Sub

        Private Function CanOpenBrowserExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.IEOpenPage)
        End Function

        Public ReadOnly Property RunAProgramCommand As RelayCommand
            Get
                Return _runAProgramCommand
            End Get
        End Property

        Private Sub RunAProgramAction(param As Object)
            Dim program As String = Ask("Enter the full path and exe to run on the selected users Desktop." & vbCrLf & "Ex.( C:\Windows\notepad.exe )", "Enter .EXE to run")
            If program <> "" Then SendToTargets(RemoteCommandIDs.RunProgram, program)
        End Sub

        Private Function CanRunProgramExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.RunProgram)
        End Function

        Public ReadOnly Property RequestScreenshotCommand As RelayCommand
            Get
                Return _requestScreenshotCommand
            End Get
        End Property

        ''' <summary>The agent saves the screenshot to the server's ElnoLin share, which must be reachable.</summary>
        Private Sub RequestScreenshotAction(param As Object)
            If Not IO.Directory.Exists(objConfig.Main.Item("ElnoLin").ToString) AndAlso Not objConfig.ServerName.StartsWith("http") Then
                DialogService.ShowDialog("The ElnoLin Drive is Unavailable, map " & objConfig.Main.Item("ElnoLin").ToString & " to the Servers ElnoLin", "Request Screenshot", IDialogService.DialogButtons.Ok, Nothing)
                Return
            End If
            SendToTargets(RemoteCommandIDs.GET_ScreenShot, "")
        End Sub

        Private Function CanRequestScreenshotExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.GET_ScreenShot)
        End Function

        Public ReadOnly Property IpConfigCommand As RelayCommand
            Get
                Return _ipConfigCommand
            End Get
        End Property

        Private Sub IpConfigAction(param As Object)
            SendToTargets(RemoteCommandIDs.ipConfig, "")
        End Sub

        Private Function CanIpConfigExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.ipConfig)
        End Function

        Public ReadOnly Property IpRenewCommand As RelayCommand
            Get
                Return _ipRenewCommand
            End Get
        End Property

        Private Sub IpRenewAction(param As Object)
            SendToTargets(RemoteCommandIDs.ipRenew, "")
        End Sub

        Private Function CanIpRenewExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.ipRenew)
        End Function

        Public ReadOnly Property MapNetworkDriveCommand As RelayCommand
            Get
                Return _mapNetworkDriveCommand
            End Get
        End Property

        ''' <summary>"\\Server\Share /PERSISTENT:YES|M", as the legacy menu sends it.</summary>
        Private Sub MapNetworkDriveAction(param As Object)
            Dim letter As String = Ask("Enter a Drive Letter for this Network Drive.", "Drive Letter", "M")
            If letter = "" Then Return
            Dim netPath As String = Ask("Enter the share path for this Network Drive.", "Network Path", "\\Server\Share")
            If netPath <> "" Then SendToTargets(RemoteCommandIDs.MapDrive, netPath & " /PERSISTENT:YES" & "|" & letter)
        End Sub

        Private Function CanMapNetworkDriveExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.MapDrive)
        End Function

        Public ReadOnly Property QuickPingCommand As RelayCommand
            Get
                Return _quickPingCommand
            End Get
        End Property

        Private Sub QuickPingAction(param As Object)
            Dim address As String = Ask("Enter an Address to Ping", "Ping Address")
            If address <> "" Then SendToTargets(RemoteCommandIDs.qPing, address)
        End Sub

        Public ReadOnly Property ResolveHostnameCommand As RelayCommand
            Get
                Return _resolveHostnameCommand
            End Get
        End Property

        Private Sub ResolveHostnameAction(param As Object)
            Dim host As String = Ask("Enter a Hostname to Resolve", "DNS Resolution")
            If host <> "" Then SendToTargets(RemoteCommandIDs.DnsLookup, host)
        End Sub

        Private Function CanResolveHostnameExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.DnsLookup)
        End Function

        Public ReadOnly Property ScanForHostsCommand As RelayCommand
            Get
                Return _scanForHostsCommand
            End Get
        End Property

        Private Sub ScanForHostsAction(param As Object)
            Dim subnet As String = Ask("Scan Local Subnet for Hosts" & vbCrLf & "ex 192.168.0.", "Scan for Hosts")
            If subnet <> "" Then SendToTargets(RemoteCommandIDs.Scan4Hosts, subnet)
        End Sub

        Private Function CanScanForHostsExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.Scan4Hosts)
        End Function

        Public ReadOnly Property PortScanCommand As RelayCommand
            Get
                Return _portScanCommand
            End Get
        End Property

        Private Sub PortScanAction(param As Object)
            Dim address As String = Ask("Scan a computer for Open Ports", "Port Scan")
            If address <> "" Then SendToTargets(RemoteCommandIDs.PortScan, address)
        End Sub

        Private Function CanPortScanExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.PortScan)
        End Function

        Public ReadOnly Property StartSnifferCommand As RelayCommand
            Get
                Return _startSnifferCommand
            End Get
        End Property

        ''' <summary>Duration in seconds and the IP filter ("IP|IP" or "all"): "duration|filter".</summary>
        Private Sub StartSnifferAction(param As Object)
            Dim duration As String = Ask("How long, in seconds, do you want to sniff packets?", "Sniff Duration")
            Dim filter As String = Ask("Enter IP Filter .. IP|IP|IP.... or use lowercase 'all' to see the packetdata, " & ControlChars.CrLf & "the ltsniff-2-01.cap file will appear in the " & objConfig.Main.Item("ElnoLin").ToString & "\Sniffer\Client\Computer_Name\  Directory", "Enter Filter")
            If duration <> "" AndAlso filter <> "" Then SendToTargets(RemoteCommandIDs.Sniff, duration & "|" & filter)
        End Sub

        Private Function CanStartSnifferExecute(sender As Object) As Boolean
            Return CheckCommandPrivilege(RemoteCommandIDs.Sniff)
        End Function

        Public ReadOnly Property WakeOnLanPacketCommand As RelayCommand
            Get
                Return _wakeOnLanPacketCommand
            End Get
        End Property

#End Region

    End Class
End Namespace
