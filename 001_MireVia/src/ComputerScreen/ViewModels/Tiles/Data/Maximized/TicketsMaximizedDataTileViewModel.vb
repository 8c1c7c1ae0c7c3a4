' Shows the ticket grid for a single computer on the maximized tile, including per-computer ticket
' counts and commands that act on the selected tickets. SetProperties builds the list source and
' records the counts for the current ObjectId. Most ticket actions do not change data directly:
' they publish a message through MessagingService for each selected ticket. Each legacy message
' carries LegacyTicketFormClosingHandler as its callback, and that handler triggers RefreshCommand
' when the ticket form closes. Delete and create refresh as soon as their work is done, and the
' filter commands only replace FilterCriteria and the button select-state flags.
Imports System.Windows.Input

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
Public Class TicketsMaximizedDataTileViewModel
    Inherits BaseClasses.ComputerScreenMaximizedDataTileViewModelBase

    ''' <summary>
    ''' Builds every command up front, so the command properties only return stored instances. Most
    ''' can-execute checks combine the TicketUpdate permission with the current Selection. Create
    ''' and delete check their own permissions instead.
    ''' </summary>
    Public Sub New(generalComputerInfo As Classes.GeneralComputerInfo, unitOfWorkFactory As EvvaLin.Data.Access.Interfaces.IUnitOfWorkFactory, dialogService As IxbeDor.Services.IDialogService)
        MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)

        ' Create and delete check TicketCreate and TicketDelete directly, not through
        ' UserHasTicketUpdatePermission, so a user can hold one of them without TicketUpdate.
        _ticketCreateCommand = New IxbeDor.RelayCommand(AddressOf TicketCreateAction, Function(param) g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.TicketCreate))
        _ticketReplyCommand = New IxbeDor.RelayCommand(AddressOf TicketReplyAction, AddressOf UserHasTicketUpdatePermission)
        _ticketCommentCommand = New IxbeDor.RelayCommand(AddressOf TicketCommentAction, AddressOf UserHasTicketUpdatePermission)
        ' View, the open-window commands and the filter commands pass Nothing where the other
        ' commands pass a can-execute predicate.
        _ticketViewCommand = New IxbeDor.RelayCommand(AddressOf TicketViewAction, Nothing, Nothing, False, Nothing)
        _ticketOpenCommand = New IxbeDor.RelayCommand(AddressOf TicketOpenAction, AddressOf CanOpenTicket)
        _ticketElevateCommand = New IxbeDor.RelayCommand(AddressOf TicketElevateAction, AddressOf CanElevateTicket)
        _ticketStallCommand = New IxbeDor.RelayCommand(AddressOf TicketStallAction, AddressOf CanStallTicket)
        _ticketFinishCommand = New IxbeDor.RelayCommand(AddressOf TicketFinishAction, AddressOf CanFinishTicket)
        _ticketDeleteCommand = New IxbeDor.RelayCommand(AddressOf TicketDeleteAction, Function(param) g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.TicketDelete))
        _ticketAssignCommand = New IxbeDor.RelayCommand(AddressOf TicketAssignAction, AddressOf UserHasTicketUpdatePermission)
        _ticketToggleTimerCommand = New IxbeDor.RelayCommand(AddressOf TicketToggleTimerAction, AddressOf CanToggleTimer)
        _ticketCombineCommand = New IxbeDor.RelayCommand(AddressOf TicketCombineAction, AddressOf CanCombineTickets)
        _openClientCommand = New IxbeDor.RelayCommand(AddressOf OpenClientAction, Nothing, Nothing, False, Nothing)
        _openLocationCommand = New IxbeDor.RelayCommand(AddressOf OpenLocationAction, Nothing, Nothing, False, Nothing)
        _openTicketCommand = New IxbeDor.RelayCommand(AddressOf OpenTicketAction, Nothing, Nothing, False, Nothing)
        _filterByTicketStatusCommand = New IxbeDor.RelayCommand(AddressOf FilterByTicketStatusAction, Nothing, Nothing, False, Nothing)
        _filterNewTicketsCommand = New IxbeDor.RelayCommand(AddressOf FilterNewTicketsAction, Nothing, Nothing, False, Nothing)
        _filterOpenTicketsCommand = New IxbeDor.RelayCommand(AddressOf FilterOpenTicketsAction, Nothing, Nothing, False, Nothing)
        _filterClosed7DaysCommand = New IxbeDor.RelayCommand(AddressOf FilterClosed7DaysAction, Nothing, Nothing, False, Nothing)
        _filterCreated7DaysCommand = New IxbeDor.RelayCommand(AddressOf FilterCreated7DaysAction, Nothing, Nothing, False, Nothing)
    End Sub

    Public Property DialogService As IxbeDor.Services.IDialogService = New IxbeDor.Services.DialogService()

    ''' <summary>
    ''' Only one of these four flags is meant to be True at a time. Each filter action sets one to
    ''' True and clears the other three, and All starts as the selected state.
    ''' </summary>
    Public Property AllTicketsInitialSelectState As Boolean = True
    Public Property NewTicketsInitialSelectState As Boolean = False
    Public Property OpenTicketsInitialSelectState As Boolean = False
    Public Property ClosedTicketsInitialSelectState As Boolean = False

    ''' <summary>
    ''' Bound as the grid's filter. Nothing shows every ticket, and the filter actions replace the
    ''' whole criteria object each time.
    ''' </summary>
    Private _filterCriteria As DevExpress.Data.Filtering.CriteriaOperator
    Public Property FilterCriteria As DevExpress.Data.Filtering.CriteriaOperator
        Get
            Return _filterCriteria
        End Get
        Set(value As DevExpress.Data.Filtering.CriteriaOperator)
            SetProperty(_filterCriteria, value)
        End Set
    End Property

    Private _focusedRow As TicketViewModel
    Public Property FocusedRow As TicketViewModel
        Get
            Return _focusedRow
        End Get
        Set(value As TicketViewModel)
            SetProperty(_focusedRow, value)
        End Set
    End Property

    ''' <summary>
    ''' Read-only, so the view fills and empties this one instance. Every can-execute check and
    ''' ticket action reads the current selection from it.
    ''' </summary>
    Private ReadOnly _selection As New ObjectModel.ObservableCollection(Of EvvaLin.Data.Access.ViewModels.TicketExtendedViewModel)()
    Public ReadOnly Property Selection As ObjectModel.ObservableCollection(Of EvvaLin.Data.Access.ViewModels.TicketExtendedViewModel)
        Get
            Return _selection
        End Get
    End Property

    Private _currentColumn As DevExpress.Xpf.Grid.ColumnBase
    Public Property CurrentColumn As DevExpress.Xpf.Grid.ColumnBase
        Get
            Return _currentColumn
        End Get
        Set(value As DevExpress.Xpf.Grid.ColumnBase)
            SetProperty(_currentColumn, value)
        End Set
    End Property

#Region "Can Command Execute Methods"

    ''' <summary>
    ''' Enabled when at least one selected ticket is not Open or is owned by another user, and only
    ''' if the user has TicketUpdate. TicketOpenAction applies the same test, so only those tickets
    ''' get a message.
    ''' </summary>
    Private Function CanOpenTicket(param As Object) As Boolean
        Return Selection.Any(Function(t) (t.TicketStatusId <> EvvaLinCommon.ManagedEnums.TicketStatuses.Open OrElse t.TicketOwnerId <> g_Permissions.User.UserID) AndAlso UserHasTicketUpdatePermission(Nothing))
    End Function

    ''' <summary>
    ''' Level 5 counts as the ceiling: a ticket at level 4 qualifies and one at level 5 does not.
    ''' TicketElevateAction applies the same filter.
    ''' </summary>
    Private Function CanElevateTicket(param As Object) As Boolean
        Return Selection.Any(Function(t) t.TicketLevel < 5 AndAlso UserHasTicketUpdatePermission(Nothing))
    End Function

    ''' <summary>
    ''' True if any selected ticket is not already Stalled. A selection where every ticket is
    ''' already stalled leaves the command disabled.
    ''' </summary>
    Private Function CanStallTicket(param As Object) As Boolean
        Return Selection.Any(Function(t) t.TicketStatusId <> EvvaLinCommon.ManagedEnums.TicketStatuses.Stalled AndAlso UserHasTicketUpdatePermission(Nothing))
    End Function

    ''' <summary>
    ''' True if any selected ticket is not already Resolved. TicketFinishAction skips the resolved
    ''' ones.
    ''' </summary>
    Private Function CanFinishTicket(param As Object) As Boolean
        Return Selection.Any(Function(t) t.TicketStatusId <> EvvaLinCommon.ManagedEnums.TicketStatuses.Resolved AndAlso UserHasTicketUpdatePermission(Nothing))
    End Function

    ''' <summary>
    ''' Needs at least two selected tickets and the update permission, and no selected ticket may
    ''' have a nonzero ExternalId. One such ticket disables combining for the whole selection.
    ''' </summary>
    Private Function CanCombineTickets(param As Object) As Boolean
        Return Selection.Count > 1 AndAlso UserHasTicketUpdatePermission(Nothing) AndAlso Not Selection.Any(Function(t) t.ExternalId <> 0)
    End Function

    ''' <summary>
    ''' The timer applies to exactly one ticket, and only while its status is Open.
    ''' </summary>
    Private Function CanToggleTimer(param As Object) As Boolean
        If Selection.Count <> 1 OrElse Not UserHasTicketUpdatePermission(Nothing) Then Return False

        Return Selection.First().TicketStatusId = EvvaLinCommon.ManagedEnums.TicketStatuses.Open
    End Function

#End Region

#Region "Tickets Property"

    ''' <summary>
    ''' The getter returns the async wrapper built in SetProperties. The setter only acts on
    ''' Nothing: it cleans up the wrapper and drops both sources, and any other value is ignored.
    ''' </summary>
    <EvvaLinCommon.DataboundViewProperty>
    Public Property Tickets() As EvvaLinListSource
        Get
            Return _asyncListSource
        End Get
        Private Set(value As EvvaLinListSource)
            If value Is Nothing Then
                If _asyncListSource IsNot Nothing Then
                    _asyncListSource.Cleanup()
                    _asyncListSource = Nothing
                End If
                _ticketsListSource = Nothing
            End If
        End Set
    End Property
    ''' <summary>
    ''' Wraps _ticketsListSource. It is replaced together with that source and cleaned up before
    ''' each replacement.
    ''' </summary>
    Private _asyncListSource As EvvaLinListSource
    ''' <summary>
    ''' Holds the computer the data was loaded for. SetProperties compares its ComputerId with
    ''' ObjectId to decide whether to reload. Setting it to Nothing forces the next load to rebuild
    ''' it.
    ''' </summary>
    Private _ticketsListSource As ComputerTicketsListSource

