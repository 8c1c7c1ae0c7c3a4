' Turns incoming network probe command messages into stored probe command records and user
' notifications, then polls the database to report how those commands progress. The constructor
' subscribes ReceiveNetworkProbeCommandMessage to the messaging service. Each message is checked
' against the commands still being monitored, written to the ProbeCommands store, and dispatched
' through a table of per-command handlers that publish a localized notification. Monitored
' messages are kept in a dictionary keyed by their stored command id. A ten-second timer rereads
' those rows, sends any changed status back through the same handlers, and drops entries once they
' reach Failed or Complete. The receive path and the timer thread share that dictionary and lock
' on it.
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedEnums
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Models
Imports EvvaLin.Models
Imports EvvaLin.Repositories.Agents.REST
Imports EvvaLin.RepositoryAccess
Imports MireVia.Localization
Imports MireVia.MessagingService.Interfaces
Imports System.Timers
Imports EvvaLin.Data.Access.Models
Imports MireVia.MessagingService.Notifications

Namespace MessagingService.NetworkProbeCommands
    Public Class NetworkProbeCommandMessageManager
        Private Class IdNameTagObject
            Public Property Id As Integer
            Public Property Name As String
            Public Property Tag As Object
        End Class

        Private Shared syncObject As New Object

        Private _messagingService As IMessagingService
        ''' <summary>
        ''' Keyed by the CmdId returned from PushNetworkProbeCommandMessage, and only holds messages
        ''' whose IsMonitoredCommand is true. The dictionary object is also the lock that keeps
        ''' ReceiveNetworkProbeCommandMessage and the timer callback from changing it at the same
        ''' time.
        ''' </summary>
        Private _monitoredNetworkProbeCommandMessages As Dictionary(Of Integer, INetworkProbeCommandMessage)
        ''' <summary>
        ''' Maps each command id to its handler. A command id with no entry here is silently skipped
        ''' by ProcessNetworkProbeCommandMessage.
        ''' </summary>
        Private _networkProbeCommandMessageHandlersJumpTable As Dictionary(Of NetworkProbeCommandID, Action(Of INetworkProbeCommandMessage))
        Private _unitOfWorkFactory As IUnitOfWorkFactory
        ''' <summary>
        ''' Optional client-name cache. GetProbeClientName falls back to the database helper when
        ''' this is Nothing.
        ''' </summary>
        Private _cacheRepo As IRepositoryAccessCached
        ''' <summary>
        ''' Rebuilt on every timer tick. It holds only the stored rows whose ids are currently
        ''' monitored, and it serves as the source of truth for their status.
        ''' </summary>
        Private _networkProbeCommandsData As Dictionary(Of Integer, ProbeCommand)
        ''' <summary>
        ''' Created stopped with a 10000 ms interval. It is started by each received message and
        ''' restarted by the tick itself only while monitored entries remain.
        ''' </summary>
        Private _monitoringTimer As System.Timers.Timer

