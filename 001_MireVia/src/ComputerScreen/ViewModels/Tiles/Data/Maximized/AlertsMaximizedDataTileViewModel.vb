' Backs a maximized alerts tile for one computer. It reads that computer's alerts from the alerts
' table, left-joined to agents for monitor details, and caches the list per ObjectId. It exposes
' the list with per-severity counts, a grid selection and a severity filter. Delete, ignore and
' create-ticket commands publish messages for each selected alert, drop the cached list for
' ObjectId and await Load, so the next SetProperties run finds no entry and queries again. Refresh
' forces new data and restores the earlier selection by AlertId.
Imports Automate.HttpClients
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLinCommon
Imports EvvaLin.Data.Access
Imports IxbeDor
Imports IxbeDor.Services
Imports System.Collections.ObjectModel
Imports System.Collections.Concurrent
Imports MireVia.MessagingService.InternalCommands.Input.Mouse
Imports System.Threading
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports ICommand = System.Windows.Input.ICommand
Imports AlertSeverityProper = EvvaLinCommon.ManagedEnums.AlertSeverityProper
Imports HelperMethods = EvvaLinCommon.Utilities.HelperMethods

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized

    Public Class AlertsMaximizedDataTileViewModel
        Inherits ComputerScreenMaximizedDataTileViewModelBase


        Private _alertsPopulatedEvent As New AutoResetEvent(False)
        Private _focusedRow As AlertViewModel
        Private _filterCriteria As DevExpress.Data.Filtering.CriteriaOperator

        Private _selection As New ObservableCollection(Of AlertViewModel)

        ''' <summary>
        ''' Shared placeholder, one instance for all tiles, returned by SelectedAlertDetails when
        ''' nothing is selected so the details panel always has an object to bind to.
        ''' </summary>
        Private Shared _defaultDetails As New AlertViewModel With {.AlertMessage = "(No alert selected)"}

        Private _currentItem As AlertViewModel

        ''' <summary>
        ''' Starts True with no severity flag set, matching the initial state where FilterCriteria
        ''' is Nothing and every alert is shown.
        ''' </summary>
        Private _isAllAlertsSelected As Boolean = True
        Private _isInformationalSelected As Boolean
        Private _isWarningSelected As Boolean
        Private _isErrorSelected As Boolean
        Private _isCriticalSelected As Boolean

        Public ReadOnly Property IsDeleteButtonVisible As Boolean
            Get
                ' Both checks are evaluated because Or does not short-circuit. Either the
                ' computer-level Alert_Remove right or the system-wide Can_Delete_Alerts right is
                ' enough to show the button.
                Return (g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Alert_Remove, ObjectId) Or g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Can_Delete_Alerts))
            End Get
        End Property

        Public ReadOnly Property IsIgnoreButtonVisible As Boolean
            Get
                ' Ignoring follows the same permission rule as deleting, so the two buttons always
                ' appear or hide together.
                Return IsDeleteButtonVisible
            End Get
        End Property

        Public ReadOnly Property IsCreateTicketButtonVisible As Boolean
            Get
                Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Can_Create_Tickets)
            End Get
        End Property

        Public Property FocusedRow As AlertViewModel
            Get
                Return _focusedRow
            End Get
            Set(value As AlertViewModel)
                _focusedRow = value
                NotifyPropertyChanged(_focusedRow)
            End Set
        End Property

        Public Property FilterCriteria As DevExpress.Data.Filtering.CriteriaOperator
            Get
                Return _filterCriteria
            End Get
            Set(value As DevExpress.Data.Filtering.CriteriaOperator)
                SetProperty(_filterCriteria, value)
            End Set
        End Property

        Public ReadOnly Property Selection As ObservableCollection(Of AlertViewModel)
            Get
                ' Reading Selection has a side effect: it sets CurrentItem to the first selected
                ' alert, or Nothing when empty. AlertDetails and SelectedAlertDetails read
                ' Selection, so binding to them also updates CurrentItem.
                CurrentItem = _selection.FirstOrDefault()
                Return _selection
            End Get
        End Property

        Public ReadOnly Property AlertDetails As AlertViewModel
            Get
                Return Selection.FirstOrDefault()
            End Get
        End Property

        Public Property CurrentItem As AlertViewModel
            Get
                Return _currentItem
            End Get
            Set(value As AlertViewModel)
                _currentItem = value
                NotifyPropertyChanged(_currentItem)
            End Set
        End Property

        Public ReadOnly Property SelectedAlertDetails As AlertViewModel
            Get
                ' Never returns Nothing. With an empty selection the shared "(No alert selected)"
                ' placeholder is shown; otherwise the first selected alert is. The value is
                ' computed, so changes to Selection do not raise a notification for it;
                ' SelectionChangedAction and SelectRecentAlertAction raise it by name.
                Return If(Selection.Count = 0, _defaultDetails, Selection.First())
            End Get
        End Property

        Public Property IsAllAlertsSelected As Boolean
            Get
                Return _isAllAlertsSelected
            End Get
            Set(value As Boolean)
                SetProperty(_isAllAlertsSelected, value)
            End Set
        End Property

        Public Property IsInformationalSelected As Boolean
            Get
                Return _isInformationalSelected
            End Get
            Set(value As Boolean)
                SetProperty(_isInformationalSelected, value)
            End Set
        End Property

        Public Property IsWarningSelected As Boolean
            Get
                Return _isWarningSelected
            End Get
            Set(value As Boolean)
                SetProperty(_isWarningSelected, value)
            End Set
        End Property

        Public Property IsErrorSelected As Boolean
            Get
                Return _isErrorSelected
            End Get
            Set(value As Boolean)
                SetProperty(_isErrorSelected, value)
            End Set
        End Property

        Public Property IsCriticalSelected As Boolean
            Get
                Return _isCriticalSelected
            End Get
            Set(value As Boolean)
                SetProperty(_isCriticalSelected, value)
            End Set
        End Property