#End Region

#Region "Tickets Count Property"

    ''' <summary>
    ''' Counts are cached per computer, keyed by ObjectId, so the same view model can switch
    ''' computers without losing earlier counts.
    ''' </summary>
    <ComputerScreen.Attributes.DataTileBackingField>
    Private _allTicketsCounts As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)()

    ''' <summary>
    ''' Reads the cached count for the current computer and gives 0 when SetProperties has not yet
    ''' stored one. NewTicketsCount, OpenTicketsCount and ClosedTicketsCount follow the same
    ''' pattern.
    ''' </summary>
    <EvvaLinCommon.DataboundViewProperty>
    Public ReadOnly Property AllTicketsCount() As Integer
        Get
            Return If(_allTicketsCounts.ContainsKey(ObjectId), _allTicketsCounts(ObjectId), 0)
        End Get
    End Property

    <ComputerScreen.Attributes.DataTileBackingField>
    Private _newTicketsCounts As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)()

    <EvvaLinCommon.DataboundViewProperty>
    Public ReadOnly Property NewTicketsCount() As Integer
        Get
            Return If(_newTicketsCounts.ContainsKey(ObjectId), _newTicketsCounts(ObjectId), 0)
        End Get
    End Property

    <ComputerScreen.Attributes.DataTileBackingField>
    Private _openTicketsCounts As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)()

    <EvvaLinCommon.DataboundViewProperty>
    Public ReadOnly Property OpenTicketsCount() As Integer
        Get
            Return If(_openTicketsCounts.ContainsKey(ObjectId), _openTicketsCounts(ObjectId), 0)
        End Get
    End Property

    <ComputerScreen.Attributes.DataTileBackingField>
    Private _closedTicketsCounts As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)()

    <EvvaLinCommon.DataboundViewProperty>
    Public ReadOnly Property ClosedTicketsCount() As Integer
        Get
            Return If(_closedTicketsCounts.ContainsKey(ObjectId), _closedTicketsCounts(ObjectId), 0)
        End Get
    End Property

#End Region

#Region "Ticket Command Properties"

    Private _ticketCreateCommand As ICommand
    Private _ticketReplyCommand As ICommand
    Private _ticketCommentCommand As ICommand
    Private _ticketViewCommand As ICommand
    Private _ticketOpenCommand As ICommand
    Private _ticketElevateCommand As ICommand
    Private _ticketStallCommand As ICommand
    Private _ticketFinishCommand As ICommand
    Private _ticketDeleteCommand As ICommand
    Private _ticketAssignCommand As ICommand
    Private _ticketToggleTimerCommand As ICommand
    Private _ticketCombineCommand As ICommand
    Private _openClientCommand As ICommand
    Private _openLocationCommand As ICommand
    Private _openTicketCommand As ICommand
    Private _filterByTicketStatusCommand As ICommand
    Private _filterNewTicketsCommand As ICommand
    Private _filterOpenTicketsCommand As ICommand
    Private _filterClosed7DaysCommand As ICommand
    Private _filterCreated7DaysCommand As ICommand

#End Region

#Region "Ticket Command Implementations"

    Public ReadOnly Property TicketCreateCommand As ICommand
        Get
            Return _ticketCreateCommand
        End Get
    End Property
    ''' <summary>
    ''' Passes -1 as the ticket id together with the current computer's ObjectId. The tile then
    ''' refreshes right away, without waiting for a form callback.
    ''' </summary>
    Private Sub TicketCreateAction(sender As Object)
        objFrmMain.OpenWindow_Ticket(-1, Nothing, ObjectId)
        RefreshCommand.Execute(Nothing)
    End Sub

    Public ReadOnly Property TicketReplyCommand As ICommand
        Get
            Return _ticketReplyCommand
        End Get
    End Property
    ''' <summary>
    ''' Publishes one legacy reply message per selected ticket. This message passes the row's
    ''' ClientName, while the other legacy messages look the name up with getClientName and fall
    ''' back to "Not Selected".
    ''' </summary>
    Private Sub TicketReplyAction(sender As Object)
        If Selection.Count = 0 Then Exit Sub

        For Each ticket In Selection
            ' A ticket with no due date sends DateTime of the Nullable default, not an absent
            ' value. The callback lets the closing ticket form refresh this tile.
            Dim message As MireVia.MessagingService.InternalCommands.IInternalCommandMessage = New MireVia.MessagingService.InternalCommands.Ticket.LegacyReplyMessage(ticket.TicketId, ObjectId, modDBaseHelper.getComputerName(ObjectId), ticket.ClientId, ticket.ClientName, 0, "", ticket.Subject, ticket.TicketStatusId, ticket.TicketStatus, ticket.TicketPriorityId, ticket.TicketPriority, ticket.TicketOwner, ticket.TicketEmail, ticket.StartedDate.DateTime, ticket.TicketDueDate.GetValueOrDefault().DateTime, ticket.UpdateDate.DateTime, 0, 0, g_Permissions.User.UserID) With {.Callback = AddressOf LegacyTicketFormClosingHandler}
            Me.MessagingService.Publish(message)
        Next
    End Sub

    Public ReadOnly Property TicketCommentCommand As ICommand
        Get
            Return _ticketCommentCommand
        End Get
    End Property
    ''' <summary>
    ''' Sends one legacy comment message per selected ticket, using the same argument layout as the
    ''' other legacy messages.
    ''' </summary>
    Private Sub TicketCommentAction(sender As Object)
        If Selection.Count = 0 Then Exit Sub

        For Each ticket In Selection
            Dim message As MireVia.MessagingService.InternalCommands.IInternalCommandMessage = New MireVia.MessagingService.InternalCommands.Ticket.LegacyCommentMessage(ticket.TicketId, ObjectId, modDBaseHelper.getComputerName(ObjectId), ticket.ClientId, modDBaseHelper.getClientName(ticket.ClientId, "Not Selected"), 0, "", ticket.Subject, ticket.TicketStatusId, ticket.TicketStatus, ticket.TicketPriorityId, ticket.TicketPriority, ticket.TicketOwner, ticket.TicketEmail, ticket.StartedDate.DateTime, ticket.TicketDueDate.GetValueOrDefault().DateTime, ticket.UpdateDate.DateTime, 0, 0, g_Permissions.User.UserID) With {.Callback = AddressOf LegacyTicketFormClosingHandler}
            Me.MessagingService.Publish(message)
        Next
    End Sub

    Public ReadOnly Property TicketViewCommand As ICommand
        Get
            Return _ticketViewCommand
        End Get
    End Property
    Private Sub TicketViewAction(sender As Object)
        If Selection.Count = 0 Then Exit Sub

        For Each ticket In Selection
            Dim message As MireVia.MessagingService.InternalCommands.IInternalCommandMessage = New MireVia.MessagingService.InternalCommands.Ticket.LegacyViewMessage(ticket.TicketId, ObjectId, modDBaseHelper.getComputerName(ObjectId), ticket.ClientId, modDBaseHelper.getClientName(ticket.ClientId, "Not Selected"), 0, "", ticket.Subject, ticket.TicketStatusId, ticket.TicketStatus, ticket.TicketPriorityId, ticket.TicketPriority, ticket.TicketOwner, ticket.TicketEmail, ticket.StartedDate.DateTime, ticket.TicketDueDate.GetValueOrDefault().DateTime, ticket.UpdateDate.DateTime, 0, 0, g_Permissions.User.UserID) With {.Callback = AddressOf LegacyTicketFormClosingHandler}
            Me.MessagingService.Publish(message)
        Next
    End Sub

    Public ReadOnly Property TicketOpenCommand As ICommand
        Get
            Return _ticketOpenCommand
        End Get
    End Property
    ''' <summary>
    ''' The filter repeats CanOpenTicket's test, so a ticket that is already Open and owned by the
    ''' current user is skipped even when it is part of the selection.
    ''' </summary>
    Private Sub TicketOpenAction(sender As Object)
        If Selection.Count = 0 Then Exit Sub

        For Each ticket In Selection.Where(Function(t) t.TicketStatusId <> EvvaLinCommon.ManagedEnums.TicketStatuses.Open OrElse Not t.TicketOwnerId = g_Permissions.User.UserID)
            Dim message As MireVia.MessagingService.InternalCommands.IInternalCommandMessage = New MireVia.MessagingService.InternalCommands.Ticket.LegacyOpenTakeMessage(ticket.TicketId, ObjectId, modDBaseHelper.getComputerName(ObjectId), ticket.ClientId, modDBaseHelper.getClientName(ticket.ClientId, "Not Selected"), 0, "", ticket.Subject, ticket.TicketStatusId, ticket.TicketStatus, ticket.TicketPriorityId, ticket.TicketPriority, ticket.TicketOwner, ticket.TicketEmail, ticket.StartedDate.DateTime, ticket.TicketDueDate.GetValueOrDefault().DateTime, ticket.UpdateDate.DateTime, 0, 0, g_Permissions.User.UserID) With {.Callback = AddressOf LegacyTicketFormClosingHandler}
            Me.MessagingService.Publish(message)
        Next
    End Sub

    Public ReadOnly Property TicketElevateCommand As ICommand
        Get
            Return _ticketElevateCommand
        End Get
    End Property
    ''' <summary>
    ''' Only tickets below level 5 are sent. For a selection with levels 2 and 5, one elevate
    ''' message goes out.
    ''' </summary>
    Private Sub TicketElevateAction(sender As Object)
        If Selection.Count = 0 Then Exit Sub

        For Each ticket In Selection.Where(Function(t) t.TicketLevel < 5)
            Dim message As MireVia.MessagingService.InternalCommands.IInternalCommandMessage = New MireVia.MessagingService.InternalCommands.Ticket.LegacyElevateMessage(ticket.TicketId, ObjectId, modDBaseHelper.getComputerName(ObjectId), ticket.ClientId, modDBaseHelper.getClientName(ticket.ClientId, "Not Selected"), 0, "", ticket.Subject, ticket.TicketStatusId, ticket.TicketStatus, ticket.TicketPriorityId, ticket.TicketPriority, ticket.TicketOwner, ticket.TicketEmail, ticket.StartedDate.DateTime, ticket.TicketDueDate.GetValueOrDefault().DateTime, ticket.UpdateDate.DateTime, 0, 0, g_Permissions.User.UserID) With {.Callback = AddressOf LegacyTicketFormClosingHandler}
            Me.MessagingService.Publish(message)
        Next
    End Sub

    Public ReadOnly Property TicketStallCommand As ICommand
        Get
            Return _ticketStallCommand
        End Get
    End Property
    ''' <summary>
    ''' Tickets already Stalled are skipped. The remaining tickets each get a legacy stall message.
    ''' </summary>
    Private Sub TicketStallAction(sender As Object)
        If Selection.Count = 0 Then Exit Sub

        For Each ticket In Selection.Where(Function(t) t.TicketStatusId <> EvvaLinCommon.ManagedEnums.TicketStatuses.Stalled)
            Dim message As MireVia.MessagingService.InternalCommands.IInternalCommandMessage = New MireVia.MessagingService.InternalCommands.Ticket.LegacyStallMessage(ticket.TicketId, ObjectId, modDBaseHelper.getComputerName(ObjectId), ticket.ClientId, modDBaseHelper.getClientName(ticket.ClientId, "Not Selected"), 0, "", ticket.Subject, ticket.TicketStatusId, ticket.TicketStatus, ticket.TicketPriorityId, ticket.TicketPriority, ticket.TicketOwner, ticket.TicketEmail, ticket.StartedDate.DateTime, ticket.TicketDueDate.GetValueOrDefault().DateTime, ticket.UpdateDate.DateTime, 0, 0, g_Permissions.User.UserID) With {.Callback = AddressOf LegacyTicketFormClosingHandler}
            Me.MessagingService.Publish(message)
        Next
    End Sub

    Public ReadOnly Property TicketFinishCommand As ICommand
        Get
            Return _ticketFinishCommand
        End Get
    End Property
    ''' <summary>
    ''' Tickets already Resolved are skipped, which mirrors CanFinishTicket.
    ''' </summary>
    Private Sub TicketFinishAction(sender As Object)
        If Selection.Count = 0 Then Exit Sub

        For Each ticket In Selection.Where(Function(t) t.TicketStatusId <> EvvaLinCommon.ManagedEnums.TicketStatuses.Resolved)
            Dim message As MireVia.MessagingService.InternalCommands.IInternalCommandMessage = New MireVia.MessagingService.InternalCommands.Ticket.LegacyFinishMessage(ticket.TicketId, ObjectId, modDBaseHelper.getComputerName(ObjectId), ticket.ClientId, modDBaseHelper.getClientName(ticket.ClientId, "Not Selected"), 0, "", ticket.Subject, ticket.TicketStatusId, ticket.TicketStatus, ticket.TicketPriorityId, ticket.TicketPriority, ticket.TicketOwner, ticket.TicketEmail, ticket.StartedDate.DateTime, ticket.TicketDueDate.GetValueOrDefault().DateTime, ticket.UpdateDate.DateTime, 0, 0, g_Permissions.User.UserID) With {.Callback = AddressOf LegacyTicketFormClosingHandler}
            Me.MessagingService.Publish(message)
        Next
    End Sub

    Public ReadOnly Property TicketDeleteCommand As ICommand
        Get
            Return _ticketDeleteCommand
        End Get
    End Property
    ''' <summary>
    ''' Both an empty selection and any dialog answer other than Yes end the action before anything
    ''' is published.
    ''' </summary>
    Private Async Sub TicketDeleteAction(sender As Object)
        If Selection.Count = 0 OrElse DialogService.ShowDialog(MireVia.Localization.LocalizationService.Instance.GetString("TicketsTile", "DeleteTicketMessage", True), MireVia.Localization.LocalizationService.Instance.GetString("TicketsTile", "DeleteTicketTitle", True), IxbeDor.Services.IDialogService.DialogButtons.YesNo, Nothing) <> IxbeDor.Services.IDialogService.DialogResult.Yes Then Exit Sub

        For Each ticket In Selection
            Dim message As MireVia.MessagingService.InternalCommands.IInternalCommandMessage = New MireVia.MessagingService.InternalCommands.Ticket.DeleteMessage(ticket.TicketId)
            Me.MessagingService.Publish(message)
        Next

        ' The selection is cleared after the loop, because the loop enumerates Selection and
        ' clearing it first would send nothing.
        Selection.Clear()
        ' Dropping the list source makes SetProperties build a fresh one on the reload, whatever
        ' computer is current.
        _ticketsListSource = Nothing

        ' Reload with getNewData True, which also overwrites the cached counts for this computer.
        Await Load(True)
    End Sub

    Public ReadOnly Property TicketAssignCommand As ICommand
        Get
            Return _ticketAssignCommand
        End Get
    End Property
    Private Sub TicketAssignAction(sender As Object)
        If Selection.Count = 0 Then Exit Sub

        For Each ticket In Selection
            Dim message As MireVia.MessagingService.InternalCommands.IInternalCommandMessage = New MireVia.MessagingService.InternalCommands.Ticket.LegacyAssignMessage(ticket.TicketId, ObjectId, modDBaseHelper.getComputerName(ObjectId), ticket.ClientId, modDBaseHelper.getClientName(ticket.ClientId, "Not Selected"), 0, "", ticket.Subject, ticket.TicketStatusId, ticket.TicketStatus, ticket.TicketPriorityId, ticket.TicketPriority, ticket.TicketOwner, ticket.TicketEmail, ticket.StartedDate.DateTime, ticket.TicketDueDate.GetValueOrDefault().DateTime, ticket.UpdateDate.DateTime, 0, 0, g_Permissions.User.UserID) With {.Callback = AddressOf LegacyTicketFormClosingHandler}
            Me.MessagingService.Publish(message)
        Next
    End Sub

    Public ReadOnly Property TicketToggleTimerCommand As ICommand
        Get
            Return _ticketToggleTimerCommand
        End Get
    End Property
    Private Sub TicketToggleTimerAction(sender As Object)
    End Sub

    Public ReadOnly Property TicketCombineCommand As ICommand
        Get
            Return _ticketCombineCommand
        End Get
    End Property
    ''' <summary>
    ''' The last ticket in Selection is the target, and every other selected ticket is merged into
    ''' it. For a selection of 101, 102 and 103, the target is 103 and the combined list is 101 and
    ''' 102.
    ''' </summary>
    Private Sub TicketCombineAction(sender As Object)
        If Selection.Count = 0 Then Exit Sub

        Dim combinedTicketId = Selection.Last().TicketId
        ' Excludes the target by reference, so a different instance with the same TicketId would
        ' still be included.
        Dim combinedTickets As IList(Of Integer) = Selection.Where(Function(t) Not t Is Selection.Last()).Select(Function(t) t.TicketId).ToList()
        Dim dialogMessage As String

        ' The localized text is formatted with the combined ids as {0} and the target id as {1}.
        ' If lookup or formatting throws, the fixed English sentence below is used.
        Try
            dialogMessage = String.Format(MireVia.Localization.LocalizationService.Instance.GetString("TicketsTile", "CombineTicketMessage", True), String.Join(", ", combinedTickets), combinedTicketId)
        Catch
            dialogMessage = $"Are you sure you want to combine tickets ({String.Join(", ", combinedTickets)}) into ticket {combinedTicketId}?"
        End Try

        Dim response = DialogService.ShowDialog(dialogMessage, MireVia.Localization.LocalizationService.Instance.GetString("TicketsTile", "CombineTicketTitle", True), IxbeDor.Services.IDialogService.DialogButtons.YesNo, Nothing)

        ' The test is against No rather than for Yes. The message is published and the tile
        ' refreshed only in that branch.
        If response <> IxbeDor.Services.IDialogService.DialogResult.No Then
            Dim message As MireVia.MessagingService.InternalCommands.IInternalCommandMessage = New MireVia.MessagingService.InternalCommands.Ticket.CombineMessage(combinedTicketId, combinedTickets)
            Me.MessagingService.Publish(message)

            RefreshCommand.Execute(Nothing)
        End If
    End Sub

    Public ReadOnly Property OpenClientCommand() As ICommand
        Get
            Return _openClientCommand
        End Get
    End Property
    ''' <summary>
    ''' Opens the client of the first selected ticket only, even when several are selected.
    ''' </summary>
    Private Sub OpenClientAction(sender As Object)
        If Selection.Count = 0 Then Exit Sub
        objFrmMain.OpenWindow_Clients(Nothing, Nothing, Selection.First().ClientId)
    End Sub

    Public ReadOnly Property OpenLocationCommand() As ICommand
        Get
            Return _openLocationCommand
        End Get
    End Property
    ''' <summary>
    ''' Uses the computer's own location from GeneralComputerInfo. The ticket selection plays no
    ''' part.
    ''' </summary>
    Private Sub OpenLocationAction(sender As Object)
        objFrmMain.OpenWindow_Location(Nothing, Nothing, GeneralComputerInfo.ComputerLocationId)
    End Sub

    Public ReadOnly Property OpenTicketCommand() As ICommand
        Get
            Return _openTicketCommand
        End Get
    End Property
    ''' <summary>
    ''' Opens only the first selected ticket, passing its TicketId.
    ''' </summary>
    Private Sub OpenTicketAction(sender As Object)
        Try
            If Selection.Count = 0 Then Exit Sub

            Dim selected_row = Selection.First()
            If selected_row Is Nothing Then Exit Sub

            objFrmMain.OpenWindow_Ticket(selected_row.TicketId, Nothing)
        Catch ex As Exception
            ' Failures are logged as an Information event and not rethrown, so the command never
            ' propagates an exception to the view.
            g_Logger.LogEvent("OpenTicketAction: " & ex.Message, EventLogEntryType.Information, 1, False)
        End Try
    End Sub

    Public ReadOnly Property FilterByTicketStatusCommand() As ICommand
        Get
            Return _filterByTicketStatusCommand
        End Get
    End Property
    ''' <summary>
    ''' The parameter is a status number given as any object whose text parses as an integer. A
    ''' value that does not parse leaves the current filter unchanged.
    ''' </summary>
    Private Sub FilterByTicketStatusAction(sender As Object)
        Dim ticketStatus As Integer
        If Integer.TryParse(sender.ToString(), ticketStatus) Then
            ' A status of 0 removes the filter entirely, so all tickets show.
            If ticketStatus = 0 Then
                FilterCriteria = Nothing
            Else
                Dim status As EvvaLinCommon.ManagedEnums.TicketStatuses = ticketStatus

                ' The grid column holds the status display text, so the number is cast to the enum
                ' and compared through its display-text attribute, not by its numeric value.
                FilterCriteria = New DevExpress.Data.Filtering.BinaryOperator("TicketStatus", EvvaLinCommon.AttributeHelpers.GetDisplayTextAttribute(status), DevExpress.Data.Filtering.BinaryOperatorType.Equal)
            End If
        End If
    End Sub

    Public ReadOnly Property FilterNewTicketsCommand() As ICommand
        Get
            Return _filterNewTicketsCommand
        End Get
    End Property
    ''' <summary>
    ''' Filters to tickets whose TicketStatus text matches the New status and marks the New button
    ''' as the selected one.
    ''' </summary>
    Private Sub FilterNewTicketsAction(sender As Object)
        Dim status As EvvaLinCommon.ManagedEnums.TicketStatuses = EvvaLinCommon.ManagedEnums.TicketStatuses.[New]
        FilterCriteria = New DevExpress.Data.Filtering.BinaryOperator("TicketStatus", EvvaLinCommon.AttributeHelpers.GetDisplayTextAttribute(status), DevExpress.Data.Filtering.BinaryOperatorType.Equal)

        NewTicketsInitialSelectState = True
        AllTicketsInitialSelectState = False
        ClosedTicketsInitialSelectState = False
        OpenTicketsInitialSelectState = False
    End Sub

    Public ReadOnly Property FilterOpenTicketsCommand() As ICommand
        Get
            Return _filterOpenTicketsCommand
        End Get
    End Property
    ''' <summary>
    ''' Filters to Open tickets and marks the Open button as the selected one.
    ''' </summary>
    Private Sub FilterOpenTicketsAction(sender As Object)
        Dim status As EvvaLinCommon.ManagedEnums.TicketStatuses = EvvaLinCommon.ManagedEnums.TicketStatuses.Open
        FilterCriteria = New DevExpress.Data.Filtering.BinaryOperator("TicketStatus", EvvaLinCommon.AttributeHelpers.GetDisplayTextAttribute(status), DevExpress.Data.Filtering.BinaryOperatorType.Equal)

        OpenTicketsInitialSelectState = True
        NewTicketsInitialSelectState = False
        AllTicketsInitialSelectState = False
        ClosedTicketsInitialSelectState = False
    End Sub

    Public ReadOnly Property FilterClosed7DaysCommand() As ICommand
        Get
            Return _filterClosed7DaysCommand
        End Get
    End Property
    ''' <summary>
    ''' Combines two conditions with And: UpdateDate must be within seven days of the current local
    ''' time, and the status must be Resolved. Run on the 10th, it keeps resolved tickets updated on
    ''' or after the 3rd at the same hour.
    ''' </summary>
    Private Sub FilterClosed7DaysAction(sender As Object)
        Dim status As EvvaLinCommon.ManagedEnums.TicketStatuses = EvvaLinCommon.ManagedEnums.TicketStatuses.Resolved
        ' Now() is read once when the command runs, so the seven-day window does not move until
        ' the command is executed again.
        FilterCriteria = New DevExpress.Data.Filtering.BinaryOperator("UpdateDate", Now().AddDays(-7), DevExpress.Data.Filtering.BinaryOperatorType.GreaterOrEqual) And New DevExpress.Data.Filtering.BinaryOperator("TicketStatus", EvvaLinCommon.AttributeHelpers.GetDisplayTextAttribute(status), DevExpress.Data.Filtering.BinaryOperatorType.Equal)

        ClosedTicketsInitialSelectState = True
        OpenTicketsInitialSelectState = False
        AllTicketsInitialSelectState = False
        NewTicketsInitialSelectState = False
    End Sub

    Public ReadOnly Property FilterCreated7DaysCommand() As ICommand
        Get
            Return _filterCreated7DaysCommand
        End Get
    End Property
    ''' <summary>
    ''' Keeps New-status tickets started within the last seven days, but sets the All flag as the
    ''' selected button rather than New.
    ''' </summary>
    Private Sub FilterCreated7DaysAction(sender As Object)
        Dim status As EvvaLinCommon.ManagedEnums.TicketStatuses = EvvaLinCommon.ManagedEnums.TicketStatuses.[New]
        FilterCriteria = New DevExpress.Data.Filtering.BinaryOperator("StartedDate", Now().AddDays(-7), DevExpress.Data.Filtering.BinaryOperatorType.GreaterOrEqual) And New DevExpress.Data.Filtering.BinaryOperator("TicketStatus", EvvaLinCommon.AttributeHelpers.GetDisplayTextAttribute(status))

        NewTicketsInitialSelectState = False
        OpenTicketsInitialSelectState = False
        ClosedTicketsInitialSelectState = False
        AllTicketsInitialSelectState = True
    End Sub

#End Region

#Region "Custom Column Sort Event Handler"

    ''' <summary>
    ''' Sorts the column by the priority value of each row, taken from the grid's row objects. With
    ''' first at priority 3 and second at 1 the result is -1, so the larger Priority value sorts
    ''' ahead.
    ''' </summary>
    Public Sub TicketsGridControl_CustomColumnSortEventAction(sender As Object, e As DevExpress.Xpf.Grid.CustomColumnSortEventArgs)
        Dim grid = DirectCast(sender, DevExpress.Xpf.Grid.GridControl)

        Dim firstItem = DirectCast(grid.GetRow(e.ListSourceRowIndex1), TicketViewModel)
        Dim secondItem = DirectCast(grid.GetRow(e.ListSourceRowIndex2), TicketViewModel)

        If secondItem.TicketPriority.Priority < firstItem.TicketPriority.Priority Then
            e.Result = -1
        ElseIf secondItem.TicketPriority.Priority > firstItem.TicketPriority.Priority Then
            e.Result = 1
        Else
            e.Result = 0
        End If

        ' Marking the event handled makes the grid use this result instead of its default
        ' comparison.
        e.Handled = True
        Return
    End Sub

