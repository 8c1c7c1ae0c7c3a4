' Runs console commands on one remote computer from a prompt-style dialog, keeping the output and
' the current directory on this side. Each submitted line is sorted by its prefix and turned into
' a RemoteCommandMessage, which PublishAndMonitor publishes and whose id it records in
' SentCommands. ModifiedRemoteCommandHandler later appends the output of those recorded commands
' once they reach a final status. A cd is never sent: the directory is tracked here and put in
' front of each plain command. The constructor must run first, because it picks Unix or Windows
' style and registers the output handler.
Imports System.ComponentModel
Imports System.Windows.Input
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor
Imports IxbeDor.Services

Imports MireVia.MessagingService
Imports MireVia.MessagingService.Constants
Imports MireVia.MessagingService.InternalCommands
Imports MireVia.MessagingService.RemoteCommands
Imports MireVia.ComputerScreen.Classes
Imports System.Web

Namespace ComputerScreen.Controls
    Public Class CommandPromptModalViewModel
        Inherits ViewModelBase

        Private Property DialogService As New DialogService()

        Private Property UnitOfWork As EvvaLin.Data.Access.Interfaces.IUnitOfWork

        ''' <summary>
        ''' Submitted lines, oldest first. CommandHistoryIndex points into this list, and a value
        ''' equal to Count means "past the newest entry", which is shown as an empty input box.
        ''' </summary>
        Private Property CommandHistory As IList(Of String) = New List(Of String)
        ''' <summary>
        ''' Set once in the constructor. It picks the path separator, the prompt sign, the command
        ''' wrapper and the cd rules, and it turns off the delete confirmation.
        ''' </summary>
        Private Property IsUnixStyle As Boolean = False

        ''' <summary>
        ''' Ids of published commands whose final output has not arrived yet. An id is removed when
        ''' its output is appended, so status updates for commands sent from anywhere else are
        ''' ignored.
        ''' </summary>
        Private Property SentCommands As IList(Of Long) = New List(Of Long)
        Private _messagingService As MireVia.MessagingService.Interfaces.IMessagingService

        Dim _generalComputerInfo As GeneralComputerInfo
        Public ReadOnly Property GeneralComputerInfo As GeneralComputerInfo
            Get
                Return _generalComputerInfo
            End Get
        End Property


        Dim _commandHistoryIndex As Integer = 0
        ''' <summary>
        ''' Clamped to the range 0 to CommandHistory.Count. For example, with 3 entries, setting 5
        ''' stores 3 and setting -1 stores 0.
        ''' </summary>
        Private Property CommandHistoryIndex As Integer
            Get
                Return _commandHistoryIndex
            End Get
            Set(value As Integer)
                If value < 0 Then
                    value = 0
                ElseIf value > CommandHistory.Count Then
                    value = CommandHistory.Count
                End If

                SetProperty(_commandHistoryIndex, value, "CommandHistoryIndex")
            End Set
        End Property

        Dim _currentDirectory As String
        ''' <summary>
        ''' Changed only by the local cd handling. It is put in front of every plain command,
        ''' because each remote command runs on its own without the directory of the one before it.
        ''' </summary>
        Public Property CurrentDirectory As String
            Get
                Return _currentDirectory
            End Get
            Set(value As String)
                SetProperty(_currentDirectory, value, "CurrentDirectory")
            End Set
        End Property


        Dim _outputText As String = String.Empty
        Public Property OutputText As String
            Get
                Return _outputText
            End Get
            Set(value As String)
                SetProperty(_outputText, value, "OutputText")
            End Set
        End Property

        Dim _inputText As String = String.Empty
        Public Property InputText As String
            Get
                Return _inputText
            End Get
            Set(value As String)
                SetProperty(_inputText, value, "InputText")
            End Set
        End Property

        Dim _getPreviousCommandCommand As ICommand = New RelayCommand(AddressOf GetPreviousCommandAction)
        Public ReadOnly Property GetPreviousCommandCommand As ICommand
            Get
                Return _getPreviousCommandCommand
            End Get
        End Property

        ''' <summary>
        ''' Steps back one entry unless it is already at 0, then shows that entry. Indexing at 0
        ''' needs at least one entry; InputKeyUpHandler only calls this when the index is nonzero,
        ''' which means the history has an entry.
        ''' </summary>
        Private Sub GetPreviousCommandAction(sender As Object)
            If CommandHistoryIndex > 0 Then
                CommandHistoryIndex -= 1
            End If
            InputText = CommandHistory(CommandHistoryIndex)
        End Sub

        Dim _getNextCommandCommand As ICommand = New RelayCommand(AddressOf GetNextCommandAction)
        Public ReadOnly Property GetNextCommandCommand As ICommand
            Get
                Return _getNextCommandCommand
            End Get
        End Property

        ''' <summary>
        ''' The clamp stops the index at Count, and that position clears the input. For example,
        ''' with 2 entries at index 1, Down moves to 2 and empties the box, and a second Down stays
        ''' at 2.
        ''' </summary>
        Private Sub GetNextCommandAction(sender As Object)
            CommandHistoryIndex += 1
            If CommandHistoryIndex = CommandHistory.Count Then
                InputText = String.Empty
            Else
                InputText = CommandHistory(CommandHistoryIndex)
            End If
        End Sub

        Dim _executeConsoleCommandCommand As ICommand = New RelayCommand(AddressOf ExecuteConsoleCommandAction)
        Public ReadOnly Property ExecuteConsoleCommandCommand As ICommand
            Get
                Return _executeConsoleCommandCommand
            End Get
        End Property

        ''' <summary>
        ''' tmpCurrentDirectory holds the directory a cd leads to. The echoed prompt line still
        ''' shows the old directory, and the new one takes effect only after the echo.
        ''' </summary>
        Private Sub ExecuteConsoleCommandAction(sender As Object)
            Dim tmpCurrentDirectory As String = CurrentDirectory
            If Not String.IsNullOrEmpty(InputText) Then

                ' In lockdown, the first word of every submitted line is whitelisted first,
                ' including lines with a prefix and cd lines.
                If GeneralComputerInfo.InLockdown Then
                    AddCommandToLockdown()
                End If

                ' handle our devices commands

                ' things like:
                '  \\SERVER COMMAND
                '  #COMMAND
                '  ~COMMAND
                If InputText.StartsWith("\\") AndAlso InputText.Contains(" ") Then
                    ExecuteOnComputer()
                ElseIf InputText.StartsWith("#") Then
                    ExecuteAsAdmin()
                ElseIf InputText.StartsWith("~") Then
                    ExecutePowershell()
                Else
                    ' The lowercased copy is used only for matching. The original InputText is
                    ' what gets sent.
                    Dim trimInputText = InputText.ToLowerInvariant()

                    If Not IsUnixStyle Then
                        ' This matches any command that starts with these letters. Answering No
                        ' returns before the echo and the history update, so the line stays in the
                        ' box. A lockdown whitelist message may already have been published.
                        If trimInputText.StartsWith("del") OrElse trimInputText.StartsWith("erase") Then
                            Dim resp As IDialogService.DialogResult = DialogService.ShowDialog("Are you sure you want to execute this delete command?", "Warning", IDialogService.DialogButtons.YesNo)
                            If resp = IDialogService.DialogResult.No Then
                                Return
                            End If
                        End If
                    End If

                    ' A cd is resolved here and nothing is sent. "cd /?" is left out so that the
                    ' help text comes from the remote shell. Substring(3) takes everything after
                    ' "cd ", with the quotes removed.
                    If trimInputText.StartsWith("cd ") AndAlso trimInputText.Trim() <> "cd /?" Then
                        Dim cdTargetDirectory = InputText.Substring(3).Replace("""", "")
                        ' handle cd because we need to be in charge of showing and tracking where we are at all times
                        If IsUnixStyle Then
                            ' Any target that starts with ".." removes exactly one level. For
                            ' example, "/var/log/" trims to "/var/log" and becomes "/var".
                            ' Math.Max keeps the root: "/var" has its last slash at 0, so the
                            ' result is "/". A bare "/" trims to an empty string with no slash, so
                            ' it stays unchanged.
                            If cdTargetDirectory.StartsWith("..") Then
                                If CurrentDirectory.TrimEnd("/").Contains("/") Then
                                    ' if we are in /var/log/ we are really in /var/log (no final slash)
                                    tmpCurrentDirectory = CurrentDirectory.TrimEnd("/")
                                    tmpCurrentDirectory = tmpCurrentDirectory.Substring(0, Math.Max(1, tmpCurrentDirectory.LastIndexOf("/")))
                                End If
                            ElseIf cdTargetDirectory.StartsWith("/") Then
                                ' A target that starts with "/" replaces the directory. Any other
                                ' target is appended after one separator slash.
                                tmpCurrentDirectory = cdTargetDirectory.Trim()
                            Else
                                tmpCurrentDirectory = String.Format("{0}/{1}", CurrentDirectory.TrimEnd("/"), cdTargetDirectory)
                            End If
                        Else
                            ' A target that starts with "%" (an environment variable) or has ":"
                            ' as its second character (a drive such as "D:") is taken as absolute.
                            ' For "..", "C:\Windows\" becomes "C:\Windows" and then "C:". Any
                            ' other relative target is appended, so "%windir%\system32" plus
                            ' "drivers" gives "%windir%\system32\drivers".
                            If cdTargetDirectory.StartsWith("%") OrElse (cdTargetDirectory.Length > 1 AndAlso cdTargetDirectory.Substring(1).StartsWith(":")) Then
                                tmpCurrentDirectory = cdTargetDirectory
                            ElseIf cdTargetDirectory.StartsWith("..") Then
                                If CurrentDirectory.TrimEnd("\").Contains("\") Then
                                    ' if we are in C:\Windows\ we are really in C:\Windows (no final slash)
                                    tmpCurrentDirectory = CurrentDirectory.TrimEnd("\")
                                    tmpCurrentDirectory = tmpCurrentDirectory.Substring(0, tmpCurrentDirectory.LastIndexOf("\"))
                                End If
                            ElseIf cdTargetDirectory.StartsWith("\") Then
                                tmpCurrentDirectory = cdTargetDirectory
                            Else
                                tmpCurrentDirectory = String.Format("{0}\{1}", CurrentDirectory.TrimEnd("\"), cdTargetDirectory)
                            End If
                        End If
                    Else
                        ' otherwise, just execute the command
                        Dim command As String = "CMD!!!/C ""CD /D ""{0}"" && {1}"""
                        ' Both templates change to the tracked directory before running the input.
                        ' Because of "&&", the input runs only if the cd succeeded. In the Windows
                        ' template, /D lets the cd change the drive as well.
                        If IsUnixStyle Then
                            command = "cd ""{0}"" && {1}"
                        End If
                        Dim message As New RemoteCommandMessage(GeneralComputerInfo.ComputerId, TargetTypes.Computer, RemoteCommandIDs.KnownDosCommand, String.Format(command, CurrentDirectory, InputText))
                        PublishAndMonitor(message)
                    End If
                End If
                ' Echoes the prompt line using the directory from before the command. For example:
                ' "C:\Windows> dir" followed by a newline.
                OutputText = String.Format("{0}{1}", OutputText, String.Format("{0}{1} {2}{3}", CurrentDirectory, If(IsUnixStyle, "$", ">"), InputText, Environment.NewLine))
                CurrentDirectory = tmpCurrentDirectory
                CommandHistory.Add(InputText)
                ' Resets the index to "past the newest entry", so the next Up recalls the command
                ' just run.
                CommandHistoryIndex = CommandHistory.Count
                InputText = String.Empty
            End If
        End Sub

        ''' <summary>
        ''' The computer counts as Unix-style if its id is in any of the three objCache lists. That
        ''' choice sets the start directory. The handler registration is what lets command output
        ''' reach OutputText.
        ''' </summary>
        Public Sub New(ComputerInfo As GeneralComputerInfo, UnitOfWork As EvvaLin.Data.Access.Interfaces.IUnitOfWork, MessagingService As MireVia.MessagingService.Interfaces.IMessagingService)
            _generalComputerInfo = ComputerInfo
            Me.UnitOfWork = UnitOfWork
            IsUnixStyle = objCache.Posix.Contains(ComputerInfo.ComputerId) OrElse _
                          objCache.MACs.Contains(ComputerInfo.ComputerId) OrElse
                          objCache.Unix.Contains(ComputerInfo.ComputerId)
            If IsUnixStyle Then
                CurrentDirectory = "/tmp/"
            Else
                CurrentDirectory = "%windir%\system32"
            End If
            _messagingService = MessagingService
            _messagingService.Register(Of RemoteCommand.ModifiedMessage)(Me, Nothing, AddressOf ModifiedRemoteCommandHandler)
        End Sub

        ''' <summary>
        ''' Up is ignored at index 0, which also covers an empty history. In both branches the caret
        ''' moves to the end of the recalled text and the key is marked handled.
        ''' </summary>
        Public Sub InputKeyUpHandler(sender As Object, e As System.Windows.Input.KeyEventArgs)
            If e.Key = Key.Up Then
                If Not CommandHistoryIndex = 0 Then
                    GetPreviousCommandCommand.Execute(Nothing)
                    CType(sender, System.Windows.Controls.TextBox).CaretIndex = InputText.Length
                    e.Handled = True
                End If
            ElseIf e.Key = Key.Down Then
                GetNextCommandCommand.Execute(Nothing)
                CType(sender, System.Windows.Controls.TextBox).CaretIndex = InputText.Length
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Whitelists only the first word. For example, "ipconfig /all" sends "ipconfig|".
        ''' </summary>
        Private Sub AddCommandToLockdown()
            Dim cmd As String = String.Empty
            If InputText.Contains(" ") Then
                cmd = InputText.Substring(0, InputText.IndexOf(" "))
            Else
                cmd = InputText
            End If
            Dim message = New RemoteCommandMessage(GeneralComputerInfo.ComputerId, TargetTypes.Computer, RemoteCommandIDs.AddWhitelistEntry, String.Format("{0}|", cmd))
            PublishAndMonitor(message)
        End Sub

        ''' <summary>
        ''' For "\\SRV01 dir c:\", spaceIndex is 7 and Substring(2, 5) gives "SRV01". The rest, "
        ''' dir c:\", keeps its leading space. The two parts are joined with "!!!", and
        ''' CurrentDirectory is not added.
        ''' </summary>
        Private Sub ExecuteOnComputer()
            Dim spaceIndex As Integer = InputText.IndexOf(" ")
            Dim message = New RemoteCommandMessage(GeneralComputerInfo.ComputerId, TargetTypes.Computer, RemoteCommandIDs.InvokeComputer, String.Format("{0}!!!{1}", InputText.Substring(2, spaceIndex - 2), InputText.Substring(spaceIndex)))
            PublishAndMonitor(message)
        End Sub

        ''' <summary>
        ''' The whole input, "~" included, is passed to CreatePowershellCommand. The script is sent
        ''' as a plain command without the directory prefix.
        ''' </summary>
        Private Sub ExecutePowershell()
            Dim script = EvvaLinCommon.ScriptUtilities.CreatePowershellCommand(InputText, False)
            Dim message = New RemoteCommandMessage(GeneralComputerInfo.ComputerId, TargetTypes.Computer, RemoteCommandIDs.KnownDosCommand, script)
            PublishAndMonitor(message)
        End Sub

        ''' <summary>
        ''' Reads the username and the decrypted password linked to the computer's location. If
        ''' there is no row, it shows a dialog and stops; if the password is blank, it logs an error
        ''' and stops. The password is encrypted again with EvvaLinSecurity before it is sent.
        ''' </summary>
        Private Sub ExecuteAsAdmin()
            Dim USERNAME As String
            Dim PASSWORD As String
            Dim DOMAIN_NAME As String

            Using ds = objdbfrm.ExecuteDataTable(String.Format("SELECT `UserName`, CONVERT(AES_DECRYPT(`Password`, SHA(' {0}')) USING UTF8) AS `Password` FROM `passwords` JOIN `locations` ON `passwords`.`PasswordID` = `locations`.`PasswordID` WHERE `locations`.`LocationID` = {1};", GeneralComputerInfo.ComputerClientId + 1, GeneralComputerInfo.ComputerLocationId), False)
                If ds.Tables(0).Rows.Count = 0 Then
                    DialogService.ShowDialog("There is currently no password set for this computer's location; console commands can't be run as Administrator until this is changed in the location's settings.", String.Empty, IDialogService.DialogButtons.OK)
                    Exit Sub
                End If
                ' extract the result information
                USERNAME = DirectCast(ds.Tables(0).Rows(0)("UserName"), String)
                PASSWORD = TryCast(ds.Tables(0).Rows(0)("Password"), String)
            End Using

            ' "." is the domain used when the username has no "DOMAIN\" part.
            DOMAIN_NAME = "."

            If String.IsNullOrEmpty(PASSWORD) Then
                g_Logger.LogError(String.Format("Blank password for location. LOCATION_ID={0}", GeneralComputerInfo.ComputerLocationId))
                Exit Sub
            End If

            Dim objSecurity As New EvvaLinSecurity("ENCRYPTION_KEY_PLACEHOLDER")
            PASSWORD = objSecurity.Encrypt(PASSWORD)

            'If the username contains a backslash, use everything before as the domain name
            If USERNAME.Contains("\") Then
                ' For "CORP\admin", the domain becomes "CORP" and the username becomes "admin".
                DOMAIN_NAME = USERNAME.Substring(0, USERNAME.IndexOf("\"))
                USERNAME = USERNAME.Substring(USERNAME.IndexOf("\") + 1)
            End If

            ' URL Encode these items before they're sent to the computer
            USERNAME = HttpUtility.UrlEncode(USERNAME)
            PASSWORD = HttpUtility.UrlEncode(PASSWORD)
            DOMAIN_NAME = HttpUtility.UrlEncode(DOMAIN_NAME)

            ' The fields go in this order: user, domain, password, command, joined with "!!!". The
            ' command runs the input, without its "#", through cmd.exe /c and is URL-encoded like
            ' the other fields.
            Dim command = String.Format("{0}!!!{1}!!!{2}!!!{3}", USERNAME, DOMAIN_NAME, PASSWORD, HttpUtility.UrlEncode(String.Format("%windir%\system32\cmd.exe /c ""{0}""", InputText.Substring(1))))

            Dim message = New RemoteCommandMessage(GeneralComputerInfo.ComputerId, TargetTypes.Computer, RemoteCommandIDs.RunAsWindow, command)
            PublishAndMonitor(message)
        End Sub

        Private Sub ModifiedRemoteCommandHandler(message As RemoteCommand.ModifiedMessage)
            ' Only final statuses are acted on, so output is appended once per command. Removing
            ' the id makes any later update for that command do nothing.
            If {RemoteCommandStatus.Error, RemoteCommandStatus.Complete, RemoteCommandStatus.Failed}.Contains(message.RemoteCommandStatus) Then
                If SentCommands.Contains(message.CommandId) Then
                    OutputText = String.Format("{0}{1}{2}", OutputText, message.Output, Environment.NewLine)
                    SentCommands.Remove(message.CommandId)
                End If
            End If
        End Sub

        ''' <summary>
        ''' The id is recorded for every published message. This is the only place SentCommands
        ''' grows.
        ''' </summary>
        Private Sub PublishAndMonitor(message As RemoteCommands.IRemoteCommandMessage)
            _messagingService.Publish(message)
            SentCommands.Add(message.CommandId)
        End Sub

        Dim _closeWindowCommand As ICommand = New RelayCommand(AddressOf CloseWindowAction)
        Public ReadOnly Property CloseWindowCommand As ICommand
            Get
                Return _closeWindowCommand
            End Get
        End Property

        ''' <summary>
        ''' param must be the dialog's Window. Hide keeps the window object, so it can be shown
        ''' again.
        ''' </summary>
        Private Sub CloseWindowAction(param As Object)
            CType(param, System.Windows.Window).Hide()
        End Sub
    End Class
End Namespace