#Region "Backing Fields"

        ''' <summary>
        ''' Cache of alert lists keyed by computer id. SetProperties fills the entry for the current
        ''' ObjectId, and the command actions remove it to force a fresh query on the next load.
        ''' </summary>
        <Attributes.DataTileBackingField>
        Private _alertsLists As IDictionary(Of Integer, ObservableCollection(Of AlertViewModel)) = New Dictionary(Of Integer, ObservableCollection(Of AlertViewModel))

        <DataboundViewProperty>
        Public ReadOnly Property Alerts As ObservableCollection(Of AlertViewModel)
            Get
                ' Returns Nothing, not an empty list, until alerts for the current ObjectId have
                ' been cached; every count property below guards against that.
                Return If(_alertsLists.ContainsKey(ObjectId), _alertsLists(ObjectId), Nothing)
            End Get
        End Property

#End Region

#Region "Observables"

        <DataboundViewProperty>
        Public ReadOnly Property TotalAlertsCount As Integer
            Get
                ' Counts are computed on each read from the cached list, so they only reach the
                ' view when a property-changed notification is raised, such as the one in
                ' SetProperties' Finally block.
                Return If(Alerts Is Nothing, 0, Alerts.Count)
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property InfoAlertsCount As Integer
            Get
                ' Filters on the enum value mapped in GetAlerts, not on display text. For example,
                ' a list of 3 Informational and 2 Critical alerts gives 3 here and 2 in
                ' CriticalAlertsCount.
                Return If(Alerts Is Nothing, 0, Alerts.Where(Function(a) a.AlertSeverity = AlertSeverityProper.Informational).Count)
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property WarningAlertsCount As Integer
            Get
                Return If(Alerts Is Nothing, 0, Alerts.Where(Function(a) a.AlertSeverity = AlertSeverityProper.Warning).Count)
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property ErrorAlertsCount As Integer
            Get
                Return If(Alerts Is Nothing, 0, Alerts.Where(Function(a) a.AlertSeverity = AlertSeverityProper.Error).Count)
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property CriticalAlertsCount As Integer
            Get
                Return If(Alerts Is Nothing, 0, Alerts.Where(Function(a) a.AlertSeverity = AlertSeverityProper.Critical).Count)
            End Get
        End Property