#End Region

#Region "Overrides"

    ''' <summary>
    ''' Runs synchronously and returns a completed task. It records DataAccessDate before any work,
    ''' so the timestamp is set even when the load fails.
    ''' </summary>
    Protected Overrides Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
        DataAccessDate = DateTime.Now

        Try
            Dim unitOfWork As EvvaLin.Data.Access.Interfaces.IUnitOfWork = GetUnitOfWork()
            Dim informationModel As EvvaLin.Data.Access.ViewModels.TicketsSummaryInformation = Nothing

            ' The source is rebuilt when none exists, when it belongs to another computer, or when
            ' fresh data is requested. Otherwise an empty summary is used, and the counts below
            ' are only added when the computer has no cached entry, or overwritten when getNewData
            ' is True. For example, going from computer 5 to 7 and back to 5 rebuilds the source
            ' each time, but 5 keeps its first counts unless getNewData is set.
            If _ticketsListSource Is Nothing OrElse _ticketsListSource.ComputerId <> ObjectId OrElse getNewData Then
                ' Create a new computer tickets list source
                _ticketsListSource = New ComputerTicketsListSource(unitOfWork, ObjectId)
                ' The old wrapper is cleaned up before being replaced, so its resources are
                ' released and not just dropped.
                If _asyncListSource IsNot Nothing Then _asyncListSource.Cleanup()
                _asyncListSource = New EvvaLinListSource(_ticketsListSource)
                ' Only a rebuilt source queries summary counts. The cached path never touches the
                ' database for counts.
                informationModel = _ticketsListSource.GetCriteriaInformation(_ticketsListSource.ComputerCriteria)
            Else
                ' Computer tickets list source already exists
                informationModel = New EvvaLin.Data.Access.ViewModels.TicketsSummaryInformation()
            End If

            ' report count is the total of all entries
            If Not (_allTicketsCounts.ContainsKey(ObjectId)) Then
                ' Add new
                _allTicketsCounts.Add(ObjectId, informationModel.RowCount)
            ElseIf getNewData Then
                ' Ticket count needs to be update from the get new data flag, it changed.
                _allTicketsCounts(ObjectId) = informationModel.RowCount
            End If

            ' report count new tickets
            If Not (_newTicketsCounts.ContainsKey(ObjectId)) Then
                ' Add new
                _newTicketsCounts.Add(ObjectId, informationModel.NewCount)
            ElseIf getNewData Then
                ' Ticket count needs to be update from the get new data flag, it changed.
                _newTicketsCounts(ObjectId) = informationModel.NewCount
            End If

            ' report count opened tickets
            If Not (_openTicketsCounts.ContainsKey(ObjectId)) Then
                ' Add new
                _openTicketsCounts.Add(ObjectId, informationModel.OpenedCount)
            ElseIf getNewData Then
                ' Ticket count needs to be update from the get new data flag, it changed.
                _openTicketsCounts(ObjectId) = informationModel.OpenedCount
            End If

            ' report count closed tickets
            If Not (_closedTicketsCounts.ContainsKey(ObjectId)) Then
                ' Add new
                _closedTicketsCounts.Add(ObjectId, informationModel.ClosedCount)
            ElseIf getNewData Then
                ' Ticket count needs to be update from the get new data flag, it changed.
                _closedTicketsCounts(ObjectId) = informationModel.ClosedCount
            End If
        Catch ex As Exception
            ' Errors are logged without being rethrown. Counts that were not yet stored remain
            ' missing and read as 0.
            Classes.UtilityMethods.LogException("TicketsMaximizedTile.SetProperties", ex, False)
        Finally
            ' Runs in Finally, so bound properties are refreshed after both a successful load and
            ' a failed one.
            NotifyViewPropertiesChanged()
        End Try

        Return Task.FromResult(True)
    End Function

    ''' <summary>
    ''' Used as the callback for every legacy ticket message. When called with a Form, it detaches
    ''' itself from that form's FormClosing event so the same form does not trigger it again.
    ''' </summary>
    Private Sub LegacyTicketFormClosingHandler(sender As Object, e As Windows.Forms.FormClosingEventArgs)
        If Not sender Is Nothing AndAlso TypeOf sender Is Windows.Forms.Form Then
            Dim ticketForm As Windows.Forms.Form = DirectCast(sender, Windows.Forms.Form)
            RemoveHandler ticketForm.FormClosing, New Windows.Forms.FormClosingEventHandler(AddressOf LegacyTicketFormClosingHandler)
        End If

        ' Refreshes even when the sender is not a Form, so every callback reloads the tile.
        RefreshCommand.Execute(Nothing)
    End Sub

    ''' <summary>
    ''' Shared check for TicketUpdate. The can-execute predicates call it with Nothing, since the
    ''' parameter is not used.
    ''' </summary>
    Private Function UserHasTicketUpdatePermission(param As Object) As Boolean
        Return g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.TicketUpdate)
    End Function

#End Region

#Region "IDisposable Support"

    ''' <summary>
    ''' Ensures the list source is released only once, however many times Dispose runs.
    ''' </summary>
    Private _disposedValue As Boolean

    ''' <summary>
    ''' The base dispose runs first. Then, on the first explicit dispose, setting Tickets to Nothing
    ''' releases the wrapper and drops the list source.
    ''' </summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
        MyBase.Dispose(disposing)

        If Not Me._disposedValue Then
            If disposing Then
                ' Dispose any listSource
                Tickets = Nothing
            End If
            Me._disposedValue = True
        End If
    End Sub

#End Region

End Class
End Namespace
