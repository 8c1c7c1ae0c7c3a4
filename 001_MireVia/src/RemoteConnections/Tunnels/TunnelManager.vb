' Keeps the client-side picture of tunnels and redirectors for a computer list. The constructor
' loads redirector definitions and the tunnel-enabled computer ids from the database and registers
' TunnelsInternalMessageHandler with the messaging service. That handler mirrors tunnel messages
' into ActiveTunnels, keyed by computer id, and raises MessageReceived after each change it makes.
' Tunnel callbacks for finishing and for redirector start or stop are turned into published
' messages of the types the handler reads. The context menu builders combine the cached
' redirectors, cached target flags and permission checks into menu trees. Their commands are
' permission commands fetched on first use, and the shared Tunnels table, keyed by tunnel tag,
' decides which tunnel entries and logging options apply.
Imports MireVia.MessagingService.Interfaces
Imports MireVia.MessagingService.InternalCommands.Tunnel
Imports MireVia.RemoteConnections.Tunnels.Classes
Imports MireVia.RemoteConnections.Tunnels.Controls.ViewModels
Imports MireVia.RemoteConnections.Tunnels.Controls.Views
Imports MireVia.RemoteConnections.Tunnels.Interfaces
Imports MireVia.MessagingService
Imports MireVia.Commands
Imports EvvaLin.Data.Access.Models
Imports MireVia.Classes.ContextMenuHelper.Classes
Imports System.Collections.Concurrent
Imports System.Threading
Imports EvvaLin.Interfaces.Localization
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.WindowService
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces

Namespace RemoteConnections.Tunnels
    ''' <summary>
    ''' The window service is shared by every instance, while redirectors, tunnel-enabled ids and
    ''' active tunnels belong to each instance separately.
    ''' </summary>
    Public Class TunnelManager
        Implements ITunnelManager

#Region "Fields"

        ''' <summary>
        ''' Shared and created with the type, so each constructor registers the tunnel creation
        ''' modal on the same window service instance.
        ''' </summary>
        Private Shared _windowService As IWindowService = New IxbeDor.Services.WindowService.WindowService()

        ''' <summary>
        ''' Lock taken for the whole of TunnelsInternalMessageHandler, so the check-then-add steps
        ''' on ActiveTunnels and the event raised for one message are not interleaved with those of
        ''' another message.
        ''' </summary>
        Private _syncObject As New Object
        Private _messagingService As IMessagingService

        Private _connectionFactory As IEvvaLinConnectionFactory
        Private _connectionSettings As IEvvaLinConnectionSettings

        ''' <summary>
        ''' Filled by GetRedirectors from the redirectors table; rows that fail conversion are left
        ''' out rather than stopping the load.
        ''' </summary>
        Private _redirectors As IList(Of Redirector) = New List(Of Redirector)()

        ''' <summary>
        ''' Keyed by computer id, so at most one tunnel view model exists per computer; entries are
        ''' added on opening or opened messages and removed on closed messages.
        ''' </summary>
        Private _activeTunnels As New ConcurrentDictionary(Of Integer, TunnelContextMenuItemViewModel)()

        ''' <summary>
        ''' Computer ids whose flags column has the tested bit set; rebuilt by
        ''' SetTunnelEnabledCommputers, which also runs each time a computer's redirector menu is
        ''' built.
        ''' </summary>
        Private _tunnelEnabledComputers As IList(Of Integer) = New List(Of Integer)()

        Private _localizationService As ILocalizationService = Localization.LocalizationService.Instance

        ''' <summary>
        ''' Each backing command field stays Nothing until its property is first read, then holds
        ''' the command CommandHelpers returned for the matching guid.
        ''' </summary>
        Private _backingRunRedirectorCommand As IPermissionCommand
        Private _backingCopyTunnelStatusCommand As IPermissionCommand
        Private _backingShowTunnelStatusCommand As IPermissionCommand
        Private _backingPingRequestCommand As IPermissionCommand
        Private _backingStartBandwithTestCommand As IPermissionCommand
        Private _backingCloseTunnelCommand As IPermissionCommand
        Private _backingShowLoggedInUsersCommand As IPermissionCommand
        Private _backingDisableTunnelLoggingCommand As IPermissionCommand
        Private _backingEnableTunnelLoggingCommand As IPermissionCommand
        Private _backingEnableVerboseTunnelLoggingCommand As IPermissionCommand

#End Region ' #Fields