#End Region

#Region "Commands"

        ''' <summary>
        ''' Each command is created once per instance and handed out by a read-only property, so the
        ''' view always binds to the same ICommand object.
        ''' </summary>
        Private _deleteAlertCommand As ICommand = New RelayCommand(AddressOf DeleteAlertAction)

        Private _ignoreAlertCommand As ICommand = New RelayCommand(AddressOf IgnoreAlertAction)

        Private _filterByAlertSeverityCommand As ICommand = New RelayCommand(AddressOf FilterByAlertSeverityAction)

        Private _selectRecentAlertCommand As ICommand = New RelayCommand(AddressOf SelectRecentAlertAction)

        Private _selectionChangedCommand As ICommand = New RelayCommand(AddressOf SelectionChangedAction)

        Private _createTicketCommand As ICommand = New RelayCommand(AddressOf CreateTicketAction)

        Private _refreshCommand As ICommand = New RelayCommand(AddressOf RefreshAction)

        Private Sub FilterByAlertSeverityAction(Param As Object)
            ' A Nothing parameter clears the grid filter, which is how the "all alerts" choice is
            ' applied.
            If Param Is Nothing Then
                Me.FilterCriteria = Nothing
                Return
            End If

            ' The parameter must be a boxed AlertSeverityProper. A boxed value of another type,
            ' such as a plain Integer, makes DirectCast throw InvalidCastException.
            Dim AlertSeverity As AlertSeverityProper = DirectCast(Param, AlertSeverityProper)
            Dim displayText As String

            Select Case AlertSeverity
                ' Nothing here stands for the enum's default (zero) value. Select Case takes the
                ' first matching branch, so a parameter equal to it leaves FilterCriteria as it
                ' was.
                Case Nothing
                    Exit Select
                Case AlertSeverityProper.Informational
                    ' The grid criterion compares the AlertSeverity column with the enum's
                    ' display-text attribute rather than the enum value, so the column is matched
                    ' by the text the grid works with.
                    displayText = AttributeHelpers.GetDisplayTextAttribute(AlertSeverityProper.Informational)
                    Me.FilterCriteria = New DevExpress.Data.Filtering.BinaryOperator("AlertSeverity", displayText, DevExpress.Data.Filtering.BinaryOperatorType.Equal)
                Case AlertSeverityProper.Warning
                    displayText = AttributeHelpers.GetDisplayTextAttribute(AlertSeverityProper.Warning)
                    Me.FilterCriteria = New DevExpress.Data.Filtering.BinaryOperator("AlertSeverity", displayText, DevExpress.Data.Filtering.BinaryOperatorType.Equal)
                Case AlertSeverityProper.Error
                    displayText = AttributeHelpers.GetDisplayTextAttribute(AlertSeverityProper.Error)
                    Me.FilterCriteria = New DevExpress.Data.Filtering.BinaryOperator("AlertSeverity", displayText, DevExpress.Data.Filtering.BinaryOperatorType.Equal)
                Case AlertSeverityProper.Critical
                    displayText = AttributeHelpers.GetDisplayTextAttribute(AlertSeverityProper.Critical)
                    Me.FilterCriteria = New DevExpress.Data.Filtering.BinaryOperator("AlertSeverity", displayText, DevExpress.Data.Filtering.BinaryOperatorType.Equal)

            End Select
        End Sub

        Public ReadOnly Property DeleteAlertCommand As ICommand
            Get
                Return _deleteAlertCommand
            End Get
        End Property

        Public ReadOnly Property IgnoreAlertCommand As ICommand
            Get
                Return _ignoreAlertCommand
            End Get
        End Property

        Public ReadOnly Property FilterByAlertSeverityCommand As ICommand
            Get
                Return _filterByAlertSeverityCommand
            End Get
        End Property

        Public ReadOnly Property SelectRecentAlertCommand As ICommand
            Get
                Return _selectRecentAlertCommand
            End Get
        End Property

        Public ReadOnly Property SelectionChangedCommand As ICommand
            Get
                Return _selectionChangedCommand
            End Get
        End Property

        Private Sub SelectionChangedAction(Param As Object)
            ' Selection is changed by the grid directly, so the details panel is told to re-read
            ' SelectedAlertDetails whenever the grid reports a selection change.
            NotifyPropertyChanged("SelectedAlertDetails")
        End Sub

        Public ReadOnly Property CreateTicketCommand As ICommand
            Get
                Return _createTicketCommand
            End Get
        End Property

        Public Overrides ReadOnly Property RefreshCommand As ICommand
            Get
                Return _refreshCommand
            End Get
        End Property

