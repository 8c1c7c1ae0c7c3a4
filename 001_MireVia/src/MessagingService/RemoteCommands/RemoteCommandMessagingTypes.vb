' Builds the remote command messages that the rest of the messaging service queues for agents on
' managed computers. Every builder creates a RemoteCommandMessage and sets the command ID, the
' target ID and type, and a Parameters string in that command's own format (mostly '|'-separated,
' with '!!!', '!!!!!' or ':' for some commands). Each builder then calls
' DetermineTargetTypeMessageTags, directly or through a shared helper, so the message carries a
' tag naming its target type. Some builders are Shared and others are instance methods, so the
' instance ones need an encoder object. RemoteCommandMessageEqualityComparer treats two messages
' with the same command, target and parameters as duplicates.
Imports System.Web
Imports EvvaLinCommon
Imports MireVia.ViewModels
Imports MireVia.MessagingService.Interfaces
Imports EvvaLinCommon.ManagedEnums


Namespace MessagingService.RemoteCommands
    ''' <summary>
    ''' provides methods to create <seealso cref="IRemoteCommandMessage">IRemoteCommandMessages</seealso>
    ''' </summary>
    Public Class RemoteCommandMessageEncoder

        ''' <summary>
        ''' Joins the parent path and the new folder name directly, so Path must already end in a
        ''' backslash; for example "C:\Temp\" and "New" give "C:\Temp\New". Otherwise an
        ''' ArgumentException is raised and the partly filled message is discarded.
        ''' </summary>
        Public Shared Function CreateMakeDirectoryRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes, ByVal Path As String, ByVal DirectoryName As String) As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

            rcMessage.RemoteCommandID = RemoteCommandIDs.mkdir
            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType

            If Not Path.EndsWith("\") Then Throw New ArgumentException("Target path must end with a backslash, '\'.")
            rcMessage.Parameters = Path & DirectoryName

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' Sends a move ("mv") from the directory to a sibling with the new name, as
        ''' "source\|parent\NewName". For example, "C:\Data\Old" first becomes "C:\Data\Old\". The
        ''' search without the trailing backslash finds the last '\' at index 7, so the parent is
        ''' "C:\Data" and the parameters are "C:\Data\Old\|C:\Data\NewName".
        ''' </summary>
        Public Function CreateRenameDirectoryRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes, ByVal DirectorysPath As String, ByVal NewName As String) As IRemoteCommandMessage
            Dim parentDirectory As String
            Dim backslashIndex As Integer
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

            rcMessage.RemoteCommandID = RemoteCommandIDs.mv

            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType

            If Not DirectorysPath.EndsWith("\"c) Then DirectorysPath = DirectorysPath.Insert(DirectorysPath.Length, "\")
            ' The trailing backslash is cut off before the search so that LastIndexOf finds the
            ' separator in front of the last segment. The path therefore needs at least one
            ' backslash before that segment, or Substring receives -1.
            backslashIndex = DirectorysPath.Substring(0, DirectorysPath.Length - 1).LastIndexOf("\")
            parentDirectory = DirectorysPath.Substring(0, backslashIndex)

            rcMessage.Parameters = DirectorysPath & "|" & parentDirectory & "\" & NewName

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' Uses the same "mv" command as a rename but passes both full paths unchanged, as
        ''' "current|new", with no backslash normalisation.
        ''' </summary>
        Public Function CreateMoveDirectoryRemoteCommandMessage(ByVal TargetID As Integer, ByVal TargetType As Constants.TargetTypes,
                ByVal CurrentDirectoryPath As String,
                ByVal NewDirectoryPath As String) As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage()

            rcMessage.RemoteCommandID = RemoteCommandIDs.mv

            rcMessage.TargetId = TargetID
            rcMessage.TargetType = TargetType

            rcMessage.Parameters = CurrentDirectoryPath & "|" & NewDirectoryPath

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' Adds a trailing backslash when one is missing, so "C:\Temp" and "C:\Temp\" produce the
        ''' same parameter, "C:\Temp\".
        ''' </summary>
        Public Function CreateSendDirectoryCacheRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes, ByVal Path As String) As IRemoteCommandMessage
            Dim rc As IRemoteCommandMessage = New RemoteCommandMessage

            rc.RemoteCommandID = RemoteCommandIDs.SendPath
            rc.TargetId = TargetId
            rc.TargetType = TargetType

            If Not Path.EndsWith("\"c) Then Path = Path.Insert(Path.Length, "\")
            rc.Parameters = Path

            DetermineTargetTypeMessageTags(TargetType, rc)

            Return rc
        End Function

        ''' <summary>
        ''' Passes the path as given, without adding or checking a trailing backslash.
        ''' </summary>
        Public Function CreateRemoveDirectoryRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes, ByVal Path As String) As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

            rcMessage.RemoteCommandID = RemoteCommandIDs.rmdir

            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType

            rcMessage.Parameters = Path

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' Passes the full file path unchanged as the only parameter of the read command.
        ''' </summary>
        Public Function CreateReadFileRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, FilePath As String) As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

            rcMessage.RemoteCommandID = RemoteCommandIDs.readfile_file
            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType

            rcMessage.Parameters = FilePath

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' Packs the target path and the text into one parameter string, with "!!!!!" between them.
        ''' For example, folder "C:\Temp", file "a.txt" and data "hi" give "C:\Temp\a.txt!!!!!hi".
        ''' </summary>
        Public Function CreateSaveTextFileRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, ParentFolder As String, FileName As String, FileData As String) As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage()

            rcMessage.RemoteCommandID = RemoteCommandIDs.savefile_file
            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType

            If Not ParentFolder.EndsWith("\"c) Then ParentFolder = ParentFolder.Insert(ParentFolder.Length, "\")
            rcMessage.Parameters = ParentFolder & FileName & "!!!!!" & FileData

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' Passes the full file path unchanged as the only parameter of the delete command.
        ''' </summary>
        Public Function CreateDeleteFileRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, FilePath As String) As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

            rcMessage.RemoteCommandID = RemoteCommandIDs.deletefile_file
            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType

            rcMessage.Parameters = FilePath

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' Sends the putfile command with the file path as its only parameter.
        ''' </summary>
        Public Function CreateUploadFileRemoteCommandMessage(TargetId As Integer, TargetType As Constants.TargetTypes, FilePath As String) As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

            rcMessage.RemoteCommandID = RemoteCommandIDs.putfile
            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType

            rcMessage.Parameters = FilePath

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' Maps an inventory type to the matching resend command and adds a descriptive tag. Unlike
        ''' the other builders, it also stamps SentDate. The inventory tag is added before the
        ''' target-type tag, so it comes first in Tags. SystemInfo maps to the HardwareScan_WMI
        ''' command rather than to a ReSend command.
        ''' </summary>
        Public Shared Function CreateResendInventoryRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes, ByVal InventoryType As InventoryTypes) As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType
            rcMessage.SentDate = Now

            Select Case InventoryType
                Case InventoryTypes.DiskInfo
                    rcMessage.RemoteCommandID = RemoteCommandIDs.ReSendDiskInfoInventory
                    rcMessage.Tags.Add("Disk Info Inventory")
                Case InventoryTypes.Events
                    rcMessage.RemoteCommandID = RemoteCommandIDs.ReSendEventsInventory
                    rcMessage.Tags.Add("Events Inventory")
                Case InventoryTypes.Executables
                Case InventoryTypes.Hardware
                    rcMessage.RemoteCommandID = RemoteCommandIDs.ReSendHardwareInventory
                    rcMessage.Tags.Add("Hardware Inventory")
                Case InventoryTypes.HotFixes
                    rcMessage.RemoteCommandID = RemoteCommandIDs.ReSendHotFixesInventory
                    rcMessage.Tags.Add("HotFixes Inventory")
                Case InventoryTypes.Network
                    rcMessage.RemoteCommandID = RemoteCommandIDs.ReSendNetworkInventory
                    rcMessage.Tags.Add("Network Info Inventory")
                Case InventoryTypes.Printers
                    rcMessage.RemoteCommandID = RemoteCommandIDs.ReSendPrinterInventory
                    rcMessage.Tags.Add("Printers Inventory")
                Case InventoryTypes.Process
                    rcMessage.RemoteCommandID = RemoteCommandIDs.ReSendProcessesInventory
                    rcMessage.Tags.Add("Processes Inventory")
                Case InventoryTypes.Service
                    rcMessage.RemoteCommandID = RemoteCommandIDs.ReSendServiceInventory
                    rcMessage.Tags.Add("Services Inventory")
                Case InventoryTypes.Software
                    rcMessage.RemoteCommandID = RemoteCommandIDs.ReSendSoftwareInventory
                    rcMessage.Tags.Add("Software Inventory")
                Case InventoryTypes.Startup
                    rcMessage.RemoteCommandID = RemoteCommandIDs.ReSendStartupListInventory
                    rcMessage.Tags.Add("Startup List Inventory")
                Case InventoryTypes.SystemInfo
                    rcMessage.RemoteCommandID = RemoteCommandIDs.HardwareScan_WMI
                    rcMessage.Tags.Add("System Info Inventory")
            End Select

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' Keeps only entries that are exactly one letter and joins them with '|'. For example,
        ''' "C", "D:" and "E" give "C|E". At least one entry must pass, because the final Substring
        ''' removes the trailing '|' and would get a length of -1 on an empty string.
        ''' </summary>
        Public Function CreateSendDriveCacheRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes, ByVal ParamArray DriveLetters As String()) As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

            rcMessage.RemoteCommandID = RemoteCommandIDs.SendDrives
            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType

            Dim strDrives As String = ""
            For Each DriveLetter As String In DriveLetters
                If DriveLetter.Length = 1 AndAlso Char.IsLetter(CChar(DriveLetter)) Then
                    strDrives &= DriveLetter & "|"
                End If
            Next
            rcMessage.Parameters = strDrives.Substring(0, strDrives.Length - 1)

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' Turns a computer's network probe on: the Toggle Probe command with parameter 1.
        ''' </summary>
        Public Shared Function CreateEnableNetworkProbeRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            ' The probe state travels as the string parameter "1". The modEnums member is passed
            ' as an Integer and converted back by value in CreateSimpleRemoteCommandMessage.
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, modEnums.RemoteCommandIDs.ToggleProbe, "1")
        End Function

        ''' <summary>
        ''' Turns a computer's network probe off: the Toggle Probe command with parameter 0.
        ''' </summary>
        Public Shared Function CreateDisabledNetworkProbeRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            ' Sends the same Toggle Probe command as the enable builder and differs only in the
            ' parameter "0".
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, modEnums.RemoteCommandIDs.ToggleProbe, "0")
        End Function

        ''' <summary>
        ''' Switches the agent's fast talk (the Fast Talk command).
        ''' </summary>
        Public Shared Function CreateToggleFasTalkRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            ' Sends an empty parameter string, so the command carries no arguments.
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, modEnums.RemoteCommandIDs.FastTalk, "")
        End Function

        ''' <summary>
        ''' Asks an agent (TargetId, a computer on the sleeping one's network) to send the wake-on-LAN
        ''' packet to a network card: parameters "MAC", or "MAC|IP" when the card's address is known.
        ''' </summary>
        Public Shared Function CreateWakeOnLanRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes, ByVal MAC As String, ByVal IPAddress As String) As IRemoteCommandMessage
            ' A Nothing MAC becomes an empty string before trimming, and the IP is appended only
            ' when it has visible characters. So MAC " m " with IP " ip " gives "m|ip", and with a
            ' blank IP just "m".
            Dim parameters As String = If(MAC, "").Trim()
            If Not String.IsNullOrWhiteSpace(IPAddress) Then parameters &= "|" & IPAddress.Trim()
            Return CreateSimpleRemoteCommandMessage(TargetId, TargetType, EvvaLinCommon.ManagedEnums.RemoteCommandIDs.WakeOnLan, parameters)
        End Function

        ''' <summary>
        ''' Installs (install 1) or removes (install 0) patches: the Install Hotfix command with
        ''' "1|id,id,..." or "0|id,id,..." as the console's Remove/Install Patch Now sends it. A
        ''' fastTalk of 0 or more is sent with the command; -1 leaves the agent's own setting.
        ''' </summary>
        Public Shared Function CreateInstallHotfixCommandRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes, ByVal install As Integer,
                                                                              ByVal patchIds As IEnumerable(Of String), ByVal fastTalk As Integer) As IRemoteCommandMessage
            ' Any nonzero install value is sent as "1". A Nothing patch list is treated as empty,
            ' so install 2 with ids A and B gives "1|A,B", and install 0 with no list gives "0|".
            Dim parameters As String = If(install <> 0, "1", "0") & "|" & String.Join(",", If(patchIds, Enumerable.Empty(Of String)()))
            Dim rcMessage As IRemoteCommandMessage = CreateSimpleRemoteCommandMessage(TargetId, TargetType, modEnums.RemoteCommandIDs.InstallHotFix, parameters)
            ' FastTalk is set after the shared helper has filled and tagged the message, so the
            ' override changes only that one property.
            If fastTalk >= 0 Then rcMessage.FastTalk = fastTalk
            Return rcMessage
        End Function

        ''' <summary>
        ''' Common path for builders whose parameters are already formatted. The command arrives as
        ''' an Integer and CType converts it by numeric value, so a modEnums member maps to
        ''' whichever ManagedEnums member has the same number.
        ''' </summary>
        Private Shared Function CreateSimpleRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes, ByVal command As Integer, ByVal parameters As String) As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage
            rcMessage.RemoteCommandID = CType(command, EvvaLinCommon.ManagedEnums.RemoteCommandIDs)
            rcMessage.Parameters = parameters
            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType
            DetermineTargetTypeMessageTags(TargetType, rcMessage)
            Return rcMessage
        End Function

        ''' <summary>
        ''' Sends only the printer resend command and target, so Parameters keeps whatever value a
        ''' new RemoteCommandMessage starts with.
        ''' </summary>
        Public Shared Function CreateResendPrintersRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes) As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

            rcMessage.RemoteCommandID = RemoteCommandIDs.ReSendPrinterInventory

            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' The printer name is passed through as the whole parameter string, unquoted and
        ''' unencoded, as in the other printer builders below.
        ''' </summary>
        Public Shared Function CreateCancelAllJobsRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes, ByVal PrinterName As String) As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

            rcMessage.RemoteCommandID = RemoteCommandIDs.CancelAllJobs

            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType

            rcMessage.Parameters = PrinterName

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' Uses the same single printer-name parameter as the cancel-all builder, with the resume
        ''' command.
        ''' </summary>
        Public Shared Function CreateResumePrinterRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes, ByVal PrinterName As String) As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

            rcMessage.RemoteCommandID = RemoteCommandIDs.ResumePrinter

            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType

            rcMessage.Parameters = PrinterName

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' Uses the same single printer-name parameter, with the set-default command.
        ''' </summary>
        Public Shared Function CreateSetPrinterAsDefaultRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes, ByVal PrinterName As String) As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

            rcMessage.RemoteCommandID = RemoteCommandIDs.SetPrinterAsDefault

            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType

            rcMessage.Parameters = PrinterName

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' Uses the same single printer-name parameter, with the test-page command.
        ''' </summary>
        Public Shared Function CreatePrintPrinterTestPageRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes, ByVal PrinterName As String) As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

            rcMessage.RemoteCommandID = RemoteCommandIDs.PrintPrinterPage

            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType

            rcMessage.Parameters = PrinterName

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' Turns a stored uninstall command line into a silent one and sends it for execution. The
        ''' whole string, arguments included, is lowercased first, so the installer checks below are
        ''' case-insensitive. Only the first installer pattern that matches is applied.
        ''' </summary>
        Public Shared Function CreateUninstallAppRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes, ByVal UninstallPath As String, Optional ByVal User As Integer = 0) As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage With {.TargetId = TargetId, .TargetType = TargetType}

            UninstallPath = UninstallPath.ToLowerInvariant()

            If UninstallPath.Contains("msiexec.exe") Then
                ' Replace changes every "/i" in the string, including ones inside longer switches
                ' or paths. For example, "MsiExec.exe /I{X}" becomes "msiexec.exe /x{x}", followed
                ' by the text returned by objConfig.Prop for MSIUninstallParams.
                UninstallPath = UninstallPath.Replace("/i", "/x") & objConfig.Prop("MSIUninstallParams", " /qn ")
            ElseIf UninstallPath.Contains("installshield") Then
                UninstallPath &= objConfig.Prop("InstallShieldUninstallParams", " -s -SMS -z -uninst")
            ElseIf UninstallPath.Contains("unins000.exe") Then
                UninstallPath &= " /silent"
            ElseIf UninstallPath.Contains("unwise.exe") Then
                ' Inserts " /s" right after the executable name instead of appending it at the
                ' end, so any arguments already present stay after the switch.
                UninstallPath = UninstallPath.Replace("unwise.exe", "unwise.exe /s")
            End If

            ' A nonzero User selects the user-level execute command, with the quoted path, the
            ' split arguments and then "|" and the user value. User 0 selects plain execute, with
            ' "!!!" between the path and the arguments.
            If Not User = 0 Then
                rcMessage.RemoteCommandID = EvvaLinCommon.ManagedEnums.RemoteCommandIDs.UserLevelExecute
                rcMessage.Parameters = String.Format("""{0}"" {1}|{2}", UninstallPath, StringParser.SplitProgramArgs(UninstallPath), User)
            Else
                rcMessage.RemoteCommandID = EvvaLinCommon.ManagedEnums.RemoteCommandIDs.execute
                rcMessage.Parameters = String.Format("{0}!!!{1}", UninstallPath, StringParser.SplitProgramArgs(UninstallPath))
            End If

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage

        End Function

        ''' <summary>
        ''' Sends the service name alone with the SXX command, while the restart builder below adds
        ''' "|1".
        ''' </summary>
        Public Shared Function CreateStartServiceRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes, ByVal ServiceName As String) As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

            rcMessage.RemoteCommandID = RemoteCommandIDs.SXX
            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType

            rcMessage.Parameters = ServiceName

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' Uses the same SXX command as start, and the "|1" suffix is the only thing that tells the
        ''' two apart.
        ''' </summary>
        Public Shared Function CreateRestartServiceRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes, ByVal ServiceName As String) As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

            rcMessage.RemoteCommandID = RemoteCommandIDs.SXX
            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType

            rcMessage.Parameters = ServiceName & "|1"

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' Stop goes through UpdateStartService with the bare service name. The disable, auto-start
        ''' and manual builders below use the same command with a "|4", "|2" or "|3" suffix.
        ''' </summary>
        Public Shared Function CreateStopServiceRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes, ByVal ServiceName As String) As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

            rcMessage.RemoteCommandID = RemoteCommandIDs.UpdateStartService
            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType

            rcMessage.Parameters = ServiceName

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' The "|4" suffix after the service name selects the disabled mode of UpdateStartService.
        ''' </summary>
        Public Shared Function CreateDisableServiceRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes, ByVal ServiceName As String) As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

            rcMessage.RemoteCommandID = RemoteCommandIDs.UpdateStartService
            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType

            rcMessage.Parameters = ServiceName & "|4"

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' The "|2" suffix selects the automatic-start mode of UpdateStartService.
        ''' </summary>
        Public Shared Function CreateAutoStartServiceRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes, ByVal ServiceName As String) As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

            rcMessage.RemoteCommandID = RemoteCommandIDs.UpdateStartService
            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType

            rcMessage.Parameters = ServiceName & "|2"

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' The "|3" suffix selects the manual-start mode of UpdateStartService.
        ''' </summary>
        Public Shared Function CreateManualServiceRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes, ByVal ServiceName As String) As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

            rcMessage.RemoteCommandID = RemoteCommandIDs.UpdateStartService
            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType

            rcMessage.Parameters = ServiceName & "|3"

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' Joins the process names with '|', so "a.exe" and "b.exe" give "a.exe|b.exe". With a
        ''' Nothing list, Parameters is left as it was.
        ''' </summary>
        Public Shared Function CreateLockdownComputerProcessesRemoteCommandMessage(ByVal TargetId As Integer,
                                                                            ByVal TargetType As Constants.TargetTypes,
                                                                            ByVal ProcessNames As IEnumerable(Of String)) _
                                                                            As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

            rcMessage.RemoteCommandID = RemoteCommandIDs.ProcessOnlyLockDown

            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType

            If ProcessNames IsNot Nothing Then
                For Each process As String In ProcessNames
                    ' VB string concatenation treats a Nothing Parameters as empty, so the first
                    ' name needs no special case.
                    rcMessage.Parameters &= process & "|"
                Next
                ' The emptiness check keeps an empty sequence from reaching Substring with a
                ' length of -1, while a non-empty result loses its trailing '|'.
                If Not String.IsNullOrEmpty(rcMessage.Parameters) Then rcMessage.Parameters = rcMessage.Parameters.Substring(0, rcMessage.Parameters.Length - 1)
            End If


            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' Expects a bare drive letter and adds the colon itself, so "C" becomes "C:". An argument
        ''' that already ends in ':' is rejected with an exception rather than being sent as "C::".
        ''' </summary>
        Public Shared Function CreateDefragRemoteCommandMessage(ByVal TargetId As Integer,
                                                                ByVal TargetType As Constants.TargetTypes,
                                                                ByVal DriveLetter As String) _
                                                                As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

            rcMessage.RemoteCommandID = RemoteCommandIDs.SPCXXX

            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType

            If DriveLetter.EndsWith(":") Then
                Throw New Exception("Defrag Remote Command Message was not created; supplied drive letter argument ended with "":"". Only the drive letter should be supplied.")
            End If
            rcMessage.Parameters = DriveLetter & ":"
            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' Sets Parameters explicitly to an empty string, so the command carries no arguments.
        ''' </summary>
        Public Shared Function CreateEjectCDRemoteCommandMessage(ByVal TargetId As Integer,
                                                                ByVal TargetType As Constants.TargetTypes) _
                                                                As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

            rcMessage.RemoteCommandID = RemoteCommandIDs.EjectCDTray

            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType
            rcMessage.Parameters = String.Empty

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        Public Function CreateDeleteINIRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes) As IRemoteCommandMessage
        End Function

        ''' <summary>
        ''' Sends the four INI values in a fixed order, path|section|key|value. For example,
        ''' "f.ini", "S", "K" and "V" give "f.ini|S|K|V".
        ''' </summary>
        Public Function CreateINIWriteRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes, ByVal Path As String, ByVal Section As String, ByVal Key As String, ByVal Value As String) As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

            rcMessage.RemoteCommandID = RemoteCommandIDs.WriteINI
            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType

            rcMessage.Parameters = String.Format("{0}|{1}|{2}|{3}", Path, Section, Key, Value)

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' Builds the command that removes or changes a startup entry. It first rewrites
        ''' startup.Location into a full location, then picks the command and suffix from
        ''' RemovalType. The passed view model is changed in place, so the caller sees the rewritten
        ''' Location and, for modify, the prefixed Name.
        ''' </summary>
        Public Shared Function CreateRegistryModifcationRemoteCommandMessage(ByVal TargetId As Integer,
                                                                             ByVal TargetType As Constants.TargetTypes,
                                                                             ByVal startup As AutoStartupViewModel,
                                                                             Optional ByVal NewValue As String = Nothing,
                                                                             Optional ByVal RegistryDataType As Constants.RegistryDataTypes = Constants.RegistryDataTypes.rdtSTRING) _
                                                                             As IRemoteCommandMessage
            Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

            rcMessage.TargetId = TargetId
            rcMessage.TargetType = TargetType

            Select Case startup.LocationType
                Case AutoStartupLocationType.Current_User
                    ' The hive prefix is added only when missing. The name is appended only when
                    ' the location ends in '\', so "Run\" becomes "HKCU\Run\Name".
                    If Not startup.Location.StartsWith("HKCU\") Then
                        startup.Location = "HKCU\" & startup.Location
                    End If
                    If startup.Location.EndsWith("\") Then
                        startup.Location = startup.Location & startup.Name
                    End If
                Case AutoStartupLocationType.All_Users
                    If Not startup.Location.StartsWith("HKUU\") Then
                        startup.Location = "HKUU\" & startup.Location
                    End If
                    If startup.Name.Contains("-%7c-") Then
                        startup.Location = startup.Location & String.Format("{0}\{1}", Split(startup.Name, "-%7c-")(0), Split(startup.Name, "-%7c-")(1))
                    ElseIf startup.Name.Contains("-|-") Then
                        startup.Location = startup.Location & String.Format("{0}\{1}", Split(startup.Name, "-|-")(0), Split(startup.Name, "-|-")(1))
                    Else
                        LogEvent(String.Format("Startup name {0} in unexpected format", startup.Name))
                    End If
                Case AutoStartupLocationType.Computer
                    ' Same rule as the current-user case, with the HKLM prefix.
                    If Not startup.Location.StartsWith("HKLM\") Then
                        startup.Location = "HKLM\" & startup.Location
                    End If
                    If startup.Location.EndsWith("\") Then
                        startup.Location = startup.Location & startup.Name
                    End If
                Case AutoStartupLocationType.Special_Folder
                    ' Special-folder entries ignore the registry form and use "value|name" as the
                    ' location.
                    startup.Location = startup.Value & "|" & startup.Name
            End Select

            ' The first three removal types and the fallback all send CleanAll, with suffix 1, 2,
            ' 3 or 4 after the location.
            Select Case startup.RemovalType
                Case AutoStartupRemovalType.rmAllUsers
                    rcMessage.RemoteCommandID = RemoteCommandIDs.CleanAll
                    rcMessage.Parameters = startup.Location & "|1"
                Case AutoStartupRemovalType.rmCurrentUser
                    rcMessage.RemoteCommandID = RemoteCommandIDs.CleanAll
                    rcMessage.Parameters = startup.Location & "|2"
                Case AutoStartupRemovalType.rmComputer
                    rcMessage.RemoteCommandID = RemoteCommandIDs.CleanAll
                    rcMessage.Parameters = startup.Location & "|3"
                Case AutoStartupRemovalType.rmSpecialFolder
                    rcMessage.RemoteCommandID = RemoteCommandIDs.AlterStartFolder
                    ' UrlEncode turns the '|' inside a special-folder location into "%7c", so the
                    ' only literal '|' left in the parameters is the one before the trailing 1.
                    rcMessage.Parameters = HttpUtility.UrlEncode(startup.Location) & "|1"
                Case AutoStartupRemovalType.rmAllUsersModify
                    rcMessage.RemoteCommandID = RemoteCommandIDs.WriteINI
                    ' For modify, the data type is marked by a prefix on the value name, such as
                    ' "-lt-i" for DWORD. A string value gets no prefix.
                    Select Case RegistryDataType
                        Case Constants.RegistryDataTypes.rdtBINARY
                            startup.Name = "-lt-b" & startup.Name
                        Case Constants.RegistryDataTypes.rdtDWORD
                            startup.Name = "-lt-i" & startup.Name
                        Case Constants.RegistryDataTypes.rdtMULTISZ
                            startup.Name = "-lt-m" & startup.Name
                        Case Constants.RegistryDataTypes.rdtQWORD
                            startup.Name = "-lt-q" & startup.Name
                        Case Constants.RegistryDataTypes.rdtSTRING
                    End Select
                    ' With the default NewValue of Nothing, String.Format writes an empty value
                    ' after the last colon.
                    rcMessage.Parameters = String.Format("{0}:{1}:{2}", startup.Location, startup.Name, NewValue) 'Note that a colon is used as the paramater separator for this command
                Case Else
                    rcMessage.RemoteCommandID = RemoteCommandIDs.CleanAll
                    rcMessage.Parameters = startup.Location & "|4"
            End Select

            DetermineTargetTypeMessageTags(TargetType, rcMessage)

            Return rcMessage
        End Function

        ''' <summary>
        ''' Sends "/delete|letter|console" with the net command, so "Z" and console 3 give
        ''' "/delete|Z|3". The validators either throw or return True, so when no exception is
        ''' raised the body always runs.
        ''' </summary>
        Public Shared Function CreateUnmapNetworkDriveRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes, ByVal DriveLetter As String, ByVal ConsoleId As Integer) As IRemoteCommandMessage
            If IsCleanDriveLetter(DriveLetter) AndAlso IsValidConsoleId(ConsoleId) Then
                Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

                SetRemoteCommandMessage(rcMessage, TargetId, TargetType)

                rcMessage.RemoteCommandID = RemoteCommandIDs.net
                rcMessage.Parameters = "/delete|" & DriveLetter & "|" & ConsoleId

                Return rcMessage
            End If
        End Function

        ''' <summary>
        ''' Sends the same SPCXXX command and "letter:" parameter as the defrag builder. Here a
        ''' letter that ends in ':' is rejected through IsCleanDriveLetter.
        ''' </summary>
        Public Shared Function CreateScanDriveRemoteCommandMessage(ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes, ByVal DriveLetter As String) As IRemoteCommandMessage
            If IsCleanDriveLetter(DriveLetter) Then
                Dim rcMessage As IRemoteCommandMessage = New RemoteCommandMessage

                rcMessage.RemoteCommandID = RemoteCommandIDs.SPCXXX
                SetRemoteCommandMessage(rcMessage, TargetId, TargetType)
                rcMessage.Parameters = DriveLetter & ":"
                Return rcMessage
            End If
        End Function

        ''' <summary>
        ''' Sets the target ID and type and adds the target-type tag in one call. It does not touch
        ''' RemoteCommandID or Parameters, so callers set those themselves.
        ''' </summary>
        Private Shared Sub SetRemoteCommandMessage(ByRef RemoteCommandMessage As IRemoteCommandMessage, ByVal TargetId As Integer, ByVal TargetType As Constants.TargetTypes)
            RemoteCommandMessage.TargetId = TargetId
            RemoteCommandMessage.TargetType = TargetType

            DetermineTargetTypeMessageTags(TargetType, RemoteCommandMessage)
        End Sub
        ''' <summary>
        ''' Adds one tag per call for the six known target types, with Computer tagged as "Managed
        ''' Computer". Any other target type adds no tag. Tags are appended, so calling this twice
        ''' on one message would duplicate the tag.
        ''' </summary>
        Private Shared Sub DetermineTargetTypeMessageTags(ByVal TargetType As Constants.TargetTypes, ByRef RemoteCommandMessage As IRemoteCommandMessage)
            Select Case TargetType
                Case Constants.TargetTypes.System
                    RemoteCommandMessage.Tags.Add("System")
                Case Constants.TargetTypes.Client
                    RemoteCommandMessage.Tags.Add("Client")
                Case Constants.TargetTypes.Location
                    RemoteCommandMessage.Tags.Add("Location")
                Case Constants.TargetTypes.Computer
                    RemoteCommandMessage.Tags.Add("Managed Computer")
                Case Constants.TargetTypes.Group
                    RemoteCommandMessage.Tags.Add("Group")
                Case Constants.TargetTypes.Search
                    RemoteCommandMessage.Tags.Add("Search")
            End Select
        End Sub

        ''' <summary>
        ''' Checks only for a trailing colon. It returns True otherwise and throws on failure, using
        ''' ExceptionText when given and the defrag wording when not.
        ''' </summary>
        Private Shared Function IsCleanDriveLetter(ByVal DriveLetter As String, Optional ByVal ExceptionText As String = "") As Boolean
            If DriveLetter.EndsWith(":") Then
                If ExceptionText <> "" Then
                    Throw New Exception(ExceptionText)
                Else
                    Throw New Exception("Defrag Remote Command Message was not created; supplied drive letter argument ended with "":"". Only the drive letter should be supplied.")
                End If
            End If
            Return True
        End Function

        ''' <summary>
        ''' Accepts zero and any positive ID. A negative ID throws, with ExceptionText when given
        ''' and a default message when not.
        ''' </summary>
        Private Shared Function IsValidConsoleId(ByVal ConsoleId As Integer, Optional ByVal ExceptionText As String = "") As Boolean
            If ConsoleId < 0 Then
                If ExceptionText <> "" Then
                    Throw New Exception(ExceptionText)
                Else
                    Throw New Exception("Invalid ConsoleId: ConsoleId must be greater than or equal to zero.")
                End If
            End If
            Return True
        End Function

    End Class

    ''' <summary>
    ''' Lets collections and LINQ treat two messages as the same command when their command ID,
    ''' target ID, target type and parameters match. Tags, SentDate and FastTalk do not count toward
    ''' equality.
    ''' </summary>
    Friend Class RemoteCommandMessageEqualityComparer : Implements IEqualityComparer(Of IRemoteCommandMessage)
        ''' <summary>
        ''' Compares the four fields with VB '=', so for Parameters a Nothing value equals an empty
        ''' string.
        ''' </summary>
        Public Overloads Function Equals(ByVal x As IRemoteCommandMessage, ByVal y As IRemoteCommandMessage) As Boolean Implements IEqualityComparer(Of IRemoteCommandMessage).Equals
            Return x.RemoteCommandID = y.RemoteCommandID AndAlso _
                x.TargetId = y.TargetId AndAlso _
                x.TargetType = y.TargetType AndAlso _
                x.Parameters = y.Parameters
        End Function

        ''' <summary>
        ''' Combines hashes of fields that Equals also compares with XOR, so messages that Equals
        ''' matches always produce the same hash.
        ''' </summary>
        Public Overloads Function GetHashCode(ByVal obj As IRemoteCommandMessage) As Integer Implements IEqualityComparer(Of IRemoteCommandMessage).GetHashCode
            Return obj.Parameters.GetHashCode Xor _
                obj.TargetId.GetHashCode Xor _
                obj.TargetType.GetHashCode Xor _
                obj.Parameters.GetHashCode
        End Function
    End Class

End Namespace
