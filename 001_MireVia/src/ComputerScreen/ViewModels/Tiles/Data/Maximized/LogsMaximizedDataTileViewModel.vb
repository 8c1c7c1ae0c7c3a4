' Backs the maximized event-log tile for one computer (ObjectId). It loads that computer's events
' into a list source, keeps a per-computer cache of the last inventory date, and builds DevExpress
' criteria that choose which log and event type the grid shows. Commands act on the current
' multi-row selection: they publish blacklist, ticket, monitor and resend-inventory messages, and
' can open a web search for the first selected event. A ModifiedMessage subscription closes the
' loop for resends. When the remote SendInventory command for this computer completes, the tile
' reloads with fresh data. The selection list's change events drive LogMessageInfo, so the detail
' pane follows the grid.
Imports System.Collections.ObjectModel
Imports System.Web
Imports System.Windows.Input
Imports Devart.Data.MySql
Imports EvvaLin.Data.Access.Default
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.ViewModels
Imports EvvaLin.Interfaces
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.Localization
Imports MireVia.MessagingService
Imports EvvaLin.Repositories.DataProviders
Imports MireVia.MessagingService.InternalCommands
Imports MireVia.MessagingService.InternalCommands.EventLog
Imports MireVia.MessagingService.InternalCommands.Ticket
Imports MireVia.MessagingService.InternalCommands.Monitor
Imports MireVia.MessagingService.InternalCommands.RemoteCommand
Imports EventLogViewModel = EvvaLin.Data.Access.ViewModels.EventLogViewModel
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports DevExpress.Data.Filtering
Imports EvvaLinCommon
Imports MireVia.MessagingService.RemoteCommands
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor
Imports MireVia.ComputerScreen.Controls

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
    ''' <summary>
    ''' A computer-screen tile view model whose data is keyed by the inherited ObjectId; every
    ''' query, cache lookup and published message below uses that id.
    ''' </summary>
    Public Class LogsMaximizedDataTileViewModel
        Inherits ComputerScreenMaximizedDataTileViewModelBase

        ''' <summary>
        ''' These six flags start with only the plain Application flag set, which matches the
        ''' initial Application criteria and page 0. As auto-properties they raise no change
        ''' notification of their own.
        ''' </summary>
        Public Property ApplicationInitialSelectionState As Boolean = True
        Public Property ApplicationErrorInitialSelectionState As Boolean = False
        Public Property SecurityInitialSelectionState As Boolean = False
        Public Property SecurityErrorInitialSelectionState As Boolean = False
        Public Property SystemInitialSelectionState As Boolean = False
        Public Property SystemErrorInitialSelectionState As Boolean = False
        ''' <summary>
        ''' Tab index chosen by the filter actions: 0 Application, 1 Security, 2 System, 3 other
        ''' logs, 4 Windows Update.
        ''' </summary>
        Public Property SelectedPage As Int32 = 0

        Public Sub New(
                  generalComputerInfo As GeneralComputerInfo,
                  unitOfWorkFactory As IUnitOfWorkFactory,
                  dialogService As IxbeDor.Services.IDialogService)
            ' The base constructor runs first, so MessagingService and SelectionList exist before
            ' they are used below.
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)

            'default filtering is by application events
            Me.MessagingService.Register(Of ModifiedMessage)(Me, Nothing, AddressOf ReceivedModifiedCommand)
            ' Every add, remove or reset in the grid selection re-raises LogMessageInfo, because
            ' its getter reads the selection rather than a stored value. Dispose removes this
            ' handler.
            AddHandler SelectionList.CollectionChanged, AddressOf SelectionChangedHandler
        End Sub

        ''' <summary>
        ''' The starting criteria show only the Application log. FilterByLogTypeAction and
        ''' FilterEventLogsByStatusAction replace it wholesale, never partially.
        ''' </summary>
        Private _criteria As CriteriaOperator = New BinaryOperator("LogName", "Application", BinaryOperatorType.Equal)
        Public Property FilterCriteria As CriteriaOperator
            Get
                Return _criteria
            End Get
            Set(value As CriteriaOperator)
                _criteria = value
                Me.NotifyPropertyChanged(_criteria, "FilterCriteria")
            End Set
        End Property

        ''' <summary>
        ''' Holds the single focused row, separate from SelectionList, which holds the multi-row
        ''' selection the commands work on.
        ''' </summary>
        Private _selection As EventLogViewModel = New EventLogViewModel()
        Public Property Selection As EventLogViewModel
            Get
                Return _selection
            End Get
            Set(value As EventLogViewModel)
                ' The message is pushed through LogMessageInfo before the selection changes, and a
                ' cleared selection yields an empty string.
                If value IsNot Nothing Then
                    LogMessageInfo = value.Message
                Else
                    LogMessageInfo = String.Empty
                End If

                SetProperty(_selection, value, "Selection")
            End Set
        End Property

        ''' <summary>
        ''' ReadOnly and never replaced, so the handler attached in the constructor stays attached
        ''' to the same instance for the object's lifetime.
        ''' </summary>
        Private ReadOnly _selectionList As ObservableCollection(Of EventLogViewModel) = New ObservableCollection(Of EventLogViewModel)()

        Public ReadOnly Property SelectionList As ObservableCollection(Of EventLogViewModel)
            Get
                Return _selectionList
            End Get
        End Property

        Private _logMessageInfo As String
        ''' <summary>
        ''' The getter returns the Message of the first item in SelectionList, or Nothing when it is
        ''' empty. The setter only updates the backing field and raises the notification that makes
        ''' bindings re-read the getter.
        ''' </summary>
        Public Property LogMessageInfo As String
            Get
                If SelectionList.Count > 0 Then
                    Return SelectionList.First().Message
                Else
                    Return Nothing
                End If
            End Get
            Set(value As String)
                SetProperty(_logMessageInfo, value, "LogMessageInfo")
            End Set
        End Property

        ''' <summary>
        ''' A cached date for the latest detail run on the current computer.
        ''' </summary>
        ''' <value>The latest DateTime information was gathered on the computer </value>
        ''' <returns>The latest DateTime information was gathered on the computer if cached data is available. Otherwise null.</returns>
        ''' <remarks>The DataTileBackingField attribute will first set the value to null and then refershes which will have the effect of 
        ''' firing a NotifyPropertyChange event.</remarks>
        <DataTileBackingField>
        Private ReadOnly _inventoryDates As IDictionary(Of Int32, DateTime?) = New Dictionary(Of Int32, DateTime?)

        ''' <summary>
        ''' Makes the last sucesfull InventoryDate as a String
        ''' </summary>
        ''' <returns>If we have value, then make the difference between Now and last saved Date, else "--" </returns>
        <DataboundViewProperty(Nothing)>
        Public ReadOnly Property InventoryDate As String
            Get
                ' Entries are keyed by computer id, so switching ObjectId finds no entry and shows
                ' "--" until SetProperties adds one.
                If _inventoryDates.ContainsKey(ObjectId) Then
                    Dim lastInventoryDate As DateTime? = _inventoryDates(ObjectId)
                    ' A missing entry, a Nothing value and Date.MinValue all count as "never ran"
                    ' and fall through to "--".
                    If lastInventoryDate IsNot Nothing AndAlso lastInventoryDate.HasValue _
                        AndAlso lastInventoryDate.Value <> Date.MinValue Then

                        ' Compares the inventory date with the value LTNow(True) returns and
                        ' formats the gap with the shared minutes/hours/days helper.
                        Return UtilityMethods.TimeDifferenceInMinsHoursDays(LTNow(True), lastInventoryDate.Value)
                    End If
                End If

                Return "--"
            End Get
        End Property

        Public ReadOnly Property UserHasBlacklistEventPermission As Boolean
            Get
                ' A system-wide permission check, independent of which computer is shown.
                Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditMasterBlacklistEvents)
            End Get
        End Property

        Public ReadOnly Property CanResendInvetory As Boolean
            Get
                ' Both must pass: the user needs ExecuteCommands on this particular computer and
                ' the SendInventory command must be allowed by the command security check.
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.ExecuteCommands, ObjectId) AndAlso
            g_CommandSec.CheckCommand(RemoteCommandIDs.SendInventory) Then Return True
                Return False
            End Get
        End Property

        ''' <summary>
        ''' _listSource is the core query object for one computer, and its ComputerId lets
        ''' SetProperties detect a computer switch. _asyncComputerListSource wraps it for the grid
        ''' and is the object that gets Cleanup().
        ''' </summary>
        Private _listSource As ComputerEventsListSource
        Private _asyncComputerListSource As EvvaLinListSource
        ''' <summary>
        ''' Holds the Events loaded into the data grid.
        ''' </summary>
        ''' <value>Event objects with metadata</value>
        ''' <returns>A list of events if cached. Otherwise a LoadAsync method is called to get the list of events from the db.</returns>
        ''' <remarks></remarks>
        <DataboundViewProperty(Nothing)>
        Public Property EventLogs As EvvaLinListSource
            Get
                Return _asyncComputerListSource
            End Get
            Private Set(value As EvvaLinListSource)
                ' Only assigning Nothing does anything here. It cleans up the wrapper first and
                ' then drops both references, so the next SetProperties rebuilds them. Dispose
                ' relies on this path.
                If value Is Nothing Then
                    If _asyncComputerListSource IsNot Nothing Then
                        _asyncComputerListSource.Cleanup()
                        _asyncComputerListSource = Nothing
                    End If
                    _listSource = Nothing
                End If
            End Set
        End Property

        Private _gridItemSource As Object

        ''' <summary>
        ''' Starts as an empty summary and is replaced, not mutated, on each SetProperties run.
        ''' </summary>
        Private _eventLogsSummary As EventLogsSummaryViewModel = New EventLogsSummaryViewModel()
        ''' <summary>
        ''' Holds the number of events present in the Errors/Warnings radio buttons
        ''' </summary>
        ''' <returns>An EventLogsSummaryViewModel object used to get the number of events present in the Errors/Warnigs radio buttons</returns>
        ''' <remarks></remarks>
        <DataboundViewProperty(Nothing)>
        Public ReadOnly Property EventLogsSummary As EventLogsSummaryViewModel
            Get
                Return _eventLogsSummary
            End Get
        End Property

        ''' <summary>
        ''' Bound as the tile's refresh action, which reloads with fresh data.
        ''' </summary>
        Private _refreshCommand As ICommand = New RelayCommand(AddressOf RefreshAction, Nothing, Nothing, False, Nothing)
        Public Overrides ReadOnly Property RefreshCommand As ICommand
            Get
                Return _refreshCommand
            End Get
        End Property

        Private _filterByLogType As ICommand = New IxbeDor.RelayCommand(AddressOf FilterByLogTypeAction, Nothing, Nothing, False, Nothing)
        ''' <summary>
        ''' Instantiates and calls the FilterByLogTypeAction to run the selected filter based on the press button
        ''' </summary>
        ''' <value>
        ''' Errors : Error Events
        ''' Warnings : Warning Events
        ''' Critical : Critical Events
        ''' </value>
        ''' <returns></returns>
        Public ReadOnly Property FilterByLogType As ICommand
            Get
                Return _filterByLogType
            End Get
        End Property

        ''' <summary>
        ''' Filters the logs based on the type selected by the user
        ''' </summary>
        ''' <param name="Param">String of 2 Characters. "A" for Applications, "E" For Security and "Y" for System, the second Char is for the type of logs to show (1 : Critical, 2 : Errors, 3 : Warnings)</param>
        ''' <remarks>Possible values for Param : 
        ''' "A1" to Filter At Main Screen Only Critical Events
        ''' "A2" to Filter At Main Screen Only Errors Events
        ''' "A3" to Filter At Main Screen Only Warnings Events
        ''' "E1" to Filter At Security Screen Only Critical Events
        ''' "E2" to Filter At Security Screen Only Errors Events
        ''' "E3" to Filter At Security Screen Only Warnings Events
        ''' "Y1" to Filter At System Screen Only Critical Events
        ''' "Y2" to Filter At System Screen Only Errors Events
        ''' "Y3" to Filter At System Screen Only Warnings Events
        ''' "W" to Filter At Windows Update Screen</remarks>
        Private Sub FilterByLogTypeAction(ByVal Param As Object)
            ' Param must be a string. Every case except "W" also reads its second character, so a
            ' one-character value such as "A" throws an index error.
            Dim strParam As String = CType(Param, String)
            ' Clears the detail text so a message from the previous filter is not left showing.
            LogMessageInfo = String.Empty

            ' The first character picks the log and tab page. The second character, if it is 1, 2
            ' or 3, ANDs a match on EventTypeText onto that log filter. For example, "E2" gives
            ' LogName = 'Security' And EventTypeText = the Error display text, with page 1. An
            ' unmatched first character leaves the criteria and page untouched.
            Select Case strParam(0)

                Case "A"c
                    ' The log criteria are assigned before the inner Select so each type filter is
                    ' ANDed onto a fresh log filter, never onto a previous type filter.
                    FilterCriteria = New BinaryOperator("LogName", "Application", BinaryOperatorType.Equal)
                    SelectedPage = 0
                    Select Case strParam(1)
                        Case "1"c
                            ' Case "1" matches the display text of EventLogType.Information. The
                            ' comparison is against the attribute's display text, so it depends on
                            ' the grid's EventTypeText column holding that same text.
                            FilterCriteria = FilterCriteria And
                                             New BinaryOperator("EventTypeText",
                                                                AttributeHelpers.GetDisplayTextAttribute(
                                                                    EvvaLinCommon.ManagedEnums.EventLogType.Information), BinaryOperatorType.Equal)
                        Case "2"c
                            FilterCriteria = FilterCriteria And
                                             New BinaryOperator("EventTypeText", AttributeHelpers.GetDisplayTextAttribute(
                                                                    EvvaLinCommon.ManagedEnums.EventLogType.Error), BinaryOperatorType.Equal)
                        Case "3"c
                            FilterCriteria = FilterCriteria And
                                             New BinaryOperator("EventTypeText", AttributeHelpers.GetDisplayTextAttribute(
                                                                    EvvaLinCommon.ManagedEnums.EventLogType.Warning), BinaryOperatorType.Equal)
                    End Select

                Case "E"c
                    FilterCriteria = New BinaryOperator("LogName", "Security", BinaryOperatorType.Equal)
                    SelectedPage = 1
                    Select Case strParam(1)
                        Case "1"c
                            FilterCriteria = FilterCriteria And
                                             New BinaryOperator("EventTypeText",
                                                                AttributeHelpers.GetDisplayTextAttribute(
                                                                    EvvaLinCommon.ManagedEnums.EventLogType.Information), BinaryOperatorType.Equal)
                        Case "2"c
                            FilterCriteria = FilterCriteria And
                                             New BinaryOperator("EventTypeText", AttributeHelpers.GetDisplayTextAttribute(
                                                                    EvvaLinCommon.ManagedEnums.EventLogType.Error), BinaryOperatorType.Equal)
                        Case "3"c
                            FilterCriteria = FilterCriteria And
                                             New BinaryOperator("EventTypeText", AttributeHelpers.GetDisplayTextAttribute(
                                                                    EvvaLinCommon.ManagedEnums.EventLogType.Warning), BinaryOperatorType.Equal)
                    End Select

                Case "Y"c
                    FilterCriteria = New BinaryOperator("LogName", "System", BinaryOperatorType.Equal)
                    SelectedPage = 2

                    Select Case strParam(1)
                        Case "1"c
                            FilterCriteria = FilterCriteria And
                                             New BinaryOperator("EventTypeText",
                                                                AttributeHelpers.GetDisplayTextAttribute(
                                                                    EvvaLinCommon.ManagedEnums.EventLogType.Information), BinaryOperatorType.Equal)
                        Case "2"c
                            FilterCriteria = FilterCriteria And
                                             New BinaryOperator("EventTypeText", AttributeHelpers.GetDisplayTextAttribute(
                                                                    EvvaLinCommon.ManagedEnums.EventLogType.Error), BinaryOperatorType.Equal)
                        Case "3"c
                            FilterCriteria = FilterCriteria And
                                             New BinaryOperator("EventTypeText", AttributeHelpers.GetDisplayTextAttribute(
                                                                    EvvaLinCommon.ManagedEnums.EventLogType.Warning), BinaryOperatorType.Equal)
                    End Select

                ' "O" shows every log except the four that have their own pages, by ANDing four
                ' NotEqual tests on LogName.
                Case "O"c
                    FilterCriteria =
                        New BinaryOperator("LogName", "Application",
                                           BinaryOperatorType.NotEqual) And
                        New BinaryOperator("LogName", "System",
                                           BinaryOperatorType.NotEqual) And
                        New BinaryOperator("LogName", "Security",
                                           BinaryOperatorType.NotEqual) And
                        New BinaryOperator("LogName", "Windows Update",
                                           BinaryOperatorType.NotEqual)
                    SelectedPage = 3
                    Select Case strParam(1)
                        Case "1"c
                            FilterCriteria = FilterCriteria And
                                             New BinaryOperator("EventTypeText",
                                                                AttributeHelpers.GetDisplayTextAttribute(
                                                                    EvvaLinCommon.ManagedEnums.EventLogType.Information), BinaryOperatorType.Equal)
                        Case "2"c
                            FilterCriteria = FilterCriteria And
                                             New BinaryOperator("EventTypeText", AttributeHelpers.GetDisplayTextAttribute(
                                                                    EvvaLinCommon.ManagedEnums.EventLogType.Error), BinaryOperatorType.Equal)
                        Case "3"c
                            FilterCriteria = FilterCriteria And
                                             New BinaryOperator("EventTypeText", AttributeHelpers.GetDisplayTextAttribute(
                                                                    EvvaLinCommon.ManagedEnums.EventLogType.Warning), BinaryOperatorType.Equal)
                    End Select

                ' Windows Update has no type sub-filter, and the second character is never read
                ' here.
                Case "W"c
                    FilterCriteria = New BinaryOperator("LogName", "Windows Update", BinaryOperatorType.Equal)
                    SelectedPage = 4

            End Select
            ' Raised whatever the first character was, even when nothing changed, so the view
            ' re-reads the event source and picks up the new criteria and page.
            NotifyPropertyChanged("EventLogs")
        End Sub

        Private _resendLogs As ICommand = New IxbeDor.RelayCommand(AddressOf ResendLogsAction, Nothing, Nothing, False, Nothing)
        Public ReadOnly Property ResendLogsCommand As ICommand
            Get
                Return _resendLogs
            End Get
        End Property

        ''' <summary>
        ''' Make the NewInventoryDate = DataAccessDate, then to send a resend message to the Server
        ''' </summary>
        ''' <param name="Param">Empty : Used to call the interface</param>
        ''' <remarks>DataAccessDate property indicates the last time the user returned access to this view model, so if the application time is less than the last recorded access time - THEN it <para>means that the user has gone back in time. If it is later than the last time -- IT MEANS THAT THE USER HAS GONE FORWARD Or the last time accessed is DateTime.MinValue.</para>
        '''    usually this happens when another computer screen scope is made active (different tabbed view).</remarks>
        Private Sub ResendLogsAction(ByVal Param As Object)
            ' Stamps the access time before publishing. The data itself is reloaded later by
            ' ReceivedModifiedCommand, once the computer reports SendInventory as Completed.
            DataAccessDate = Date.Now

            'send the command to resend the event log data to the server
            Dim msgResend As IRemoteCommandMessage
            ' Targets this computer and asks only for the EventLogs inventory type.
            msgResend =
                RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(ObjectId,
                                                                                      MireVia.MessagingService.Constants.TargetTypes.Computer,
                                                                                      InventoryTypes.EventLogs)
            MessagingService.Publish(msgResend)
        End Sub

        Private _addBlacklist As ICommand = New IxbeDor.RelayCommand(AddressOf AddBlacklistAction, Nothing, Nothing, False, Nothing)
        Public ReadOnly Property AddBlacklistCommand As ICommand
            Get
                Return _addBlacklist
            End Get
        End Property

        Private Sub AddBlacklistAction(ByVal Param As Object)
            Dim type As String

            ' Param maps to a category string: 1 is "Critical", 2 is "High", 3 is "Disk", and
            ' anything else is empty. CInt throws if Param cannot convert to an integer.
            Select Case CInt(Param)
                Case 1
                    type = "Critical"
                Case 2
                    type = "High"
                Case 3
                    type = "Disk"
                Case Else
                    type = String.Empty
            End Select

            ' One BlackListMessage is published per selected row. An empty selection publishes
            ' nothing.
            For Each item As EventLogViewModel In SelectionList
                ' The message text is cut to its first 99 characters and "%" is appended. A
                ' 250-character message becomes 99 characters plus "%", while a 40-character
                ' message keeps all 40 plus "%".
                Dim msg As New BlackListMessage(item.EventId,
                        item.EventSource,
                        item.LogName,
                        item.EventType,
                        item.Message.Substring(0,
                                               Math.Min(99, item.Message.Length)) & "%",
                        type)

                MessagingService.Publish(msg)
            Next
        End Sub

        ''' <summary>
        ''' CanCreateTicket disables this command while nothing is selected. The action repeats that
        ''' check because Execute can be invoked directly.
        ''' </summary>
        Private _createTicket As ICommand = New IxbeDor.RelayCommand(AddressOf CreateTicketAction, AddressOf CanCreateTicket)
        Public ReadOnly Property CreateTicketCommand As ICommand
            Get
                Return _createTicket
            End Get
        End Property

        ''' <summary>
        ''' Creates the Ticket with all the selecte events 
        ''' </summary>
        ''' <param name="param">Empty : Used to call the interface</param>
        ''' <remarks></remarks>
        Private Sub CreateTicketAction(ByVal param As Object)
            ' This early exit also guarantees that at least one row is added to the INSERT below,
            ' so its VALUES list is never empty.
            If SelectionList.Count = 0 Then Exit Sub

            Dim typedEventDictionary As Dictionary(Of Int32, EventLogViewModel) = New Dictionary(Of Int32, EventLogViewModel)()

            Dim q As ParameterizedQuery

            Dim resp As String =
                    LocalizationService.Instance.GetString("LogsTile",
                                                           "CreateLogTicketMessage", True)
            Dim result = DialogService.ShowDialog(resp,
                                                  LocalizationService.Instance.GetString(
                                                      "LogsTile",
                                                      "CreateLogTicketTitle", True),
                                                  IxbeDor.Services.IDialogService.DialogButtons.YesNo,
                                                  Nothing)

            ' Any answer other than No proceeds. On No, nothing is published or written.
            If result = IxbeDor.Services.IDialogService.DialogResult.No Then
                Exit Sub
            End If

            For Each item As EventLogViewModel In SelectionList
                ' Each selected event gets its own ticket, with fixed status 1, priority 10 and
                ' level 1, and all four dates set to the current time. For example, a computer
                ' named PC01 and source "Disk" with id 7 gives the subject "PC01 Event Log Disk
                ' ID:7".
                Dim msgCreate As CreateMessage =
                        New CreateMessage() With {
                            .MonitorId = 0,
                            .ComputerId = Me.ObjectId,
                            .ClientId = GeneralComputerInfo.ComputerClientId,
                            .LocationId = GeneralComputerInfo.ComputerLocationId,
                            .Status = 1,
                            .Priority = 10,
                            .UserId = g_Permissions.User.UserID,
                            .DueDate = Now(),
                            .StartedDate = Now(),
                            .ContactDate = Now(),
                            .UpdateDate = Now(),
                            .RequesterEmail = g_Permissions.User.Email,
                            .Level = 1,
                            .Subject = String.Format("{0} Event Log {1} ID:{2}", GeneralComputerInfo.ComputerName,
                                                     item.EventSource,
                                                     item.EventId),
                            .CCEmail = String.Empty
                        }
                ' Must run before the next line, which reads msgCreate.TicketId as it stands after
                ' publishing.
                MessagingService.Publish(msgCreate)

                'force ticket to open
                typedEventDictionary.Add(msgCreate.TicketId, item)
            Next

            'add a ticket data entry for the EventLogEntry item
            q = New ParameterizedQuery

            ' One multi-row INSERT is built for all the tickets, with numbered parameter names so
            ' the rows never collide.
            q.Query = "INSERT INTO TicketData (`TicketID`,`DataType`,`Data`,`Address`) VALUES"

            Dim i As Int32 = 0
            For Each entry As KeyValuePair(Of Int32, EventLogViewModel) In typedEventDictionary
                ' Each row appends "(...)," with its own index. Two tickets give
                ' "(@Key0,…),(@Key1,…),", and the trim below removes the last comma.
                q.Query += String.Format("(@Key{0},@DataType{0},@Data{0},@Address{0}),", i)
                q.Parameters.Add(New QueryParameter($"@Key{i}", entry.Key.ToString))
                q.Parameters.Add(New QueryParameter($"@DataType{i}", "1"))
                ' The event details are stored as multi-line text: Source, EventID and Time each
                ' on their own line, followed by the full message.
                q.Parameters.Add(New QueryParameter($"@Data{i}",
                                                        String.Format("Source: {1}{0}EventID: {2}{0}Time: {3}{0}{4}",
                                                                      Environment.NewLine,
                                                                      entry.Value.EventSource,
                                                                      entry.Value.EventId,
                                                                      entry.Value.TimeGen.DateTime,
                                                                      entry.Value.Message)))
                q.Parameters.Add(New QueryParameter($"@Address{i}", String.Empty))
                i += 1
            Next

            ' The trailing comma must go, or the VALUES list ends in a dangling separator before
            ' the semicolon.
            q.Query = q.Query.TrimEnd(","c)
            q.Query += ";"
            objdbfrm.ParameterizedNonQuery(q, False)

            ' Ticket rows are written before this loop so that opening a ticket or updating
            ' plugins sees the attached event data.
            For Each key As Int32 In typedEventDictionary.Keys
                ' The OpenTicket window setting is read and converted for every key. When it is
                ' true, a view message opens each new ticket for the current user.
                If Convert.ToBoolean(objConfig.Windows("OpenTicket")) Then
                    Dim msgView As LegacyViewMessage =
                            New LegacyViewMessage(key, ObjectId, "", 0, "", 0, "", "", 0, "", 0,
                                                  "", "", "",
                                                  DateTime.MinValue, Nothing, DateTime.MinValue, 0, 0,
                                                  g_Permissions.User.UserID)
                    MessagingService.Publish(msgView)
                End If

                ' The try wraps each ticket separately. A plugin exception is logged and skips the
                ' remaining plugins for that ticket only, then the loop continues with the next
                ' ticket.
                Try
                    For Each pluginItem As EvvaLin.Interfaces.ITicket In objPlugin.TicketPlugin
                        pluginItem.UpdateTicket(objPlugin.GetTicketInfo(key), 0, "", "", 0)
                    Next
                Catch ex As Exception
                    LogEvent("Exception doing plugin update ticket: " & ex.Message)
                End Try
            Next
        End Sub

        Private Function CanCreateTicket(ByVal param As Object) As Boolean
            Return SelectionList.Count > 0
        End Function

        ''' <summary>
        ''' The command is enabled only when the user has EditMonitors permission on this computer.
        ''' An empty selection is still handled inside the action.
        ''' </summary>
        Private _createMonitor As ICommand = New IxbeDor.RelayCommand(AddressOf CreateMonitorAction,
                                                                                  Function() UtilityMethods.CheckComputerPermission(PermissionsManager.ComputerPermissions.EditMonitors, ObjectId))
        Public ReadOnly Property CreateMonitorCommand As ICommand
            Get
                Return _createMonitor
            End Get
        End Property

        Private Sub CreateMonitorAction(ByVal param As Object)

            If SelectionList.Count = 0 Then Exit Sub

            ' Param must be a boxed Integer matching an InternalMonitor value. Any other value
            ' does nothing and shows no dialog.
            Select Case DirectCast(param, Integer)
                Case InternalMonitor.ComputerEvents
                    ' ComputerEvents monitors are tied to this computer through ObjectId, while
                    ' the InternalEvents branch carries the event type instead and no computer id.
                    For Each item As EventLogViewModel In SelectionList
                        Dim msg As IInternalCommandMessage = New CreateEventMonitorMessage(item.LogName, item.EventSource,
                                                                                           item.EventId, item.Message,
                                                                                           0, ObjectId)
                        MessagingService.Publish(msg)
                    Next

                    ' The confirmation text is formatted with the number of selected rows, which
                    ' is the number of messages just published.
                    DialogService.ShowDialog(
                        String.Format(
                            LocalizationService.Instance.GetString("LogsTile",
                                                                   "CreateEventMonitorConfirmation",
                                                                   True), SelectionList.Count),
                        String.Empty,
                        IxbeDor.Services.IDialogService.DialogButtons.OK,
                        Nothing)

                Case InternalMonitor.InternalEvents
                    For Each item As EventLogViewModel In SelectionList
                        Dim msg As IInternalCommandMessage =
                                New CreateEventInternalMonitorMessage(item.LogName, item.EventSource,
                                                                      item.EventId, item.Message, item.EventType)
                        MessagingService.Publish(msg)
                    Next

                    DialogService.ShowDialog(
                        String.Format(
                            LocalizationService.Instance.GetString("LogsTile",
                                                                   "CreateEventInternalMonitorConfirmation", True),
                            SelectionList.Count),
                        String.Empty,
                        IxbeDor.Services.IDialogService.DialogButtons.OK,
                        Nothing)

            End Select
        End Sub

        ''' <summary>
        ''' Instantiates and calls the FilterEventLogsByStatusAction to run the selected filter based on the events Status grouped by EventLog(Application, Security & System)
        ''' </summary>
        Private _filterEventLogsByStatusCommand As ICommand = New IxbeDor.RelayCommand(AddressOf FilterEventLogsByStatusAction, Nothing, Nothing, False, Nothing)
        Public ReadOnly Property FilterEventLogsByStatusCommand As ICommand
            Get
                Return _filterEventLogsByStatusCommand
            End Get
        End Property

        Private Sub FilterEventLogsByStatusAction(ByVal Param As Object)
            ' Param must be a string. Each known log name sets only its matching error flag, picks
            ' the log's page, and filters that log to Error events. An unknown name leaves the
            ' state unchanged apart from the notification below.
            Select Case DirectCast(Param, String)
                Case "Application"
                    ApplicationInitialSelectionState = False
                    ApplicationErrorInitialSelectionState = True
                    SecurityInitialSelectionState = False
                    SecurityErrorInitialSelectionState = False
                    SystemInitialSelectionState = False
                    SystemErrorInitialSelectionState = False
                    SelectedPage = 0
                    FilterCriteria = New BinaryOperator("LogName", "Application", BinaryOperatorType.Equal) And
                                     New BinaryOperator("EventTypeText",
                                                        AttributeHelpers.GetDisplayTextAttribute(
                                                            EventLogType.Error), BinaryOperatorType.Equal)
                Case "Security"
                    ApplicationInitialSelectionState = False
                    ApplicationErrorInitialSelectionState = False
                    SecurityInitialSelectionState = False
                    SecurityErrorInitialSelectionState = True
                    SystemInitialSelectionState = False
                    SystemErrorInitialSelectionState = False
                    SelectedPage = 1
                    FilterCriteria = New BinaryOperator("LogName", "Security", BinaryOperatorType.Equal) And
                                     New BinaryOperator("EventTypeText",
                                                        AttributeHelpers.GetDisplayTextAttribute(
                                                            EventLogType.Error), BinaryOperatorType.Equal)
                Case "System"
                    ApplicationInitialSelectionState = False
                    ApplicationErrorInitialSelectionState = False
                    SecurityInitialSelectionState = False
                    SecurityErrorInitialSelectionState = False
                    SystemInitialSelectionState = False
                    SystemErrorInitialSelectionState = True
                    SelectedPage = 2
                    FilterCriteria = New BinaryOperator("LogName", "System", BinaryOperatorType.Equal) And
                                     New BinaryOperator("EventTypeText",
                                                        AttributeHelpers.GetDisplayTextAttribute(
                                                            EventLogType.Error), BinaryOperatorType.Equal)
            End Select
            ' The flags and SelectedPage raise no change events themselves, so this notification
            ' is what prompts the view to refresh.
            NotifyPropertyChanged("EventLogs")
        End Sub

        Private _searchLogCommand As ICommand = New IxbeDor.RelayCommand(AddressOf SearchLogAction, Nothing, Nothing, False, Nothing)
        Public ReadOnly Property SearchLogCommand As ICommand
            Get
                Return _searchLogCommand
            End Get
        End Property

        Private Sub SearchLogAction(sender As Object)
            ' A modal dialog asks which search to run. Its result comes back in the response's
            ' Tag.
            Dim dialogModalViewItem As New DialogModalViewModel With {
                    .Prompt = "Which type of search would you like to perform?"
                }
            Dim response = DialogService.ShowDialog("Select Search Type", dialogModalViewItem, Nothing)

            ' A Nothing response or an empty selection ends the search. Only the first selected
            ' row is ever searched.
            If response IsNot Nothing Then
                Dim dialogResult As DialogModalViewModel.DialogResult = DirectCast(response.Tag, DialogModalViewModel.DialogResult)

                If SelectionList.FirstOrDefault() Is Nothing Then
                    Exit Sub
                End If

                Dim selectedItem As EventLogViewModel = SelectionList.FirstOrDefault()

                Select Case dialogResult
                    Case DialogModalViewModel.DialogResult.Cancel
                        Exit Sub
                    Case DialogModalViewModel.DialogResult.DefaultSearchEngine
                        ' Only the event's message text is handed to the default search helper.
                        UtilityMethods.OpenSearchEngineForItem(New LogViewModel With {.LogMessage = selectedItem.Message})
                        Exit Sub
                    ' The URL comes from the CCEventSearchURL setting, or the built-in default. $1
                    ' is replaced with the URL-encoded event source and the event id is appended
                    ' at the end.
                    Case DialogModalViewModel.DialogResult.EventIdDotNet
                        'Search EventID
                        RunProcess(objConfig.Prop("CCEventSearchURL", "http://www.eventid.net/display.asp?source=$1&eventid=").Replace("$1", HttpUtility.UrlEncode(selectedItem.EventSource)) & selectedItem.EventId, "")
                End Select
            End If
        End Sub

        ''' <summary>
        ''' Exists only to re-raise LogMessageInfo when the selection changes. The sender and
        ''' arguments are not used.
        ''' </summary>
        Private Sub SelectionChangedHandler(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
            NotifyPropertyChanged("LogMessageInfo")
        End Sub

#Region "Disposable Support"

        Private disposedValue As Boolean ' To detect redundant calls

        Protected Overrides Sub Dispose(disposing As Boolean)
            ' The base dispose always runs first, even on repeated calls. The guard below only
            ' protects this class's own cleanup.
            MyBase.Dispose(disposing)

            If Not Me.disposedValue Then
                If disposing Then

                    ' Removing the handler releases the subscription added in the constructor.
                    RemoveHandler SelectionList.CollectionChanged, AddressOf SelectionChangedHandler

                    'dispose any additional disposable items here
                    EventLogs = Nothing
                End If
            End If
            ' Set even when disposing is False, so a later Dispose(True) skips the managed
            ' cleanup.
            Me.disposedValue = True
        End Sub

#End Region

#Region "Refresh Data"

        Private Async Sub RefreshAction(ByVal param As Object)
            ' Passes True for both getNewData and ignoreThrottle, which forces fresh data.
            Await Load(True, True)
        End Sub

        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
            ' Records when this view model last loaded data, in the same way ResendLogsAction does
            ' before a resend.
            DataAccessDate = Date.Now

            Try
                Dim uow = GetUnitOfWork()

                ' The list source is rebuilt on a forced refresh, on first use, or when ObjectId
                ' no longer matches the computer the current source was built for. The old wrapper
                ' is cleaned up before it is replaced.
                If getNewData OrElse _listSource Is Nothing OrElse _listSource.ComputerId <> ObjectId Then
                    If _asyncComputerListSource IsNot Nothing Then
                        _asyncComputerListSource.Cleanup()
                    End If

                    'set new core
                    _listSource = New ComputerEventsListSource(uow, ObjectId)
                    _asyncComputerListSource = New EvvaLinListSource(_listSource)
                End If

                With Me
                    ' The summary is re-queried on every run, even when the list source and
                    ' inventory date are reused.
                    ._eventLogsSummary = Await GetEventLogsSummary(uow)

                    ' The inventory date is fetched once per computer and then reused. Only a
                    ' forced refresh overwrites an existing entry.
                    If Not ._inventoryDates.ContainsKey(ObjectId) Then
                        ._inventoryDates.Add(ObjectId, Await UtilityMethods.GetLastInventoryRunDate(ObjectId, RemoteCommandIDs.SendInventory))
                    ElseIf getNewData Then
                        ._inventoryDates(ObjectId) = Await UtilityMethods.GetLastInventoryRunDate(ObjectId, RemoteCommandIDs.SendInventory)
                    End If
                End With
            Catch ex As Exception
                ' Failures are logged and swallowed, so a failed load leaves the earlier list
                ' source, summary and dates in place.
                UtilityMethods.LogException("LogsMaximizedTile.SetProperties", ex, False)
            Finally
                ' Runs on success and failure alike, so bound view properties always re-read
                ' whatever state was reached.
                NotifyViewPropertiesChanged()
            End Try
        End Function

#End Region

#Region "Respond to Messages"

        ''' <summary>
        ''' Messaging handler registered in the constructor. Param is assigned straight to a
        ''' ModifiedMessage.
        ''' </summary>
        Private Async Sub ReceivedModifiedCommand(ByVal param As Object)
            Dim msg As ModifiedMessage = param

            ' All three must match: this computer, the SendInventory command, and a Completed
            ' status. Only then does the tile reload with fresh data, which is what completes a
            ' ResendLogsAction request.
            If msg.TargetId = Me.ObjectId AndAlso
              msg.RemoteCommandId = RemoteCommandIDs.SendInventory AndAlso
                msg.RemoteCommandStatus = RemoteCommandStatus.Completed Then

                Await Me.Load(True, True)
            End If
        End Sub

#End Region

        ''' <summary>
        ''' Async Get a Number of current events grouped by Errors/Warnings
        ''' </summary>
        ''' <param name="uow"></param>
        ''' <returns></returns>
        ''' <remarks>Used to get number of events just after Click on Application, Security & System Radio buttons or after create a ticket</remarks>
        Private Async Function GetEventLogsSummary(uow As IUnitOfWork) As Task(Of EventLogsSummaryViewModel)
            ' Delegates to the unit of work's event-log stub for this computer and awaits its
            ' asynchronous result.
            Return Await uow.UnitContainer.EventLogStubs.GetEventLogsSummary(ObjectId).GetValueAsync()
        End Function

    End Class
End Namespace
