Imports IxbeDor.Classes
Imports MireVia.MessagingService.RemoteCommands

Namespace Commands.Computer.Network

    ''' <summary>
    ''' An agent command of the computer menus (Network and File) that asks for its parameters once,
    ''' as the legacy console menus do (AskParameters; Nothing when the user cancels), and sends
    ''' them with the command to each target.
    ''' </summary>
    Public MustInherit Class PromptedRemoteCommandBase
        Inherits RemoteCommandBase

        Private m_Parameters As String = ""

        Public Sub New(dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub

        ''' <summary>
        ''' The parameters the command is sent with; Nothing when the user cancels.
        ''' </summary>
        Protected Overridable Function AskParameters() As String
            Return ""
        End Function

        Protected Shared Function Ask(prompt As String, title As String, Optional defaultValue As String = "") As String
            Return If(modMainHelper.InputBox(prompt, title, defaultValue, " "c, Nothing), "")
        End Function

        Public Overrides Sub Execute(parameter As Object)
            Dim parameters As String = AskParameters()
            If parameters Is Nothing Then Return
            m_Parameters = parameters
            ExecuteWithParameters(parameter, parameters)
        End Sub

        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            SendTo(targetId, m_Parameters)
        End Sub

        ''' <summary>
        ''' Publishes the command for one computer; the dispatcher queues it for the agent.
        ''' </summary>
        Protected Sub SendTo(computerId As Integer, parameters As String)
            Dim message As IRemoteCommandMessage = New RemoteCommandMessage(computerId, MessagingService.Constants.TargetTypes.Computer, CommandId, parameters)
            message.Tags.Add(MessagingService.Constants.TargetTypes.Computer.ToString() & ":" & computerId)
            MessagingService.MessagingService.Instance.Publish(Of IRemoteCommandMessage)(message)
        End Sub
    End Class

    Public Class IPConfigCommand
        Inherits PromptedRemoteCommandBase
        Public Sub New(dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub
        Public Overrides ReadOnly Property CommandName As String = "IP Config"
        Public Overrides ReadOnly Property CommandKey As Guid = Constants.ComputerIPConfigCommandGuid
        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs = CType(modEnums.RemoteCommandIDs.ipConfig, EvvaLinCommon.ManagedEnums.RemoteCommandIDs)
    End Class

    Public Class IPRenewCommand
        Inherits PromptedRemoteCommandBase
        Public Sub New(dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub
        Public Overrides ReadOnly Property CommandName As String = "IP Renew"
        Public Overrides ReadOnly Property CommandKey As Guid = Constants.ComputerIPRenewCommandGuid
        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs = CType(modEnums.RemoteCommandIDs.ipRenew, EvvaLinCommon.ManagedEnums.RemoteCommandIDs)
    End Class

    Public Class QuickPingCommand
        Inherits PromptedRemoteCommandBase
        Public Sub New(dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub
        Public Overrides ReadOnly Property CommandName As String = "Quick Ping"
        Public Overrides ReadOnly Property CommandKey As Guid = Constants.ComputerQuickPingCommandCommandGuid
        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs = CType(modEnums.RemoteCommandIDs.qPing, EvvaLinCommon.ManagedEnums.RemoteCommandIDs)
        Protected Overrides Function AskParameters() As String
            Dim address As String = Ask("Enter an Address to Ping", "Ping Address")
            Return If(address = "", Nothing, address)
        End Function
    End Class

    Public Class ResolveHostnameCommand
        Inherits PromptedRemoteCommandBase
        Public Sub New(dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub
        Public Overrides ReadOnly Property CommandName As String = "Resolve Hostname (DNS)"
        Public Overrides ReadOnly Property CommandKey As Guid = Constants.ComputerResolveHostnameCommandGuid
        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs = CType(modEnums.RemoteCommandIDs.DnsLookup, EvvaLinCommon.ManagedEnums.RemoteCommandIDs)
        Protected Overrides Function AskParameters() As String
            Dim host As String = Ask("Enter a Hostname to Resolve", "DNS Resolution")
            Return If(host = "", Nothing, host)
        End Function
    End Class

    Public Class ScanForHostsCommand
        Inherits PromptedRemoteCommandBase
        Public Sub New(dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub
        Public Overrides ReadOnly Property CommandName As String = "Scan for Hosts"
        Public Overrides ReadOnly Property CommandKey As Guid = Constants.ComputerScanForHostsCommandGuid
        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs = CType(modEnums.RemoteCommandIDs.Scan4Hosts, EvvaLinCommon.ManagedEnums.RemoteCommandIDs)
        Protected Overrides Function AskParameters() As String
            Dim subnet As String = Ask("Scan Local Subnet for Hosts" & vbCrLf & "ex 192.168.0.", "Scan for Hosts")
            Return If(subnet = "", Nothing, subnet)
        End Function
    End Class

    Public Class PortScanCommand
        Inherits PromptedRemoteCommandBase
        Public Sub New(dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub
        Public Overrides ReadOnly Property CommandName As String = "Port Scan"
        Public Overrides ReadOnly Property CommandKey As Guid = Constants.ComputerPortScanCommandGuid
        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs = CType(modEnums.RemoteCommandIDs.PortScan, EvvaLinCommon.ManagedEnums.RemoteCommandIDs)
        Protected Overrides Function AskParameters() As String
            Dim address As String = Ask("Scan a computer for Open Ports", "Port Scan")
            Return If(address = "", Nothing, address)
        End Function
    End Class

    ''' <summary>
    ''' Duration in seconds and the IP filter ("IP|IP" or "all"): "duration|filter".
    ''' </summary>
    Public Class StartSnifferCommand
        Inherits PromptedRemoteCommandBase
        Public Sub New(dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub
        Public Overrides ReadOnly Property CommandName As String = "Start Sniffer"
        Public Overrides ReadOnly Property CommandKey As Guid = Constants.ComputerStartSnifferCommandGuid
        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs = CType(modEnums.RemoteCommandIDs.Sniff, EvvaLinCommon.ManagedEnums.RemoteCommandIDs)
        Protected Overrides Function AskParameters() As String
            Dim duration As String = Ask("How long, in seconds, do you want to sniff packets?", "Sniff Duration")
            Dim filter As String = Ask("Enter IP Filter .. IP|IP|IP.... or use lowercase 'all' to see the packetdata, " & ControlChars.CrLf & "the ltsniff-2-01.cap file will appear in the " & objConfig.Main.Item("ElnoLin").ToString & "\Sniffer\Client\Computer_Name\  Directory", "Enter Filter")
            If duration = "" OrElse filter = "" Then Return Nothing
            Return duration & "|" & filter
        End Function
    End Class

    Public Class DiskCleanupCommand
        Inherits PromptedRemoteCommandBase
        Public Sub New(dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub
        Public Overrides ReadOnly Property CommandName As String = "Disk Cleanup"
        Public Overrides ReadOnly Property CommandKey As Guid = Constants.ComputerDiskCleanupCommandGuid
        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs = CType(modEnums.RemoteCommandIDs.CleanDisk, EvvaLinCommon.ManagedEnums.RemoteCommandIDs)
    End Class

    ''' <summary>
    ''' The remote file name to save as, then the URL: "file|url".
    ''' </summary>
    Public Class DownloadFileFromAddressCommand
        Inherits PromptedRemoteCommandBase
        Public Sub New(dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub
        Public Overrides ReadOnly Property CommandName As String = "Download File From Address"
        Public Overrides ReadOnly Property CommandKey As Guid = Constants.ComputerDownloadFileFromAddressCommandGuid
        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs = CType(modEnums.RemoteCommandIDs.DownLoad, EvvaLinCommon.ManagedEnums.RemoteCommandIDs)
        Protected Overrides Function AskParameters() As String
            Dim url As String = Ask("Enter a URL to the file you wish the remote PC to download.", "URL to Download?", objConfig.Prop("CCDownloadFileURL", "http://www.vendor.example/someFile.zip"))
            If url = "" OrElse IO.Path.GetFileName(url) = "" Then Return Nothing
            Dim fileName As String = Ask("Enter Remote Filename to SaveAs.", "Remote File?", IO.Path.GetFileName(url))
            Return If(fileName = "", Nothing, fileName & "|" & url)
        End Function
    End Class

    ''' <summary>
    ''' A file of the server's ElnoLin Transfer folder, picked there (or typed when the folder can't
    ''' be reached from here), sent as its path relative to that folder.
    ''' </summary>
    Public Class DownloadFileFromElnoLinCommand
        Inherits PromptedRemoteCommandBase
        Public Sub New(dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub
        Public Overrides ReadOnly Property CommandName As String = "Download File From ElnoLin"
        Public Overrides ReadOnly Property CommandKey As Guid = Constants.ComputerDownloadFileFromElnoLinCommandGuid
        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs = CType(modEnums.RemoteCommandIDs.DownLoad_LT, EvvaLinCommon.ManagedEnums.RemoteCommandIDs)
        Protected Overrides Function AskParameters() As String
            Dim transfer As String = objConfig.Main.Item("ElnoLin").ToString & "\Transfer"
            Dim fileName As String
            If IO.Directory.Exists(transfer) Then
                Using dialog As New OpenFileDialog() With {.InitialDirectory = transfer, .Multiselect = False}
                    If dialog.ShowDialog() <> DialogResult.OK Then Return Nothing
                    If Not dialog.FileName.ToLower.StartsWith(transfer.ToLower) Then
                        MsgBox("The file selected is not in the " & transfer & " Directory", MsgBoxStyle.Critical)
                        Return Nothing
                    End If
                    fileName = dialog.FileName.Substring(transfer.Length)
                End Using
            Else
                fileName = Ask("Enter the name of the file in the transfer Folder to send.", "")
            End If
            Return If(fileName = "", Nothing, fileName)
        End Function
    End Class

    ''' <summary>
    ''' A sleeping computer can't send its own packet: an online computer at its location (its
    ''' master) is asked to send the wake-on-LAN packet to the computer's MAC address.
    ''' </summary>
    Public Class WakeOnLANPacketCommand
        Inherits PromptedRemoteCommandBase
        Public Sub New(dal As IControlCenterDAL)
            MyBase.New(dal)
        End Sub
        Public Overrides ReadOnly Property CommandName As String = "Wake On LAN Packet"
        Public Overrides ReadOnly Property CommandKey As Guid = Constants.ComputerWakeOnLANPacketCommandGuid
        Public Overrides ReadOnly Property CommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs = CType(modEnums.RemoteCommandIDs.WakeOnLan, EvvaLinCommon.ManagedEnums.RemoteCommandIDs)

        Protected Overrides Sub ComputerPerformCommand(targetId As Integer)
            Dim masterId As Integer = GetMasterComputer(getLocationID(targetId, objdbCMD), objdbCMD, targetId)
            If masterId = 0 OrElse masterId = targetId Then
                ConsoleAddLine("Unable to find another online computer at the location of " & getComputerName(targetId) & " to wake it.")
                Return
            End If
            Dim q As New EvvaLin.Interfaces.ParameterizedQuery3 With {.Query = "SELECT MAC FROM computers WHERE ComputerID=@id"}
            q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", targetId.ToString()))
            Dim mac As String = objdbCMD.ParameterizedScalar(q, "")
            If mac = "" OrElse mac.ToLower = "err" Then
                ConsoleAddLine("The MAC address of " & getComputerName(targetId) & " is not known.")
                Return
            End If
            SendTo(masterId, mac)
        End Sub
    End Class

End Namespace