#Region "Handlers"
        ''' <summary>
        ''' Every id except Unknown routes to a handler that ends in
        ''' HandleBasicNetworkProbeCommandMessage. The per-command entry points exist so one command
        ''' can get its own behaviour by editing only its handler.
        ''' </summary>
        Private Sub BuildNetworkProbeCommandMessageHandlersJumpTable()
            _networkProbeCommandMessageHandlersJumpTable = New Dictionary(Of NetworkProbeCommandID, Action(Of INetworkProbeCommandMessage))() _
            From {
                {NetworkProbeCommandID.Unknown, AddressOf HandleUnknownNetworkProbeCommandMessage},
                {NetworkProbeCommandID.RefreshConfig, AddressOf HandleRefreshConfigNetworkProbeCommandMessage},
                {NetworkProbeCommandID.GetOid, AddressOf HandleGetOidNetworkProbeCommandMessage},
                {NetworkProbeCommandID.SetOid, AddressOf HandleSetOidNetworkProbeCommandMessage},
                {NetworkProbeCommandID.Walk, AddressOf HandleWalkNetworkProbeCommandMessage},
                {NetworkProbeCommandID.PushEvvaLin, AddressOf HandlePushEvvaLinNetworkProbeCommandMessage},
                {NetworkProbeCommandID.StopService, AddressOf HandleStopServiceNetworkProbeCommandMessage},
                {NetworkProbeCommandID.InitiateNetworkScan, AddressOf HandleInitiateNetworkScanNetworkProbeCommandMessage},
                {NetworkProbeCommandID.FastTalk, AddressOf HandleFastTalkNetworkProbeCommandMessage},
                {NetworkProbeCommandID.CollectASAP, AddressOf HandleCollectAsapNetworkProbeCommandMessage},
                {NetworkProbeCommandID.ToggleDebugging, AddressOf HandleToggleDebuggingNetworkProbeCommandMessage},
                {NetworkProbeCommandID.ForceDetection, AddressOf HandleForceDetectionNetworkProbeCommandMessage},
                {NetworkProbeCommandID.TFTPSend, AddressOf HandleTftpSendNetworkProbeCommandMessage},
                {NetworkProbeCommandID.UpdateEvvaLin, AddressOf HandleUpdateEvvaLinNetworkProbeCommandMessage},
                {NetworkProbeCommandID.RefreshLTSilent, AddressOf HandleRefreshLtSilentNetworkProbeCommandMessage},
                {NetworkProbeCommandID.TraceDump, AddressOf HandleTraceDumpNetworkProbeCommandMessage},
                {NetworkProbeCommandID.EnableCollection, AddressOf HandleEnableCollectionNetworkProbeCommandMessage},
                {NetworkProbeCommandID.DisableCollection, AddressOf HandleDisableCollectionNetworkProbeCommandMessage},
                {NetworkProbeCommandID.PurgeDevices, AddressOf HandlePurgeDevicesNetworkProbeCommandMessage},
                {NetworkProbeCommandID.UnignoreDevices, AddressOf HandleUnignoreDevicesNetworkProbeCommandMessage}
            }
        End Sub

#Region "NetworkProbeCommandMessage Handlers Sub"
        ''' <summary>
        ''' Unknown commands produce no notification, even though they are still stored and
        ''' monitored by the receive path.
        ''' </summary>
        Public Sub HandleUnknownNetworkProbeCommandMessage(message As INetworkProbeCommandMessage)
            'Not Implemented.
        End Sub

        ''' <summary>
        ''' This and every handler below it share one behaviour: publish a notification describing
        ''' the message's current status.
        ''' </summary>
        Public Sub HandleRefreshConfigNetworkProbeCommandMessage(message As INetworkProbeCommandMessage)
            HandleBasicNetworkProbeCommandMessage(message)
        End Sub
        Public Sub HandleGetOidNetworkProbeCommandMessage(message As INetworkProbeCommandMessage)
            HandleBasicNetworkProbeCommandMessage(message)
        End Sub
        Public Sub HandleSetOidNetworkProbeCommandMessage(message As INetworkProbeCommandMessage)
            HandleBasicNetworkProbeCommandMessage(message)
        End Sub
        Public Sub HandleWalkNetworkProbeCommandMessage(message As INetworkProbeCommandMessage)
            HandleBasicNetworkProbeCommandMessage(message)
        End Sub
        Public Sub HandlePushEvvaLinNetworkProbeCommandMessage(message As INetworkProbeCommandMessage)
            HandleBasicNetworkProbeCommandMessage(message)
        End Sub
        Public Sub HandleStopServiceNetworkProbeCommandMessage(message As INetworkProbeCommandMessage)
            HandleBasicNetworkProbeCommandMessage(message)
        End Sub
        Public Sub HandleInitiateNetworkScanNetworkProbeCommandMessage(message As INetworkProbeCommandMessage)
            HandleBasicNetworkProbeCommandMessage(message)
        End Sub
        Public Sub HandleFastTalkNetworkProbeCommandMessage(message As INetworkProbeCommandMessage)
            HandleBasicNetworkProbeCommandMessage(message)
        End Sub
        Public Sub HandleCollectAsapNetworkProbeCommandMessage(message As INetworkProbeCommandMessage)
            HandleBasicNetworkProbeCommandMessage(message)
        End Sub
        Public Sub HandleToggleDebuggingNetworkProbeCommandMessage(message As INetworkProbeCommandMessage)
            HandleBasicNetworkProbeCommandMessage(message)
        End Sub
        Public Sub HandleForceDetectionNetworkProbeCommandMessage(message As INetworkProbeCommandMessage)
            HandleBasicNetworkProbeCommandMessage(message)
        End Sub
        Public Sub HandleTftpSendNetworkProbeCommandMessage(message As INetworkProbeCommandMessage)
            HandleBasicNetworkProbeCommandMessage(message)
        End Sub
        Public Sub HandleUpdateEvvaLinNetworkProbeCommandMessage(message As INetworkProbeCommandMessage)
            HandleBasicNetworkProbeCommandMessage(message)
        End Sub
        Public Sub HandleRefreshLtSilentNetworkProbeCommandMessage(message As INetworkProbeCommandMessage)
            HandleBasicNetworkProbeCommandMessage(message)
        End Sub
        Public Sub HandleTraceDumpNetworkProbeCommandMessage(message As INetworkProbeCommandMessage)
            HandleBasicNetworkProbeCommandMessage(message)
        End Sub
        Public Sub HandleEnableCollectionNetworkProbeCommandMessage(message As INetworkProbeCommandMessage)
            HandleBasicNetworkProbeCommandMessage(message)
        End Sub
        Public Sub HandleDisableCollectionNetworkProbeCommandMessage(message As INetworkProbeCommandMessage)
            HandleBasicNetworkProbeCommandMessage(message)
        End Sub
        Public Sub HandlePurgeDevicesNetworkProbeCommandMessage(message As INetworkProbeCommandMessage)
            HandleBasicNetworkProbeCommandMessage(message)
        End Sub
        Public Sub HandleUnignoreDevicesNetworkProbeCommandMessage(message As INetworkProbeCommandMessage)
            HandleBasicNetworkProbeCommandMessage(message)
        End Sub
#End Region

        ''' <summary>
        ''' Complete and Running map to Success, Failed maps to Error, and the four waiting or
        ''' unknown states map to Failure. Any other status leaves Grade as the NotificationMessage
        ''' constructor set it.
        ''' </summary>
        Private Sub SetNotificationGrade(ByRef NotificationMessage As NotificationMessage, ByRef CommandStatus As NetworkProbeCommandStatus)
            Select Case CommandStatus
                Case NetworkProbeCommandStatus.Complete
                    NotificationMessage.Grade = NotificationMessageGrade.Success
                Case NetworkProbeCommandStatus.Running
                    NotificationMessage.Grade = NotificationMessageGrade.Success
                Case NetworkProbeCommandStatus.Failed
                    NotificationMessage.Grade = NotificationMessageGrade.Error
                Case NetworkProbeCommandStatus.Retrieved
                    NotificationMessage.Grade = NotificationMessageGrade.Failure
                Case NetworkProbeCommandStatus.BeingRetrieved
                    NotificationMessage.Grade = NotificationMessageGrade.Failure
                Case NetworkProbeCommandStatus.WaitingForRetrieval
                    NotificationMessage.Grade = NotificationMessageGrade.Failure
                Case NetworkProbeCommandStatus.Unknown
                    NotificationMessage.Grade = NotificationMessageGrade.Failure
            End Select
        End Sub

        ''' <summary>
        ''' Copies the message fields onto an existing ProbeCommand; Status and Output are not
        ''' touched.
        ''' </summary>
        Private Sub FillCommandModel(ByRef NetworkProbeCommandMessage As INetworkProbeCommandMessage, CommandModel As ProbeCommand)
            CommandModel.Command = NetworkProbeCommandMessage.NetworkProbeCommand
            CommandModel.ProbeId = NetworkProbeCommandMessage.ProbeId
            CommandModel.Parameters = NetworkProbeCommandMessage.Parameters
            CommandModel.FastTalk = NetworkProbeCommandMessage.FastTalk
            CommandModel.DateUpdated = NetworkProbeCommandMessage.DateUpdated
        End Sub

        ''' <summary>
        ''' Builds the notification from the message's status at the moment of the call. On the
        ''' timer path that status has just been overwritten with the database value, so the same
        ''' method reports both the initial submission and later changes.
        ''' </summary>
        Private Sub HandleBasicNetworkProbeCommandMessage(ByRef message As INetworkProbeCommandMessage)
            Dim message_detail As String = ""
            ' A status outside the seven listed cases leaves message_detail empty rather than
            ' failing.
            Dim status As NetworkProbeCommandStatus = message.NetworkProbeCommandStatus
            Select Case status
                Case NetworkProbeCommandStatus.BeingRetrieved
                    message_detail = LocalizationService.Instance.GetString("Global", "BeingRetrieved")
                Case NetworkProbeCommandStatus.Complete
                    message_detail = LocalizationService.Instance.GetString("Global", "Complete")
                Case NetworkProbeCommandStatus.Failed
                    message_detail = LocalizationService.Instance.GetString("Global", "Failed")
                Case NetworkProbeCommandStatus.Retrieved
                    message_detail = LocalizationService.Instance.GetString("Global", "Retrieved")
                Case NetworkProbeCommandStatus.Running
                    message_detail = LocalizationService.Instance.GetString("Global", "Running")
                Case NetworkProbeCommandStatus.Unknown
                    message_detail = LocalizationService.Instance.GetString("Global", "Unknown")
                Case NetworkProbeCommandStatus.WaitingForRetrieval
                    message_detail = LocalizationService.Instance.GetString("Global", "WaitingForRetrieval")
            End Select

            ' "New Probe" is the fallback name when no computer name can be resolved for the probe
            ' id.
            Dim target_name As String = Helpers.GetName(message.ProbeId, Constants.TargetTypes.Computer, "New Probe")

            ' The title reads as the localized "NetworkProbeCommand" text followed by the command
            ' name in double quotes. For example, a Walk command whose CommandName is Walk gets a
            ' title ending in "Walk" inside quotes.
            Dim notification As NotificationMessage = New NotificationMessage($"{LocalizationService.Instance.GetString("Global", "NetworkProbeCommand")} ""{message.CommandName}""", message_detail, target_name, DateTime.Now)
            notification.Type = NotificationMessageType.NetworkProbeCommand
            notification.Severity = NotificationMessageSeverity.Notification
            ' The tag carries the probe id, so the notification can be tied back to that computer.
            notification.Tag = New ComputerScreen.Classes.ComputerScreenNotificationTag(message.ProbeId)
            ' The grade is set last, after the other properties, so it follows the same status
            ' used for message_detail.
            SetNotificationGrade(notification, message.NetworkProbeCommandStatus)
            _messagingService.Publish(notification)
        End Sub
#End Region

        ''' <summary>
        ''' The order matters here. Registration happens before the jump table is built, so a
        ''' message delivered synchronously during registration would find no handler table. The
        ''' timer is wired but left stopped until the first message arrives.
        ''' </summary>
        Public Sub New(unitOfWorkFactory As IUnitOfWorkFactory)
            _monitoredNetworkProbeCommandMessages = New Dictionary(Of Integer, INetworkProbeCommandMessage)

            _unitOfWorkFactory = unitOfWorkFactory

            _messagingService = MessagingService.Instance

            _cacheRepo = IoC.Instance.GetInstance(Of IRepositoryAccessCached)()

            ' From here on, every INetworkProbeCommandMessage published through the messaging
            ' service reaches ReceiveNetworkProbeCommandMessage.
            _messagingService.Register(Of INetworkProbeCommandMessage)(Me, Nothing, AddressOf ReceiveNetworkProbeCommandMessage)

            BuildNetworkProbeCommandMessageHandlersJumpTable()

            _monitoringTimer = New System.Timers.Timer(10000)

            AddHandler _monitoringTimer.Elapsed, AddressOf CheckMonitoredNetworkProbeCommandMessage

        End Sub

        ''' <summary>
        ''' Under the lock, the method rejects duplicates, persists the command, and records it for
        ''' monitoring. Outside the lock, it starts polling and publishes the first notification. A
        ''' rejected duplicate returns before anything is stored or the timer is started.
        ''' </summary>
        Private Sub ReceiveNetworkProbeCommandMessage(ByVal message As INetworkProbeCommandMessage)
            Dim probeClientName As String = GetProbeClientName(message.ProbeId)
            Dim CommandRecId As Integer

            'Make sure it's not already issued on this target.
            SyncLock _monitoredNetworkProbeCommandMessages
                ' Only monitored messages are in this dictionary, so a duplicate of an unmonitored
                ' command is never detected.
                For Each oldmessage As INetworkProbeCommandMessage In _monitoredNetworkProbeCommandMessages.Values
                    ' A match counts as a duplicate only while the earlier command's status is at
                    ' or below BeingRetrieved in the enum's ordering. Matches in later states do
                    ' not block a resubmission.
                    If NetworkProbeCommandMessageEqualityComparer.Equals(oldmessage, message) AndAlso oldmessage.NetworkProbeCommandStatus <= NetworkProbeCommandStatus.BeingRetrieved Then
                        Dim target_name As String = modDBaseHelper.getComputerName(message.ProbeId)
                        ' The comparison is case-insensitive, so "Not Selected" is treated like an
                        ' empty name and replaced by "New Probe".
                        If String.IsNullOrEmpty(target_name) OrElse target_name.ToUpperInvariant() = "NOT SELECTED" Then target_name = "New Probe"
                        Dim msg As NotificationMessage = New NotificationMessage(message.CommandName + " " + LocalizationService.Instance.GetString("MessagingService", "AlreadyIssued"), "", target_name, DateTime.Now)
                        msg.Type = NotificationMessageType.NetworkProbeCommand
                        msg.Severity = NotificationMessageSeverity.Notification
                        msg.Grade = NotificationMessageGrade.Failure
                        msg.Tag = New ComputerScreen.Classes.ComputerScreenNotificationTag(message.ProbeId)
                        _messagingService.Publish(msg)
                        ' Returning inside SyncLock still releases the lock.
                        Return
                    End If
                Next

                ' Persisting inside the lock guarantees the new CmdId is added to the dictionary
                ' before a timer tick can read it.
                CommandRecId = PushNetworkProbeCommandMessage(message)

                ' Unmonitored commands are stored as Complete by PushNetworkProbeCommandMessage
                ' and are never polled.
                If message.IsMonitoredCommand Then
                    _monitoredNetworkProbeCommandMessages.Add(CommandRecId, message)
                End If
            End SyncLock

            ' Started even for unmonitored commands. In that case a tick with nothing to watch
            ' returns early and leaves the timer stopped.
            _monitoringTimer.Start()
            ProcessNetworkProbeCommandMessage(message, CommandRecId)
        End Sub

        ''' <summary>
        ''' Looks up the handler for the message's command id and invokes it on the calling thread,
        ''' which is the timer thread when called from a tick.
        ''' </summary>
        Private Sub ProcessNetworkProbeCommandMessage(ByVal NetworkProbeCommandMessage As INetworkProbeCommandMessage, Optional ByVal CommandRecId As Integer = Nothing)
            If _networkProbeCommandMessageHandlersJumpTable.ContainsKey(NetworkProbeCommandMessage.NetworkProbeCommand) Then
                _networkProbeCommandMessageHandlersJumpTable(NetworkProbeCommandMessage.NetworkProbeCommand).Invoke(NetworkProbeCommandMessage)
            End If
        End Sub

        ''' <summary>
        ''' Builds a fixed English sentence from the status phrase, the command's display-text
        ''' attribute, the computer name and the client name, followed by the current time. For a
        ''' Walk command that is Running on computer PC-01 for client ClientA, the result is
        ''' "Network Probe Command (&lt;Walk display text&gt;) is being executed on Computer:
        ''' (PC-01) on Client: (ClientA). -&lt;now&gt;-".
        ''' </summary>
        Public Function NetworkProbeCommandMessageGenerator(ByRef message As INetworkProbeCommandMessage) As String
            Dim target As String = "Network Probe Command"
            Dim target_Detail As String = ""
            target_Detail = NetworkProbeCommandStatusMessageFormatter(message.NetworkProbeCommandStatus)
            Dim target_computer As String = modDBaseHelper.getComputerName(message.ProbeId)
            ' Empty or "NOT SELECTED" (any case) computer names become "New Probe", the same rule
            ' used in the duplicate notice.
            If String.IsNullOrEmpty(target_computer) OrElse target_computer.ToUpperInvariant() = "NOT SELECTED" Then target_computer = "New Probe"
            Dim target_client As String = GetProbeClientName(message.ProbeId)

            Return String.Format("{0} ({1}) {2} Computer: ({3}) on Client: ({4}). -{5}-",
                                 target,
                                 AttributeHelpers.GetDisplayTextAttribute(message.NetworkProbeCommand),
                                 target_Detail,
                                 target_computer,
                                 target_client,
                                 Now)
        End Function

        ''' <summary>
        ''' Returns the verb phrase that sits between the command name and "Computer:". An unlisted
        ''' status yields an empty string, which leaves a double space in the sentence.
        ''' </summary>
        Private Function NetworkProbeCommandStatusMessageFormatter(NetworkProbeCommandStatus As NetworkProbeCommandStatus) As String
            Select Case NetworkProbeCommandStatus
                Case NetworkProbeCommandStatus.BeingRetrieved
                    Return "is being retrieved by"
                Case NetworkProbeCommandStatus.Complete
                    Return "has successfully been executed on"
                Case NetworkProbeCommandStatus.Failed
                    Return "has failed to be executed on"
                Case NetworkProbeCommandStatus.Retrieved
                    Return "has been retrieved on"
                Case NetworkProbeCommandStatus.Running
                    Return "is being executed on"
                Case NetworkProbeCommandStatus.Unknown
                    Return "has unknown status on"
                Case NetworkProbeCommandStatus.WaitingForRetrieval
                    Return "is waiting for retrieval by"
                Case Else
                    Return String.Empty
            End Select
        End Function

        ''' <summary>
        ''' Reconciles the monitored messages with their stored rows. The tick drops entries whose
        ''' rows are gone, pushes changed statuses through the handlers, and removes finished
        ''' commands. It restarts the timer only if something is left to watch.
        ''' </summary>
        Private Sub CheckMonitoredNetworkProbeCommandMessage(sender As Object, e As ElapsedEventArgs)
            ' Stopping first keeps a slow database round trip from overlapping the next Elapsed
            ' event on another thread pool thread.
            _monitoringTimer.Stop()

            SyncLock _monitoredNetworkProbeCommandMessages
            ' With nothing monitored, the timer stays stopped until
            ' ReceiveNetworkProbeCommandMessage starts it again.
            If _monitoredNetworkProbeCommandMessages.Count = 0 Then Return

            Dim first_cmd_rec_id As Integer = 0

            If _monitoredNetworkProbeCommandMessages.Count > 0 Then
                ' The smallest monitored id bounds the query below. For monitored ids 40 and 42,
                ' only rows with CmdId 40 or higher are loaded.
                first_cmd_rec_id = _monitoredNetworkProbeCommandMessages.OrderBy(Function(kvp) kvp.Key).FirstOrDefault.Key
            End If

            Using uow = _unitOfWorkFactory.CreateUnitOfWork()

                ' Materializing with ToDictionary reads all the needed rows while the unit of work
                ' is still open.
                _networkProbeCommandsData = (From nc In uow.ProbeCommands.GetAll() Where nc.CmdId >= first_cmd_rec_id).ToDictionary(Function(cmdData) cmdData.CmdId, Function(cmdData) cmdData)

                ' Narrows the loaded rows to exactly the monitored ids. With monitored ids 40 and
                ' 42 and stored rows 40, 41 and 43, only 40 remains.
                Me._networkProbeCommandsData = (From x In Me._networkProbeCommandsData
                                                    Where _monitoredNetworkProbeCommandMessages.Keys.Contains(x.Key)
                                                    ).ToDictionary(Function(x) x.Key, Function(x) x.Value)

                ' If none of the monitored commands exist any more, everything is forgotten and
                ' the timer stays stopped.
                If _networkProbeCommandsData.Count = 0 Then
                    _monitoredNetworkProbeCommandMessages.Clear()
                    Return
                End If

                Dim processing_cmd_rec_ids As New List(Of Integer)

                ' The loop walks the keys backwards by index, so removing the current key does not
                ' shift the positions of the keys still to be visited.
                For i As Integer = _monitoredNetworkProbeCommandMessages.Keys.Count - 1 To 0 Step -1
                    Dim cmd_rec_id As Integer = _monitoredNetworkProbeCommandMessages.Keys(i)

                    ' A row that vanished from the store can never report progress, so it is no
                    ' longer watched.
                    If Not _networkProbeCommandsData.ContainsKey(cmd_rec_id) Then
                        _monitoredNetworkProbeCommandMessages.Remove(cmd_rec_id)
                    ElseIf _networkProbeCommandsData(cmd_rec_id).Status <> _monitoredNetworkProbeCommandMessages(cmd_rec_id).NetworkProbeCommandStatus Then
                        ' Only a status that differs from the last one reported is queued. This
                        ' means each transition is notified once rather than on every tick.
                        processing_cmd_rec_ids.Add(cmd_rec_id)
                    End If
                Next

                ' Example: message 40 was last seen as WaitingForRetrieval and its row now says
                ' Running. Its status is updated and a Success-graded notification is published.
                ' The entry stays monitored because Running is not final.
                For Each cmd_rec_id In processing_cmd_rec_ids
                    Dim message As INetworkProbeCommandMessage = _monitoredNetworkProbeCommandMessages(cmd_rec_id)

                    ' The stored status is written onto the message first, so the handler and the
                    ' duplicate check in ReceiveNetworkProbeCommandMessage both see the new value.
                    message.NetworkProbeCommandStatus = _networkProbeCommandsData(cmd_rec_id).Status

                    ProcessNetworkProbeCommandMessage(message, cmd_rec_id)

                    ' Failed and Complete are the only final states. Every other status keeps the
                    ' command under observation.
                    If message.NetworkProbeCommandStatus = NetworkProbeCommandStatus.Failed OrElse message.NetworkProbeCommandStatus = NetworkProbeCommandStatus.Complete Then
                        _monitoredNetworkProbeCommandMessages.Remove(cmd_rec_id)
                    End If
                Next

                ' Entries remaining after the clean-up keep polling alive. Otherwise the timer
                ' waits for the next received message.
                If _monitoredNetworkProbeCommandMessages.Count > 0 Then
                    _monitoringTimer.Start()
                End If

            End Using
            End SyncLock

        End Sub

#Region "Manager Specific"

        ''' <summary>
        ''' Stores the message as a new ProbeCommand row and returns its CmdId. The id is also
        ''' written back onto the message as CommandId, so callers keep it on the message object
        ''' they hold.
        ''' </summary>
        Private Function PushNetworkProbeCommandMessage(ByRef NetworkProbeCommandMessage As INetworkProbeCommandMessage) As Integer
            Dim command As New ProbeCommand() With {
                            .ProbeId = NetworkProbeCommandMessage.ProbeId,
                            .Command = NetworkProbeCommandMessage.NetworkProbeCommand,
                            .Parameters = If(Not String.IsNullOrEmpty(NetworkProbeCommandMessage.Parameters), NetworkProbeCommandMessage.Parameters, String.Empty),
                            .Status = NetworkProbeCommandStatus.WaitingForRetrieval,
                            .FastTalk = NetworkProbeCommandMessage.FastTalk,
                            .Output = If(Not String.IsNullOrEmpty(NetworkProbeCommandMessage.Output), NetworkProbeCommandMessage.Output, String.Empty),
                            .DateUpdated = DateTime.Now()
                        }

            ' Unmonitored commands are recorded as already Complete, with the message's Output
            ' copied as given instead of the empty-string substitute used above.
            If NetworkProbeCommandMessage.IsMonitoredCommand = False Then
                command.Status = NetworkProbeCommandStatus.Complete
                command.Output = NetworkProbeCommandMessage.Output
            End If

            Using uow = _unitOfWorkFactory.CreateUnitOfWork()
                uow.ProbeCommands.Add(command)
                ' CmdId is read only after the commit, so the id returned is the value the
                ' committed entity holds.
                uow.CommitChanges(False)
            End Using

            NetworkProbeCommandMessage.CommandId = command.CmdId

            Return command.CmdId
        End Function

        ''' <summary>
        ''' Uses the same "New Probe" fallback as HandleBasicNetworkProbeCommandMessage.
        ''' </summary>
        Private Function GetProbeName(id As Integer) As String
            Return Helpers.GetName(id, Constants.TargetTypes.Computer, "New Probe")
        End Function

        ''' <summary>
        ''' Resolves the client owning a probe, trying the cache before the database. For example, a
        ''' client id of 0 or a cache miss goes straight to modDBaseHelper.getClientName with "New
        ''' Client" as the default.
        ''' </summary>
        Private Function GetProbeClientName(probeId As Integer) As String
            Dim clientName As String
            Dim clientId As Integer = modDBaseHelper.getClientID(probeId, Nothing)
            ' A client id of 0 skips the cache lookup entirely.
            If clientId = 0 OrElse _cacheRepo Is Nothing Then
                clientName = modDBaseHelper.getClientName(clientId, "New Client")
            Else
                Dim cachedClient As EvvaLin.Models.Client = _cacheRepo.GetByIdCached(Of EvvaLin.Models.Client)(clientId.ToString())
                ' A cached client with an empty name is treated like a miss, so the database name,
                ' or "New Client", is used instead.
                If cachedClient Is Nothing OrElse String.IsNullOrEmpty(cachedClient.Name) Then
                    clientName = modDBaseHelper.getClientName(clientId, "New Client")
                Else
                    clientName = cachedClient.Name
                End If
            End If
            Return clientName
        End Function

#End Region

    End Class
End Namespace