#Region "Constructor"

        ''' <summary>
        ''' Constructor
        ''' </summary>
        Public Sub New(connectionFactory As IEvvaLinConnectionFactory, connectionSettings As IEvvaLinConnectionSettings)
            ' Both arguments are required because the database loads at the end of this
            ' constructor open connections through them.
            If connectionFactory Is Nothing Then
                Throw New ArgumentNullException("connectionFactory")
            End If

            If connectionSettings Is Nothing Then
                Throw New ArgumentNullException("connectionSettings")
            End If

            ' These must be assigned before GetRedirectors and SetTunnelEnabledCommputers run
            ' below, since both read them through the ConnectionFactory and ConnectionSettings
            ' properties.
            _connectionFactory = connectionFactory
            _connectionSettings = connectionSettings
            _messagingService = MessagingService.MessagingService.Instance

            ' Register the Tunnel Creation Modal for use with WindowService:
            WindowService.RegisterType(Of TunnelCreationModalViewModel, TunnelCreationModal)()

            ' Register to receive tunnel messages:
            _messagingService.Register(Of TunnelInternalCommandMessageBase)(Me, Nothing, AddressOf TunnelsInternalMessageHandler)

            ' Get the redirectors:
            GetRedirectors()

            ' Get the cached list of computers that are enabled for tunneling:
            SetTunnelEnabledCommputers()
        End Sub

#End Region ' #Constructor

#Region "Properties"

        ''' <summary>
        ''' Gets the connection factory to use when creating a new connection.
        ''' </summary>
        Private ReadOnly Property ConnectionFactory As IEvvaLinConnectionFactory Implements ITunnelManager.ConnectionFactory
            Get
                Return _connectionFactory
            End Get
        End Property

        ''' <summary>
        ''' Contains the connection settings to use when creating a new connection.
        ''' </summary>
        Private ReadOnly Property ConnectionSettings As IEvvaLinConnectionSettings Implements ITunnelManager.ConnectionSettings
            Get
                Return _connectionSettings
            End Get
        End Property

        ''' <summary>
        ''' Gets the list of redirectors:
        ''' </summary>
        Public ReadOnly Property Redirectors As IList(Of Redirector) Implements ITunnelManager.Redirectors
            Get
                Return _redirectors
            End Get
        End Property

        ''' <summary>
        ''' Gets the table that contains the currently active tunnels.
        ''' </summary>
        Public ReadOnly Property Tunnels As Hashtable Implements ITunnelManager.Tunnels
            Get
                ' Exposes the module-level table rather than instance state, so every manager sees
                ' the same tunnels; the handlers look entries up by tags built with
                ' TunnelTools.GetTunnelTag.
                Return modTunnels.Tunnels
            End Get
        End Property

        ''' <summary>
        ''' Contains a dictionary of tunnels that are open.
        ''' </summary>
        Public ReadOnly Property ActiveTunnels As ConcurrentDictionary(Of Integer, TunnelContextMenuItemViewModel) Implements ITunnelManager.ActiveTunnels
            Get
                Return _activeTunnels
            End Get
        End Property

        ''' <summary>
        ''' The list of clients that are enabled for tunneling.
        ''' </summary>
        Public ReadOnly Property TunnelEnabledComputers As IList(Of Integer) Implements ITunnelManager.TunnelEnabledComputers
            Get
                Return _tunnelEnabledComputers
            End Get
        End Property

        ''' <summary>
        ''' The localization service to use when serving up strings.
        ''' </summary>
        Private ReadOnly Property LocalizationService As ILocalizationService
            Get
                Return _localizationService
            End Get
        End Property

        ''' <summary>
        ''' Represents the window service.
        ''' </summary>
        Public Shared ReadOnly Property WindowService As IWindowService
            Get
                Return _windowService
            End Get
        End Property

        ''' <summary>
        ''' Command for running a redirector.
        ''' </summary>
        Public ReadOnly Property BackingRunRedirectorCommand As IPermissionCommand
            Get
                ' Fetched on the first read and cached in the field; every Backing command
                ' property below follows the same pattern with its own guid.
                If _backingRunRedirectorCommand Is Nothing Then
                    _backingRunRedirectorCommand = CommandHelpers.GetPermissionCommand(Constants.RunRedirectorCommandGuid)
                End If

                Return _backingRunRedirectorCommand
            End Get
        End Property

        ''' <summary>
        ''' Command for copying the tunnel status.
        ''' </summary>
        Public ReadOnly Property BackingCopyTunnelCommand As IPermissionCommand
            Get
                If _backingCopyTunnelStatusCommand Is Nothing Then
                    _backingCopyTunnelStatusCommand = CommandHelpers.GetPermissionCommand(Constants.CopyTunnelStatusCommandGuid)
                End If

                Return _backingCopyTunnelStatusCommand
            End Get
        End Property

        ''' <summary>
        ''' Command for showing the tunnel status.
        ''' </summary>
        Public ReadOnly Property BackingShowTunnelStatusCommand As IPermissionCommand
            Get
                If _backingShowTunnelStatusCommand Is Nothing Then
                    _backingShowTunnelStatusCommand = CommandHelpers.GetPermissionCommand(Constants.ShowTunnelStatusCommandGuid)
                End If

                Return _backingShowTunnelStatusCommand
            End Get
        End Property

        ''' <summary>
        ''' Command for pinging the tunnel.
        ''' </summary>
        Public ReadOnly Property BackingPingRequestCommand As IPermissionCommand
            Get
                If _backingPingRequestCommand Is Nothing Then
                    _backingPingRequestCommand = CommandHelpers.GetPermissionCommand(Constants.PingRequestCommandGuid)
                End If

                Return _backingPingRequestCommand
            End Get
        End Property

        ''' <summary>
        ''' Command for testing the bandwidth of the tunnel.
        ''' </summary>
        Public ReadOnly Property BackingStartBandwidthTestCommand As IPermissionCommand
            Get
                If _backingStartBandwithTestCommand Is Nothing Then
                    _backingStartBandwithTestCommand = CommandHelpers.GetPermissionCommand(Constants.StartBandwidthTestCommandGuid)
                End If

                Return _backingStartBandwithTestCommand
            End Get
        End Property

        ''' <summary>
        ''' Command for closing the tunnel.
        ''' </summary>
        Public ReadOnly Property BackingCloseTunnelCommand As IPermissionCommand
            Get
                If _backingCloseTunnelCommand Is Nothing Then
                    _backingCloseTunnelCommand = CommandHelpers.GetPermissionCommand(Constants.CloseTunnelCommandGuid)
                End If

                Return _backingCloseTunnelCommand
            End Get
        End Property

        ''' <summary>
        ''' Command for showing logged in users.
        ''' </summary>
        Public ReadOnly Property BackingShowLoggedInUsersCommand As IPermissionCommand
            Get
                If _backingShowLoggedInUsersCommand Is Nothing Then
                    _backingShowLoggedInUsersCommand = CommandHelpers.GetPermissionCommand(Constants.ShowLoggedInUsersCommandGuid)
                End If

                Return _backingShowLoggedInUsersCommand
            End Get
        End Property

        ''' <summary>
        ''' Command for disabling tunnel logging.
        ''' </summary>
        Public ReadOnly Property BackingDisableTunnelLoggingCommand As IPermissionCommand
            Get
                If _backingDisableTunnelLoggingCommand Is Nothing Then
                    _backingDisableTunnelLoggingCommand = CommandHelpers.GetPermissionCommand(Constants.DisableTunnelLoggingCommandGuid)
                End If

                Return _backingDisableTunnelLoggingCommand
            End Get
        End Property

        ''' <summary>
        ''' Command for enabling tunnel logging.
        ''' </summary>
        Public ReadOnly Property BackingEnableTunnelLoggingCommand As IPermissionCommand
            Get
                If _backingEnableTunnelLoggingCommand Is Nothing Then
                    _backingEnableTunnelLoggingCommand = CommandHelpers.GetPermissionCommand(Constants.EnableTunnelLoggingCommandGuid)
                End If

                Return _backingEnableTunnelLoggingCommand
            End Get
        End Property

        ''' <summary>
        ''' Command for enabling verbose tunnel logging.
        ''' </summary>
        Public ReadOnly Property BackingEnableVerboseTunnelLoggingCommand As IPermissionCommand
            Get
                If _backingEnableVerboseTunnelLoggingCommand Is Nothing Then
                    _backingEnableVerboseTunnelLoggingCommand = CommandHelpers.GetPermissionCommand(Constants.EnableVerboseTunnelLoggingCommandGuid)
                End If

                Return _backingEnableVerboseTunnelLoggingCommand
            End Get
        End Property

#End Region ' #Properties

#Region "Events"

        ''' <summary>
        ''' Raised from inside the SyncLock in TunnelsInternalMessageHandler, so subscribers run
        ''' synchronously on the handler's thread while the lock is held.
        ''' </summary>
        Public Event MessageReceived As EventHandler(Of MessageReceivedEventArgs) Implements ITunnelManager.MessageReceived

#End Region ' #Events

#Region "Methods"

        ''' <summary>
        ''' Handles every tunnel message under _syncObject and dispatches on InternalCommandId,
        ''' using the message's ComputerId as the key into ActiveTunnels. The closed and redirector
        ''' cases ignore ids with no entry and raise no event, and each change that is made is
        ''' followed by a MessageReceived event.
        ''' </summary>
        Public Sub TunnelsInternalMessageHandler(message As TunnelInternalCommandMessageBase) Implements ITunnelManager.TunnelsInternalMessageHandler
            SyncLock _syncObject
                Dim id As Integer = message.ComputerId
                Dim computerName As String = message.ComputerName

                Select Case message.InternalCommandId
                    Case InternalCommandIDs.TunnelOpening
                        ' When the tag is not in Tunnels, an entry is created only for an id not
                        ' yet tracked, and an existing entry is left as it is with no event. When
                        ' the tag is present, the entry is created if needed, and either way it is
                        ' set to Opening and an event is raised.
                        Dim tag As String = TunnelTools.GetTunnelTag(TunnelID, objConfig.Username, computerName, id)
                        If Not modTunnels.Tunnels.ContainsKey(tag) Then
                            If Not ActiveTunnels.ContainsKey(id) Then
                                ' Add the client connection to the table
                                Dim tunnelItem As New TunnelContextMenuItemViewModel(objConfig.Username, id, computerName)
                                ' The update function returns the same new item, so if another
                                ' insert for this id lands first, it is overwritten by this item
                                ' rather than kept.
                                ActiveTunnels.AddOrUpdate(id, tunnelItem, Function(i, t) tunnelItem)

                                ' Set the initial state to open:
                                ActiveTunnels(id).TunnelState = TunnelState.Opening

                                ' Notify listener that a new tunnel has been started:
                                RaiseEvent MessageReceived(Me, New MessageReceivedEventArgs(id, MessageReceivedEventArgs.MessageActionType.TunnelOpening))
                            End If
                        Else
                            If Not ActiveTunnels.ContainsKey(id) Then
                                ' Add the client connection to the table
                                Dim tunnelItem As New TunnelContextMenuItemViewModel(objConfig.Username, id, computerName)
                                ActiveTunnels.AddOrUpdate(id, tunnelItem, Function(i, t) tunnelItem)

                                ' Set the initial state to open:
                                ActiveTunnels(id).TunnelState = TunnelState.Opening

                                ' Notify listener that a new tunnel has been started:
                                RaiseEvent MessageReceived(Me, New MessageReceivedEventArgs(id, MessageReceivedEventArgs.MessageActionType.TunnelOpening))
                            Else
                                ' Set the initial state to open:
                                ActiveTunnels(id).TunnelState = TunnelState.Opening

                                ' Notify listener that a new tunnel has been started:
                                RaiseEvent MessageReceived(Me, New MessageReceivedEventArgs(id, MessageReceivedEventArgs.MessageActionType.TunnelOpening))
                            End If
                        End If
                    Case InternalCommandIDs.TunnelOpened
                        ' Opened messages take effect only when the tunnel tag is already in
                        ' Tunnels; otherwise the message is dropped and no event is raised.
                        Dim tag As String = TunnelTools.GetTunnelTag(TunnelID, objConfig.Username, computerName, id)
                        If modTunnels.Tunnels.ContainsKey(tag) Then
                            If Not ActiveTunnels.ContainsKey(id) Then
                                ' Add the client connection to the table
                                Dim tunnelItem As New TunnelContextMenuItemViewModel(objConfig.Username, id, computerName)
                                ActiveTunnels.AddOrUpdate(id, tunnelItem, Function(i, t) tunnelItem)

                                ' The tunnel is now open, so let's set that state:
                                ActiveTunnels(id).TunnelState = TunnelState.Open

                                ' Make the initial call to update the packet counters on the tunnel:
                                ActiveTunnels(id).UpdateDataPoints()

                                ' The event follows the Open state and the first counter update,
                                ' so listeners read final values for the new tunnel.
                                RaiseEvent MessageReceived(Me, New MessageReceivedEventArgs(id, MessageReceivedEventArgs.MessageActionType.TunnelOpened))
                            Else
                                ' The tunnel is now open, so let's set that state:
                                ActiveTunnels(id).TunnelState = TunnelState.Open

                                ' Make the initial call to update the packet counters on the tunnel:
                                ActiveTunnels(id).UpdateDataPoints()

                                RaiseEvent MessageReceived(Me, New MessageReceivedEventArgs(id, MessageReceivedEventArgs.MessageActionType.TunnelOpened))
                            End If
                        End If
                    ' Closed is set on the view model before it is removed, so any menu or view
                    ' still holding the item sees the Closed state. Ids that are not tracked are
                    ' ignored without an event.
                    Case InternalCommandIDs.TunnelClosed
                        ' Remove the client connection from the table
                        If ActiveTunnels.ContainsKey(id) Then
                            ' Tunnel is closed, so let's set the state as such:
                            ActiveTunnels(id).TunnelState = TunnelState.Closed

                            Dim removedItem As TunnelContextMenuItemViewModel = Nothing
                            ' The TryRemove result is not checked; the closed event is raised
                            ' whether or not this call did the removal.
                            ActiveTunnels.TryRemove(id, removedItem)

                            ' Notify the listener that the tunnel has been closed:
                            RaiseEvent MessageReceived(Me, New MessageReceivedEventArgs(id, MessageReceivedEventArgs.MessageActionType.TunnelClosed))
                        End If
                    Case InternalCommandIDs.RedirectorStarted
                        ' The DirectCast requires a StartRedirectorMessage, and any other type
                        ' arriving with this command id throws InvalidCastException out of the
                        ' handler. Names are appended without a duplicate check, so two starts
                        ' with one name leave two entries.
                        If ActiveTunnels.ContainsKey(id) Then
                            ' Add the redirector to the item
                            Dim rdr As StartRedirectorMessage = DirectCast(message, StartRedirectorMessage)
                            ActiveTunnels(id).ActiveRedirectors.Add(New Redirector() With {
                            .Name = rdr.RedirectorName
                        })

                            ' The redirector is now open, so let's set that state:
                            ActiveTunnels(id).TunnelState = TunnelState.Open

                            ' Notify a listener that a redirector has been started
                            RaiseEvent MessageReceived(Me, New MessageReceivedEventArgs(id, MessageReceivedEventArgs.MessageActionType.RedirectorStarted))
                        End If
                    Case InternalCommandIDs.RedirectorStopped
                        If ActiveTunnels.ContainsKey(id) Then
                            ' Remove the redirector from the item
                            Dim rdr = DirectCast(message, StopRedirectorMessage)
                            ' Only the first redirector with a matching name is removed, so each
                            ' stop undoes one start. RedirectorClosed is raised even when no name
                            ' matched.
                            Dim alreadyExists = ActiveTunnels(id).ActiveRedirectors.FirstOrDefault(Function(r) r.Name = rdr.RedirectorName)
                            If alreadyExists IsNot Nothing Then
                                ActiveTunnels(id).ActiveRedirectors.Remove(alreadyExists)
                            End If

                            ' Notify a listener that a redirector stopped
                            RaiseEvent MessageReceived(Me, New MessageReceivedEventArgs(id, MessageReceivedEventArgs.MessageActionType.RedirectorClosed))
                        End If
                End Select
            End SyncLock
        End Sub

        ''' <summary>
        ''' Called when a tunnel ends. It logs the outcome, drops the tunnel from Tunnels, closes it
        ''' in the background, shows a dialog for known timeout and stall errors, and finally
        ''' publishes a CloseTunnelMessage for the computer.
        ''' </summary>
        Public Sub TunnelFinishedHandler(ByVal sender As clsTunnel, ByVal errorCode As Integer, ByVal errorText As String) Implements ITunnelManager.TunnelFinishedHandler
            Try
                Dim objTunnel As clsTunnel = sender
                ' CR and LF in the status text become spaces so the log entry stays on one line.
                LogEvent("Tunnel Finished EText:" & errorText & " Speed:" & objTunnel.Bandwidth & " " & objTunnel.TunnelStatus.Replace(vbCr, " ").Replace(vbLf, " "))

                '------------------------------------------
                'Move through any closing procedure here
                '------------------------------------------
                Tunnels.Remove(objTunnel.Name)
                Try
                    ' Close runs on a thread-pool thread so this handler does not wait for it; the
                    ' tunnel has already left Tunnels by then. A failure to queue is swallowed so
                    ' the dialogs and the close message still follow.
                    ThreadPool.QueueUserWorkItem(AddressOf objTunnel.Close)
                Catch
                    'Nothing intentional here, just keep things moving
                End Try
                Dim message As String = ""
                Try
                    ' The three timeout texts and the stall text are matched by exact string
                    ' comparison; any other error text, including an empty one, shows no dialog.
                    If errorText = "Stopped but not started" OrElse errorText = "Connection mediation timed out." OrElse errorText =
                        "Connection test failed and data was not received." Then
                        message = $"Tunnel connecting through computer '{sender.ComputerName}' ({sender.ComputerID}) is being closed due to the connection not occuring in the set timeout limit."
                        WindowService.ShowDialog(String.Format(message, sender.ComputerName, sender.ComputerID), "Tunnel Failed", DialogButtons.Ok)
                    ElseIf errorText = "Connection stalled and the keep alive was not received in time." Then
                        message = "Tunnel stalled and disconnected, please try again."
                        WindowService.ShowDialog(message, "Tunnel Failed", DialogButtons.Ok)
                    End If
                Catch ex As InvalidOperationException
                    ' If the dialog call throws InvalidOperationException, the message already set
                    ' above is shown again through the WPF application's dispatcher, which runs it
                    ' on the UI thread.
                    System.Windows.Application.Current.Dispatcher.Invoke(Sub() g_WindowService.ShowDialog(message, "Tunnel Failed", DialogButtons.Ok))
                Catch ex As Exception
                    LogEvent("Tunnel Message Error:" & ex.Message)
                End Try

                ' Published after every finish, whether or not a dialog appeared; the tag carries
                ' the computer id, so computer 42 gives "computerid=42".
                Dim closeTunnelMessage = New CloseTunnelMessage(objTunnel.ComputerID, objTunnel.ComputerName)
                closeTunnelMessage.Tags.Add("computerid=" & objTunnel.ComputerID)
                MessagingService.MessagingService.Instance.Publish(closeTunnelMessage)
            Catch ex As Exception
                ' A failure before the publish, such as a null sender, is only logged, and in that
                ' case no close message goes out.
                LogEvent("Tunnel Finished Error:" & ex.Message)
            End Try
        End Sub

        Public Sub TunnelStartedHandler(ByVal sender As clsTunnel) Implements ITunnelManager.TunnelStartedHandler

        End Sub

        ''' <summary>
        ''' Turns the tunnel's redirector callback into a StartRedirectorMessage carrying the
        ''' computer and the redirector's mName, which is the type the RedirectorStarted case of
        ''' TunnelsInternalMessageHandler casts to.
        ''' </summary>
        Public Sub RedirectorStartedHandler(ByVal sender As clsTunnel, ByVal redirector As RemoteConnections.Redirectors.Classes.Redirector) Implements ITunnelManager.RedirectorStartedHandler
            Dim message As New StartRedirectorMessage(sender.ComputerID, sender.ComputerName, redirector.mName)
            _messagingService.Publish(message)
        End Sub

        ''' <summary>
        ''' Counterpart of RedirectorStartedHandler; it publishes the StopRedirectorMessage that the
        ''' RedirectorStopped case matches by redirector name.
        ''' </summary>
        Public Sub RedirectorStoppedHandler(ByVal sender As clsTunnel, ByVal redirector As RemoteConnections.Redirectors.Classes.Redirector) Implements ITunnelManager.RedirectorStoppedHandler
            Dim message As New StopRedirectorMessage(sender.ComputerID, sender.ComputerName, redirector.mName)
            _messagingService.Publish(message)
        End Sub

        ''' <summary>
        ''' Checks to see if a computer has redirector permissions.
        ''' </summary>
        Public Function ComputerHasRedirectorPermission(ByVal computerId As Integer) As Boolean Implements ITunnelManager.ComputerHasRedirectorPermission
            ' Redirector permission here is the Remote computer permission, the same check the
            ' menu builder applies to non-basic redirectors.
            Return g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Remote, computerId)
        End Function

        ''' <summary>
        ''' Checks to see if tunnels are enabled.
        ''' </summary>
        Public Function TunnelsEnabled() As Boolean Implements ITunnelManager.TunnelsEnabled
            ' DISABLETUNNELS defaults to "False", so tunnels count as enabled when the setting is
            ' absent. Convert.ToBoolean accepts "True" or "False" in any case and throws
            ' FormatException on other text, which reaches the caller.
            Return Not Convert.ToBoolean(objConfig.Prop("DISABLETUNNELS", "False"))
        End Function

        ''' <summary>
        ''' Sets the cached list of computers with the UseTunnel flag enabled.
        ''' </summary>
        Public Sub SetTunnelEnabledCommputers() Implements ITunnelManager.SetTunnelEnabledCommputers
            ' 16384 is bit 14, and the bitwise test keeps a computer when that bit is set,
            ' whatever its other bits are. For example, flags 16385 passes and 16383 does not.
            Dim query As String = "SELECT `computerid` FROM `computers` WHERE `flags` & 16384 = 16384"

            ' Execute query and gather computer ids into collection
            Using connection As IEvvaLinConnection = ConnectionFactory.CreateConnection(ConnectionSettings)
                ' The query has no parameters, so Nothing is passed for them.
                Using resultSet As DataSet = connection.ExecuteQuery(CreateParameterizedQuery(query, Nothing))

                    ' Continue if we got a result set with at least one result.
                    If Not IsDataSetEmpty(resultSet) Then
                        ' The list is cleared and refilled in place, so a reference obtained
                        ' earlier from TunnelEnabledComputers sees the new ids; a new list is
                        ' created only when the field is Nothing.
                        If _tunnelEnabledComputers IsNot Nothing Then
                            _tunnelEnabledComputers.Clear()
                        Else
                            _tunnelEnabledComputers = New List(Of Integer)()
                        End If

                        For Each dr As DataRow In resultSet.Tables(0).Rows
                            Try
                                ' A row whose value is DBNull or cannot be converted is logged and
                                ' skipped, while the remaining ids are still added.
                                _tunnelEnabledComputers.Add(Convert.ToInt32(dr("ComputerId")))
                            Catch ex As Exception
                                LogEvent("Tunnel Manager encountered an error while attempting to retrieve computerIds for computers that support tunnels. Ex.Message: " & ex.Message)
                            End Try
                        Next
                    ElseIf _tunnelEnabledComputers IsNot Nothing Then
                        ' An empty result empties the cache, so computers whose flag was cleared
                        ' stop counting as tunnel-enabled.
                        _tunnelEnabledComputers.Clear()
                    End If
                End Using
            End Using
        End Sub

        ''' <summary>
        ''' Gets the list of redirectors:
        ''' </summary>
        Private Sub GetRedirectors() Implements ITunnelManager.GetRedirectors
            ' Rows are ordered by Group and then Name, both descending.
            ' BuildRedirectorsContextMenuItems re-sorts them ascending, so this order only shows
            ' in the Redirectors list itself.
            Dim query As String = "select " & "`RedirectorID`," & "UseProbe, " & "`Name`, " & "`Group`, " & "`Console`, " & "`Computer`, " & "`Device`, " & "`Probe`, " & "`Mac`, " & "`Unix`, " & "`Mobile`," & "`Basic`" & " from redirectors order by redirectors.Group DESC,redirectors.Name DESC;"

            ' Execute query and gather redirectors into collection
            Using connection As IEvvaLinConnection = ConnectionFactory.CreateConnection(ConnectionSettings)
                ' A missing data set, no table or no rows leave Redirectors unchanged. Rows are
                ' appended to whatever the list already holds, and the constructor calls this
                ' once, on the empty list.
                Using resultSet As DataSet = connection.ExecuteQuery(CreateParameterizedQuery(query, Nothing))

                    ' Continue if we got a result set with at least one result.
                    If resultSet IsNot Nothing AndAlso resultSet.Tables.Count > 0 AndAlso resultSet.Tables(0).Rows.Count > 0 Then
                        For Each dr As DataRow In resultSet.Tables(0).Rows
                            Try
                                Dim rdr = New Redirector()
                                rdr.RedirectorID = Convert.ToInt32(dr("RedirectorID"))
                                rdr.UseProbe = Convert.ToInt32(dr("UseProbe"))
                                rdr.Name = Convert.ToString(dr("Name"))
                                rdr.Group = Convert.ToString(dr("Group"))
                                ' Convert.ToSByte throws OverflowException outside -128 to 127 and
                                ' InvalidCastException for DBNull. Either one drops the whole row
                                ' through the catch below, so that redirector appears in no menu.
                                rdr.Console = Convert.ToSByte(dr("Console"))
                                rdr.Computer = Convert.ToSByte(dr("Computer"))
                                rdr.Device = Convert.ToSByte(dr("Device"))
                                rdr.Probe = Convert.ToSByte(dr("Probe"))
                                rdr.Mac = Convert.ToSByte(dr("Mac"))
                                rdr.Unix = Convert.ToSByte(dr("Unix"))
                                rdr.Mobile = Convert.ToSByte(dr("Mobile"))
                                rdr.Basic = Convert.ToSByte(dr("Basic"))
                                ' The redirector is added only after every column has converted,
                                ' so a partly filled redirector never enters the list.
                                _redirectors.Add(rdr)
                            Catch ex As Exception
                                LogEvent("Tunnel Manager encountered an error while attempting to retrieve a redirector item. Ex.Message: " & ex.Message)
                            End Try
                        Next
                    End If
                End Using
            End Using
        End Sub

        ''' <summary>
        ''' Builds the redirectors contextmenuitems.
        ''' </summary>
        Public Function BuildRedirectorsContextMenuItems(targetType As ManagedTargetType, targetId As Integer) As IEnumerable(Of IContextMenuItem) Implements ITunnelManager.BuildRedirectorsContextMenuItems
            ' Builds the redirector part of a target's menu. The logged-in-users entry is always
            ' first, and the separator follows only when Redirectors is not empty. Only computer
            ' targets with Commands access and client Properties access get redirector entries.
            Dim targetHasProbe As Boolean = False
            Dim targetIsMac = False
            Dim targetIsUnix = False

            ' Each target flag comes from a cached id list, and a missing list counts as the
            ' target not being in it.
            If objCache.ProbePCs IsNot Nothing AndAlso objCache.ProbePCs.Contains(targetId) Then targetHasProbe = True
            If objCache.MACs IsNot Nothing AndAlso objCache.MACs.Contains(targetId) Then targetIsMac = True
            If objCache.Unix IsNot Nothing AndAlso objCache.Unix.Contains(targetId) Then targetIsUnix = True

            Dim menuItems As IList(Of IContextMenuItem) = New List(Of IContextMenuItem)()

            menuItems.Add(New ContextMenuItem(LocalizationService.GetString("ContextMenu", "ShowLoggedInUsers", True), BackingShowLoggedInUsersCommand, targetId, False, IContextMenuItem.SubItemSelectionMode.None))

            ' If we dont' have redirectors to add, then don't make the menu:
            If Redirectors Is Nothing OrElse Redirectors.Count = 0 Then Return menuItems

            ' Add the seperator:
            menuItems.Add(New ContextMenuSeparator())

            ' Any other target type returns only the logged-in-users entry and the separator.
            If targetType = ManagedTargetType.Computer Then
                ' Don't even try if user doesn't have correct permission:
                If Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Commands, targetId) OrElse Not g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.Properties, getClientID(targetId, Nothing)) Then
                    ' Without Commands access to the computer or Properties access to its client,
                    ' the menu ends after the separator.
                    Return menuItems
                End If

                ' Refresh the cached list of computers that are enabled for tunneling:
                SetTunnelEnabledCommputers()
                ' Sorting ascending by Group and then Name puts ungrouped redirectors, with an
                ' empty Group, first and keeps each group's children in name order. Each group's
                ' parent is appended when its first visible child appears.
                For Each thisDefinedRedirector In Redirectors.OrderBy(Function(grouping) grouping.Group).ThenBy(Function(alphabetize) alphabetize.Name)
                    Dim childItem As IContextMenuItem = Nothing

                    ' Build the redirector item for the normal condition:
                    ' The target is neither a Mac nor a Unix computer.
                    If Not targetIsMac AndAlso Not targetIsUnix Then
                        ' If the redirector can be used on a computer or through a probe:
                        If thisDefinedRedirector.Computer = 1 OrElse thisDefinedRedirector.Probe = 1 OrElse thisDefinedRedirector.UseProbe = 1 Then
                            ' The redirector requires a probe, but the target doesn't have one:
                            If thisDefinedRedirector.Probe = 1 AndAlso Not targetHasProbe Then Continue For

                            ' The redirector is not basic, and the target is not enabled for tunneling or may not be accessed remotely.
                            If thisDefinedRedirector.Basic = 0 AndAlso (Not TunnelEnabledComputers.Contains(targetId) OrElse Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Remote, targetId)) Then Continue For

                            ' For example, a redirector with Computer = 1, Probe = 0 and Basic =
                            ' 0, on a target that is neither Mac nor Unix, gets an item only if
                            ' the target is in TunnelEnabledComputers and Remote access is
                            ' granted. With Basic = 1 those two checks are skipped, and a Probe =
                            ' 1 redirector is always skipped for a target outside the probe cache.
                            childItem = New ContextMenuItem(thisDefinedRedirector.Name, BackingRunRedirectorCommand, New RedirectorRunInfo(targetType, targetId, thisDefinedRedirector.RedirectorID), False, IContextMenuItem.SubItemSelectionMode.None)
                        End If
                    Else
                        ' The target computer has a MAC driver:
                        If targetIsMac AndAlso thisDefinedRedirector.Mac = 1 Then
                            ' For Mac or Unix targets only the Mac or Unix flag counts, and
                            ' Computer, Probe, Basic and the tunnel-enabled list are not checked.
                            ' A target in both caches gets a redirector when either flag is 1.
                            childItem = New ContextMenuItem(thisDefinedRedirector.Name, BackingRunRedirectorCommand, New RedirectorRunInfo(targetType, targetId, thisDefinedRedirector.RedirectorID), False, IContextMenuItem.SubItemSelectionMode.None)
                        ElseIf targetIsUnix AndAlso thisDefinedRedirector.Unix = 1 Then
                            childItem = New ContextMenuItem(thisDefinedRedirector.Name, BackingRunRedirectorCommand, New RedirectorRunInfo(targetType, targetId, thisDefinedRedirector.RedirectorID), False, IContextMenuItem.SubItemSelectionMode.None)
                        End If
                    End If

                    ' The parent lookup runs only for a non-empty Group. It compares the Group
                    ' with the Header of the top-level items already in menuItems, so a group
                    ' parent created for an earlier redirector is reused.
                    Dim parentItem As IContextMenuItem = Nothing

                    ' This item doesn't have a configured group, so ensure we aren't searching for one yet:
                    If Not thisDefinedRedirector.Group = "" Then
                        ' The redirector is supposed to belong to a group, so let's look for any existing group that matches the redirector group:
                        Dim maybeGroupItem As IContextMenuItem = menuItems.Where(Function(g) g.Header = thisDefinedRedirector.Group).FirstOrDefault()
                        If maybeGroupItem Is Nothing Then
                            ' There is no existing menu item in the list.
                            ' Create the new parent item:
                            parentItem = New ContextMenuItem(thisDefinedRedirector.Group, Nothing, Nothing, False, IContextMenuItem.SubItemSelectionMode.None)
                        Else
                            ' There already is an existing menu item.
                            parentItem = maybeGroupItem
                        End If
                    End If

                    ' A new parent enters the menu only once it has a child, so a group whose
                    ' redirectors were all filtered out leaves no empty entry. A reused parent is
                    ' already listed, and Contains stops it from being added twice.
                    If parentItem IsNot Nothing Then
                        ' Add the child item to the parent:
                        If childItem IsNot Nothing Then
                            parentItem.Children.Add(childItem, False)

                            ' Ensure that the parent isn't already in the menu:
                            If Not menuItems.Contains(parentItem) Then
                                ' Add the parent item:
                                menuItems.Add(parentItem)
                            End If
                        End If
                    ElseIf childItem IsNot Nothing Then
                        ' This item has no parent, so add it:
                        menuItems.Add(childItem)
                    End If
                Next
            End If

            ' For computers, ungrouped items and group parents keep the order in which each first
            ' got a visible child.
            Return menuItems
        End Function

        ''' <summary>
        ''' Builds the menu for a computer whose tunnel is up: a separator, submenus for status,
        ''' bandwidth test, ping and logging, and a close entry. Every command gets the tunnel tag
        ''' as its parameter, and other target types get an empty list.
        ''' </summary>
        Public Function BuildConnectedTunnelContextMenuItems(targetType As ManagedTargetType, targetId As Integer, targetName As String) As IEnumerable(Of IContextMenuItem) Implements ITunnelManager.BuildConnectedTunnelContextMenuItems
            Dim menuItems As IList(Of IContextMenuItem) = New List(Of IContextMenuItem)()

            ' The tag is built from the same inputs as in TunnelsInternalMessageHandler, so it
            ' matches the key in Tunnels only when targetName equals the computer name carried in
            ' the tunnel messages.
            If targetType = ManagedTargetType.Computer Then
                ' Get the hash:
                Dim tag As String = TunnelTools.GetTunnelTag(TunnelID, objConfig.Username, targetName, targetId)

                ' Build the items:
                Dim showTunnelStatusItem As IContextMenuItem = New ContextMenuItem(LocalizationService.GetString("ContextMenu", "ShowTunnelStatus", True), BackingShowTunnelStatusCommand, tag, False, IContextMenuItem.SubItemSelectionMode.None)
                Dim copyShowTunnelStatusItem As IContextMenuItem = New ContextMenuItem(LocalizationService.GetString("ContextMenu", "CopyTunnelStatus", True), BackingCopyTunnelCommand, tag, False, IContextMenuItem.SubItemSelectionMode.None)
                Dim startBandwidthTestItem As IContextMenuItem = New ContextMenuItem(LocalizationService.GetString("ContextMenu", "StartBandwidthTest", True), BackingStartBandwidthTestCommand, tag, False, IContextMenuItem.SubItemSelectionMode.None)
                Dim sendPingRequestItem As IContextMenuItem = New ContextMenuItem(LocalizationService.GetString("ContextMenu", "SendPingRequest", True), BackingPingRequestCommand, tag, False, IContextMenuItem.SubItemSelectionMode.None)
                Dim disableLoggingItem As IContextMenuItem = New ContextMenuItem(LocalizationService.GetString("ContextMenu", "DisableLogging", True), BackingDisableTunnelLoggingCommand, tag, False, IContextMenuItem.SubItemSelectionMode.None)
                Dim enableLoggingItem As IContextMenuItem = New ContextMenuItem(LocalizationService.GetString("ContextMenu", "EnableLogging", True), BackingEnableTunnelLoggingCommand, tag, False, IContextMenuItem.SubItemSelectionMode.None)
                Dim enableVerboseLoggingItem As IContextMenuItem = New ContextMenuItem(LocalizationService.GetString("ContextMenu", "EnableVerboseLogging", True), BackingEnableVerboseTunnelLoggingCommand, tag, False, IContextMenuItem.SubItemSelectionMode.None)
                Dim closeTunnelItem As IContextMenuItem = New ContextMenuItem(LocalizationService.GetString("ContextMenu", "CloseTunnel", True), BackingCloseTunnelCommand, tag, False, IContextMenuItem.SubItemSelectionMode.None)

                ' Create the menuitems:
                Dim bandwidthTestParent As IContextMenuItem = New ContextMenuItem(LocalizationService.GetString("ContextMenu", "BandwidthTest", True), Nothing, Nothing, False, IContextMenuItem.SubItemSelectionMode.None)
                bandwidthTestParent.Children.Add(startBandwidthTestItem, False)
                Dim pingRequestParent As IContextMenuItem = New ContextMenuItem(LocalizationService.GetString("ContextMenu", "PingRequest", True), Nothing, Nothing, False, IContextMenuItem.SubItemSelectionMode.None)
                pingRequestParent.Children.Add(sendPingRequestItem, False)
                Dim tunnelStatusParent As IContextMenuItem = New ContextMenuItem(LocalizationService.GetString("ContextMenu", "TunnelStatus", True), Nothing, Nothing, False, IContextMenuItem.SubItemSelectionMode.None)
                tunnelStatusParent.Children.Add(showTunnelStatusItem, False)
                tunnelStatusParent.Children.Add(copyShowTunnelStatusItem, False)
                Dim tunnelLoggingParent As IContextMenuItem = New ContextMenuItem(LocalizationService.GetString("ContextMenu", "TunnelLogging", True), Nothing, Nothing, False, IContextMenuItem.SubItemSelectionMode.None)
                tunnelLoggingParent.Children.Add(enableLoggingItem, False)
                tunnelLoggingParent.Children.Add(enableVerboseLoggingItem, False)
                tunnelLoggingParent.Children.Add(disableLoggingItem, False)

                menuItems.Add(New ContextMenuSeparator())
                menuItems.Add(tunnelStatusParent)
                menuItems.Add(bandwidthTestParent)
                menuItems.Add(pingRequestParent)
                menuItems.Add(tunnelLoggingParent)
                menuItems.Add(closeTunnelItem)
            End If

            Return menuItems
        End Function

        ''' <summary>
        ''' Offers a single "Tunnel Only" entry for computer targets, running the redirector command
        ''' with redirector id -1 instead of an id from Redirectors. Other target types get an empty
        ''' list.
        ''' </summary>
        Public Function BuildDisconnectedTunnelContextMenuItems(targetType As ManagedTargetType, targetId As Integer, targetName As String) As IEnumerable(Of IContextMenuItem) Implements ITunnelManager.BuildDisconnectedTunnelContextMenuItems
            Dim menuItems As IList(Of IContextMenuItem) = New List(Of IContextMenuItem)()

            If targetType = ManagedTargetType.Computer Then
                ' Create the menuitems:
                Dim toCreateItem As IContextMenuItem = New ContextMenuItem("Tunnel Only", BackingRunRedirectorCommand, New RedirectorRunInfo(targetType, targetId, -1), False, IContextMenuItem.SubItemSelectionMode.None)
                menuItems.Add(toCreateItem)
            End If

            Return menuItems
        End Function

        ''' <summary>
        ''' AndAlso skips the lookup when the tag is absent, so a missing tunnel returns False
        ''' instead of failing on the cast. For example, LogLevel 0 gives False, and 1 or 2 give
        ''' True.
        ''' </summary>
        Public Function MayTunnelDisableLogging(tunnelTag As String) As Boolean Implements ITunnelManager.MayTunnelDisableLogging
            Dim disable As Boolean
            If TunnelExists(tunnelTag) AndAlso DirectCast(modTunnels.Tunnels(tunnelTag), clsTunnel).LogLevel > 0 Then
                disable = True
            Else
                disable = False
            End If

            Return disable
        End Function

        Public Function DoesTunnelExist(tunnelTag As String) As Boolean Implements ITunnelManager.DoesTunnelExist
            Dim retval As Boolean
            ' Hashtable.ContainsKey throws ArgumentNullException for a Nothing tag, so callers
            ' must pass a tag.
            If modTunnels.Tunnels.ContainsKey(tunnelTag) Then
                retval = True
            Else
                retval = False
            End If

            Return retval
        End Function

        Public Function DoesTunnelNotExist(tunnelTag As String) As Boolean Implements ITunnelManager.DoesTunnelNotExist
            Return Not DoesTunnelExist(tunnelTag)
        End Function

        ''' <summary>
        ''' Applies the same rule as MayTunnelDisableLogging but is shared and takes an Object; a
        ''' parameter that is not a string throws InvalidCastException from the DirectCast.
        ''' </summary>
        Private Shared Function MayDisableLogging(param As Object) As Boolean
            Dim tunnelTag As String = DirectCast(param, String)
            Dim disable As Boolean
            If TunnelExists(tunnelTag) AndAlso DirectCast(modTunnels.Tunnels(tunnelTag), clsTunnel).LogLevel > 0 Then
                disable = True
            Else
                disable = False
            End If

            Return disable
        End Function

        ''' <summary>
        ''' A Nothing parameter passes the cast to String and then fails in ContainsKey with
        ''' ArgumentNullException.
        ''' </summary>
        Private Shared Function TunnelExists(param As Object) As Boolean
            Dim tunnelTag As String = DirectCast(param, String)

            Dim retval As Boolean = False
            If modTunnels.Tunnels.ContainsKey(tunnelTag) Then
                retval = True
            Else
                retval = False
            End If
            Return retval
        End Function

        ''' <summary>
        ''' Returns the inverse of TunnelExists, using the same table lookup.
        ''' </summary>
        Private Shared Function TunnelDoesNotExist(param As Object) As Boolean
            Dim tunnelTag As String = DirectCast(param, String)

            Dim retval = modTunnels.Tunnels.ContainsKey(tunnelTag)
            Return Not retval
        End Function
#End Region
    End Class
End Namespace