#End Region

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub


#Region "Command Actions"

        Private Async Sub DeleteAlertAction(Param As Object)

            ' With nothing selected, no dialog appears and nothing is published. Choosing Cancel
            ' also exits before any message is sent.
            If Not Me.Selection.Count = 0 Then
                If DialogService.ShowDialog(Localization.LocalizationService.Instance.GetString("AlertsTile", "DeleteAlertMessage"), Localization.LocalizationService.Instance.GetString("AlertsTile", "DeleteAlertTitle"), IDialogService.DialogButtons.OKCancel) = IDialogService.DialogResult.Cancel Then
                    Exit Sub
                Else
                    For Each Alert As AlertViewModel In Me.Selection
                        Dim Message = New MireVia.MessagingService.InternalCommands.Alert.DeleteMessage(Alert.AlertId)
                        ' One DeleteMessage per selected alert is published on the messaging
                        ' service. The local list is not edited here; it is rebuilt from the
                        ' database below.
                        MessagingService.Publish(Message)
                    Next

                    ' Dropping the cached entry makes SetProperties see ObjectId as missing and
                    ' query again, even though Load is called with getNewData False.
                    ComputerScreen.Classes.UtilityMethods.TryRemove(_alertsLists, ObjectId)

                    Await Load(False, False)
                End If
            End If

        End Sub

        Private Async Sub IgnoreAlertAction(Param As Object)

            If Not Me.Selection.Count = 0 Then
                If DialogService.ShowDialog(String.Format(Localization.LocalizationService.Instance.GetString("AlertsTile", "IgnoreAlertMessage")), Localization.LocalizationService.Instance.GetString("AlertsTile", "IgnoreAlertTitle"), IDialogService.DialogButtons.OKCancel) = IDialogService.DialogResult.Cancel Then
                    Exit Sub
                Else
                    For Each Alert As AlertViewModel In Me.Selection
                        ' Carries the alert's own fields plus this tile's client, location and
                        ' computer ids, so the receiver has the full alert without reading it
                        ' again.
                        Dim Message As MireVia.MessagingService.InternalCommands.IInternalCommandMessage = New MireVia.MessagingService.InternalCommands.Alert.IgnoreAlert(Alert.AlertId, Alert.MonitorId, GeneralComputerInfo.ComputerClientId, GeneralComputerInfo.ComputerLocationId, ObjectId, 0, Alert.AlertDate, Alert.AlertSeverity, Alert.AlertSource, Alert.AlertMessage, String.Empty)
                        MessagingService.Publish(Message)
                    Next

                    ComputerScreen.Classes.UtilityMethods.TryRemove(_alertsLists, ObjectId)

                    Await Load(False, False)
                End If
            End If

        End Sub

        Private Async Sub SelectRecentAlertAction(param As Object)

            ' Loads without forcing new data, so an already cached list is reused. A list is only
            ' queried here when none is cached for ObjectId.
            Await Load(False, False)

            If Me.Alerts IsNot Nothing AndAlso Me.Alerts.Count > 0 Then
                Me.Selection.Clear()

                Try
                    ' The parameter must be a boxed Integer alert id. Any other type throws
                    ' InvalidCastException, which the Catch below logs together with the raw
                    ' parameter.
                    Dim recentAlert As AlertViewModel = Me.Alerts.FirstOrDefault(Function(x) x.AlertId = DirectCast(param, Integer))
                    ' If the id is not in the list, Selection stays empty. FocusedRow then becomes
                    ' Nothing and SelectedAlertDetails shows the placeholder.
                    If recentAlert IsNot Nothing Then Me.Selection.Add(recentAlert)
                    Me.FocusedRow = Me.Selection.LastOrDefault()

                    Me.NotifyPropertyChanged("SelectedAlertDetails")
                Catch ex As Exception
                    g_Logger.LogException(ex, $"ALERT_ID={param}")
                End Try
            End If

        End Sub

        Private Async Sub CreateTicketAction(Param As Object)
            If Not Me.Selection.Count = 0 Then
                ' Maps each new ticket id to the alert it was created from, for the TicketData
                ' insert and the optional ticket windows below. Dictionary.Add throws
                ' ArgumentException if the same TicketId is read for two messages.
                Dim dict As New Dictionary(Of Integer, AlertViewModel)

                If DialogService.ShowDialog(Localization.LocalizationService.Instance.GetString("AlertsTile", "CreateAlertTicketMessage"), Localization.LocalizationService.Instance.GetString("AlertsTile", "CreateAlertTicketTitle"), IDialogService.DialogButtons.OKCancel) = IDialogService.DialogResult.Cancel Then
                    Exit Sub
                Else
                    For Each Alert As AlertViewModel In Me.Selection
                        ' Every ticket is opened at Low priority and Level1 under the current
                        ' user. Its due, start, contact and update dates are all set to the local
                        ' time it was built, and its subject is the alert's source.
                        Dim Message = New MireVia.MessagingService.InternalCommands.Ticket.CreateMessage With {
                            .MonitorId = Alert.MonitorId,
                            .ComputerId = ObjectId,
                            .ClientId = GeneralComputerInfo.ComputerClientId,
                            .LocationId = GeneralComputerInfo.ComputerLocationId,
                            .Status = EvvaLinCommon.ManagedEnums.Status.StatusOpen,
                            .Priority = EvvaLinCommon.ManagedEnums.Priority.Low,
                            .UserId = g_Permissions.User.UserID,
                            .DueDate = Now(),
                            .StartedDate = Now(),
                            .ContactDate = Now(),
                            .UpdateDate = Now(),
                            .RequesterEmail = g_Permissions.User.Email,
                            .Level = EvvaLinCommon.ManagedEnums.TicketLevel.Level1,
                            .Subject = Alert.AlertSource,
                            .CCEmail = String.Empty
                        }

                        MessagingService.Publish(Message)

                        ' TicketId is read from the message after Publish, so the key is whatever
                        ' value the message holds once publishing returns.
                        dict.Add(Message.TicketId, Alert)

                        ' The alert is deleted as soon as its ticket message is sent. Its details
                        ' survive only through the TicketData row written below.
                        MessagingService.Publish(New MireVia.MessagingService.InternalCommands.Alert.DeleteMessage(Alert.AlertId))
                    Next

                    Dim q As New EvvaLin.Interfaces.ParameterizedQuery
                    ' Builds a single multi-row INSERT with numbered parameters. For two alerts
                    ' the text ends as
                    ' VALUES(@Key0,@DataType0,@Data0,@Address0),(@Key1,@DataType1,@Data1,@Address1),
                    ' and the trailing comma is trimmed before the semicolon is added.
                    q.Query = "INSERT INTO TicketData (`TicketID`,`DataType`,`Data`,`Address`) VALUES"

                    Dim i As Integer = 0
                    For Each kvp In dict
                        With q
                            .Query &= $"(@Key{i},@DataType{i},@Data{i},@Address{i}),"
                            .Parameters.Add(New EvvaLin.Interfaces.QueryParameter($"@Key{i}", kvp.Key.ToString))
                            .Parameters.Add(New EvvaLin.Interfaces.QueryParameter($"@DataType{i}", "1"))
                            ' The Data value is a CRLF-separated block of monitor name, monitor
                            ' id, alert time and message, one item per line, each line ending with
                            ' CRLF.
                            .Parameters.Add(New EvvaLin.Interfaces.QueryParameter($"@Data{i}", $"Monitor: {kvp.Value.MonitorName}{vbCrLf}MonitorID: {kvp.Value.MonitorId}{vbCrLf}Time: {kvp.Value.AlertDate}{vbCrLf}Message: {kvp.Value.AlertMessage}{vbCrLf}"))
                            .Parameters.Add(New EvvaLin.Interfaces.QueryParameter($"@Address{i}", String.Empty))
                        End With
                        i += 1
                    Next

                    With q
                        ' Each row appends a trailing comma, so the last one is removed here. The
                        ' guard on Selection.Count means dict has at least one entry, so the
                        ' statement always has at least one VALUES row.
                        .Query = .Query.TrimEnd(","c)
                        .Query &= ";"
                    End With

                    objdbfrm.ParameterizedNonQuery(q, False)

                    ComputerScreen.Classes.UtilityMethods.TryRemove(_alertsLists, ObjectId)

                    Await Load(False, False)

                    ' The setting must convert to Boolean, such as "True" or "False". When it is
                    ' true, one ticket view message is published per created ticket id after the
                    ' list has been reloaded.
                    If Convert.ToBoolean(objConfig.Windows("OpenTicket")) Then
                        For Each Key In dict.Keys
                            Dim Message As MireVia.MessagingService.InternalCommands.IInternalCommandMessage = New MireVia.MessagingService.InternalCommands.Ticket.LegacyViewMessage(Key, ObjectId, String.Empty, 0, String.Empty, 0, String.Empty, String.Empty, 0, String.Empty, 0, String.Empty, String.Empty, String.Empty, Date.MinValue, Nothing, Date.MinValue, 0, 0, g_Permissions.User.UserID)
                            MessagingService.Publish(Message)
                        Next
                    End If
                End If
            End If
        End Sub

        Private Async Sub RefreshAction(param As Object)
            Try

                ' Ids are saved before reloading because Load(True, True) replaces the cached list
                ' with new AlertViewModel objects, so the old instances would no longer be in
                ' Alerts.
                Dim selectedAlertIds As List(Of Integer) = Selection.Select(Function(a) a.AlertId).ToList

                Await Load(True, True)

                Selection.Clear()

                For Each selectedAlertId In selectedAlertIds
                    ' Alerts that vanished in the reload are dropped from the selection. If Alerts
                    ' is Nothing after the load and ids were saved, this throws and the Catch logs
                    ' it.
                    Dim selectedAlert As AlertViewModel = Alerts.FirstOrDefault(Function(a) a.AlertId = selectedAlertId)
                    If selectedAlert IsNot Nothing Then Selection.Add(selectedAlert)
                Next

                ' Focus goes to the last restored alert, or Nothing when none survived. This
                ' mirrors what SelectRecentAlertAction does.
                FocusedRow = Selection.LastOrDefault
            Catch ex As Exception
                g_Logger.LogException(ex)
            End Try
        End Sub

#End Region

#Region "Methods"

        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task

            Try
                Using unitOfWork = GetUnitOfWork()
                    ' The first load for a computer always queries. Later calls query again only
                    ' when getNewData is True; otherwise the cached list is kept.
                    If Not _alertsLists.ContainsKey(Me.ObjectId) Then
                        _alertsLists.Add(Me.ObjectId, Await GetAlerts(unitOfWork))
                    ElseIf getNewData Then
                        ' GetAlerts rethrows on failure, so a failed query leaves the previous
                        ' cached list in place instead of replacing it.
                        _alertsLists(Me.ObjectId) = Await GetAlerts(unitOfWork)
                    End If

                End Using

            Catch ex As Exception
                ComputerScreen.Classes.UtilityMethods.LogException("AlertsNormalTile.SetProperties", ex)
            Finally
                ' Runs even when loading failed, so bound views re-read Alerts and the counts
                ' either way.
                MyBase.NotifyViewPropertiesChanged()
            End Try
        End Function

        ''' <summary>
        ''' Creates and returns a list of alerts using the provided unit of work.
        ''' </summary>
        ''' <param name="unitOfWork">The unit of work.</param>
        ''' <returns>A list of alerts.</returns>
        Private Async Function GetAlerts(unitOfWork As IUnitOfWork) As Task(Of ObservableCollection(Of AlertViewModel))
            Try
                ' Set before the query runs, so it records when the fetch started rather than when
                ' it finished.
                Me.DataAccessDate = DateTime.Now

                Dim items As New List(Of AlertViewModel)

                ' The LEFT JOIN keeps alerts whose AgentID has no matching agent. Their MonitorId
                ' and MonitorName come back as DBNull and are replaced below.
                Dim ds = Await AsyncHelpers.GetDataSetAsync($"SELECT `alerts`.`AlertID` AS `Id`, `alerts`.`AlertDate` AS `Date`, `alerts`.`Message` AS `Message`, `alerts`.`Severity` AS `Severity`, `alerts`.`Source` AS `Source`, `agents`.`AgentID` AS `MonitorId`, `agents`.`Name` AS `MonitorName` FROM `alerts` LEFT JOIN `agents` ON (`alerts`.`AgentID` = `agents`.`AgentID`) WHERE `alerts`.`ComputerID` = {Me.ObjectId};")
                Using ds
                    ' An unpopulated result gives an empty collection rather than Nothing. The
                    ' tile then shows zero alerts instead of keeping Alerts as Nothing.
                    If Not SqlHelper.IsDataSetPopulated(ds) Then Return New ObservableCollection(Of AlertViewModel)

                    For Each row As DataRow In ds.Tables(0).Rows
                        Dim vm As New AlertViewModel With
                            {
                                .AlertDate = row.Field(Of DateTime)("Date"),
                                .AlertId = row.Field(Of Integer)("Id"),
                                .AlertMessage = row.Field(Of String)("Message"),
                                .AlertSeverity = HelperMethods.GetAlertSeverityProper(row.Field(Of Integer)("Severity")),
                                .AlertSource = row.Field(Of String)("Source"),
                                .MonitorId = If(row.IsNull("MonitorId"), 0, row.Field(Of Integer)("MonitorId")),
                                .MonitorName = If(row.IsNull("MonitorName"), "N/A", row.Field(Of String)("MonitorName"))
                            }

                        ' Keeps only the text before the first NUL character, skipping empty
                        ' pieces. For example, "Disk\0C:" becomes "Disk". A null or
                        ' whitespace-only source is left as it is.
                        If Not String.IsNullOrWhiteSpace(vm.AlertSource) Then vm.AlertSource = vm.AlertSource.Split({Convert.ToChar(0)}, StringSplitOptions.RemoveEmptyEntries)(0)

                        items.Add(vm)
                    Next

                End Using

                Return New ObservableCollection(Of AlertViewModel)(items)
            Catch ex As Exception
                ' The exception is logged here and rethrown, so SetProperties also logs it and
                ' skips updating the cache.
                g_Logger.LogException(ex)
                Throw
            End Try
        End Function

#End Region

    End Class

End Namespace
