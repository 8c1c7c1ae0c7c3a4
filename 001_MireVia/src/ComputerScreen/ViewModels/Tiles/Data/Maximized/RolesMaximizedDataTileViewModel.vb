' Shows, for one computer at a time, the roles the computer has against the non-support role
' definitions, and lets the user add, delete, apply or ignore them, filter the grid and request a
' new roles inventory. Data for each computer is cached in dictionaries keyed by ObjectId;
' SetProperties fills them from a unit of work, and the public properties read whichever entry
' matches the current ObjectId. Role changes are published as internal command messages, each
' followed by a refresh that reloads the data and puts the grid selection back. A completed
' inventory sync message for this computer triggers a forced reload.
Imports System.Collections.ObjectModel
Imports System.Windows.Input
Imports DevExpress.Data.Filtering
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedEnums
Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Controls
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.Localization
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Constants
Imports MireVia.MessagingService.InternalCommands
Imports MireVia.MessagingService.InternalCommands.ComputerRole
Imports MireVia.MessagingService.InternalCommands.RemoteCommand
Imports MireVia.MessagingService.Interfaces
Imports MireVia.MessagingService.RemoteCommands

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
    ''' <summary>
    ''' Every list property returns Nothing until SetProperties has stored an entry for the current
    ''' ObjectId, so bindings and commands must not assume data is present before the first load.
    ''' </summary>
    Public Class RolesMaximizedDataTileViewModel

#Region " Inherits "
        Inherits ComputerScreenMaximizedDataTileViewModelBase
#End Region

#Region " Constructors "
        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
            ' Builds the choices offered for a role's detection type: every RoleAdministerType
            ' value except DetectAndApply, boxed as Object. It is computed once per instance and
            ' does not depend on the computer.
            _roleDefinitionDetectionTypes = [Enum].GetValues(GetType(RoleAdministerType)).Cast(Of Object).Where(Function(e) CType(e, RoleAdministerType) <> RoleAdministerType.DetectAndApply).Select(Function(e) e).ToArray()
            _selection = New ObservableCollection(Of DetectedRoleViewModel)
            ' The handler keeps DeleteRoleButtonText in step with how many rows are selected.
            AddHandler _selection.CollectionChanged, AddressOf Selection_CollectionChanged
            _roleDefinitionsLists = New Dictionary(Of Integer, ObservableCollection(Of EvvaLin.Data.Models.RoleDefinition))
            _computerRoleDefinitionsLists = New Dictionary(Of Integer, ObservableCollection(Of EvvaLin.Data.Models.ComputerRoleDefinition))
            _detectedRolesLists = New Dictionary(Of Integer, ObservableCollection(Of DetectedRoleViewModel))
            _inventoryDates = New Dictionary(Of Integer, Date?)
            ' Subscribes to ModifiedMessage so that a completed inventory sync for this computer
            ' reloads the tile (see ReceivedModifiedCommand).
            MessagingService.Register(Of ModifiedMessage)(Me, Nothing, AddressOf ReceivedModifiedCommand)
        End Sub
#End Region

#Region " Properties "

        ''' <summary>
        ''' These four flags record which filter button is active. Each filter action sets exactly
        ''' one of them to True. They are plain auto-properties and raise no change notification of
        ''' their own.
        ''' </summary>
        Public Property AllRolesInitialSelectionState As Boolean = True

        Public Property ActiveRolesInitialSelectionState As Boolean = False

        Public Property IgnoredRolesInitialSelectionState As Boolean = False

        Public Property UndetectedRolesInitialSelectionState As Boolean = False

        Public Property AddRolePopupOpenState As Boolean

        Public Property FilterString As String

        Private _roleDefinitionDetectionTypes As Array
        ''' <summary>
        ''' Exposed as Object so the view can bind to the array directly as an item source.
        ''' </summary>
        Public ReadOnly Property RoleDefinitionDetectionTypes As Object
            Get
                Return _roleDefinitionDetectionTypes
            End Get
        End Property

        Private _focusedRow As DetectedRoleViewModel
        Public Property FocusedRow As DetectedRoleViewModel
            Get
                Return _focusedRow
            End Get
            Set(value As DetectedRoleViewModel)
                _focusedRow = value
                NotifyPropertyChanged(_focusedRow)
            End Set
        End Property

        Private _criteria As CriteriaOperator
        ''' <summary>
        ''' Holds the DevExpress filter applied to the grid. Nothing means no filter, which is what
        ''' FilterAllRolesAction sets.
        ''' </summary>
        Public Property FilterCriteria As CriteriaOperator
            Get
                Return _criteria
            End Get
            Set(value As CriteriaOperator)
                _criteria = value
                NotifyPropertyChanged(_criteria)
            End Set
        End Property

        Private _selection As ObservableCollection(Of DetectedRoleViewModel)
        ''' <summary>
        ''' Filled by the view's row selection. Every command acts on its contents at the moment it
        ''' runs, and RefreshAction empties it and refills it by RoleDefinitionId.
        ''' </summary>
        Public ReadOnly Property Selection As ObservableCollection(Of DetectedRoleViewModel)
            Get
                Return _selection
            End Get
        End Property

        Public Property SelectedRoleDefinitionToAdd As EvvaLin.Data.Models.RoleDefinition

        Public Property SelectedRoleAdministerTypeToAdd As RoleAdministerType

        ''' <summary>
        ''' Plural only when more than one row is selected. For example, two selected rows give
        ''' "Delete Roles", while zero or one row gives "Delete Role".
        ''' </summary>
        Public ReadOnly Property DeleteRoleButtonText As String
            Get
                If Selection IsNot Nothing Then
                    If Selection.Count > 1 Then
                        Return "Delete Roles"
                    Else
                        Return "Delete Role"
                    End If
                Else
                    Return "Delete Role"
                End If
            End Get
        End Property

        <DataTileBackingField>
        Private _roleDefinitionsLists As IDictionary(Of Integer, ObservableCollection(Of EvvaLin.Data.Models.RoleDefinition))
        ''' <summary>
        ''' All role definitions except support ones (see GetRoleDefinitions). They are shared data,
        ''' but are still stored per computer.
        ''' </summary>
        Public ReadOnly Property RoleDefinitions As ObservableCollection(Of EvvaLin.Data.Models.RoleDefinition)
            Get
                Return If(_roleDefinitionsLists.ContainsKey(ObjectId), _roleDefinitionsLists(ObjectId), Nothing)
            End Get
        End Property

        <DataTileBackingField>
        Private _computerRoleDefinitionsLists As IDictionary(Of Integer, ObservableCollection(Of EvvaLin.Data.Models.ComputerRoleDefinition))
        ''' <summary>
        ''' The role assignments stored for the current computer. Each one refers to a
        ''' RoleDefinition by RoleDefinitionId.
        ''' </summary>
        Public ReadOnly Property ComputerRoleDefinitions As ObservableCollection(Of EvvaLin.Data.Models.ComputerRoleDefinition)
            Get
                Return If(_computerRoleDefinitionsLists.ContainsKey(ObjectId), _computerRoleDefinitionsLists(ObjectId), Nothing)
            End Get
        End Property

        ''' <summary>
        ''' True only when the user has write access to this computer and the resend-inventory
        ''' command is allowed.
        ''' </summary>
        Public ReadOnly Property CanResendinventoryPermission As Boolean
            Get
                If g_Permissions.ComputerAccess(ComputerPermissions.Write, Me.ObjectId) AndAlso
                    g_CommandSec.CheckCommand(EvvaLinCommon.mdlEnums.LTCommand.Resendinventory) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        <DataTileBackingField>
        Private _detectedRolesLists As IDictionary(Of Integer, ObservableCollection(Of DetectedRoleViewModel))
        <DataboundViewProperty>
        Public ReadOnly Property DetectedRoles As ObservableCollection(Of DetectedRoleViewModel)
            Get
                ' Rebuilt from the two lists above by GetDetectedRoles. The instances change on
                ' every forced reload, which is why RefreshAction restores the selection by id and
                ' not by reference.
                Return If(_detectedRolesLists.ContainsKey(ObjectId), _detectedRolesLists(ObjectId), Nothing)
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property AllRolesCount As Integer
            Get
                If DetectedRoles IsNot Nothing Then
                    Return DetectedRoles.Count
                Else
                    Return 0
                End If
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property ActiveRolesCount As Integer
            Get
                If DetectedRoles IsNot Nothing Then
                    ' VB's And binds tighter than OrElse, so this counts Required rows whether
                    ' detected or not, plus DetectAndApply rows that are currently detected. For
                    ' example, a DetectAndApply row with Detected = False is not counted.
                    Return DetectedRoles.Where(Function(dR) dR.DetectionType = RoleAdministerType.Required OrElse dR.Detected And dR.DetectionType = RoleAdministerType.DetectAndApply).Count
                Else
                    Return 0
                End If
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property IgnoredRolesCount As Integer
            Get
                If DetectedRoles IsNot Nothing Then
                    Return DetectedRoles.Where(Function(dR) dR.DetectionType = RoleAdministerType.DetectButDontApply).Count
                Else
                    Return 0
                End If
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property UndetectedRolesCount As Integer
            Get
                If DetectedRoles IsNot Nothing Then
                    ' Counts rows whose role is not currently detected on the computer, whatever
                    ' their DetectionType.
                    Return DetectedRoles.Where(Function(dR) dR.Detected = False).Count
                Else
                    Return 0
                End If
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property InventoryDate As String
            Get
                ' Shows "--" when there is no cached entry, when the entry is null, or when it is
                ' Date.MinValue. Otherwise it shows the elapsed time from the last inventory run
                ' up to now.
                If _inventoryDates.ContainsKey(ObjectId) Then
                    Dim lastInventoryDate As Date? = _inventoryDates(ObjectId)

                    If lastInventoryDate.HasValue AndAlso Not lastInventoryDate.Value = Date.MinValue Then
                        Return UtilityMethods.TimeDifferenceInMinsHoursDays(LTNow(True), lastInventoryDate.Value)
                    Else
                        Return "--"
                    End If
                Else
                    Return "--"
                End If
            End Get
        End Property

        <DataTileBackingField>
        Private _inventoryDates As IDictionary(Of Integer, Date?)

        Public Overrides ReadOnly Property RefreshCommand As ICommand
            Get
                Return _refreshCommand
            End Get
        End Property
        ''' <summary>
        ''' Each RelayCommand is built in a field initializer with no can-execute predicate, so the
        ''' command is always enabled and any gating must come from the view.
        ''' </summary>
        Private _refreshCommand As ICommand = New RelayCommand(AddressOf RefreshAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property DeleteRoleCommand As ICommand
            Get
                Return _deleteRoleCommand
            End Get
        End Property
        Private _deleteRoleCommand As ICommand = New RelayCommand(AddressOf DeleteRoleAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property AddRoleCommand As ICommand
            Get
                Return _addRoleCommand
            End Get
        End Property
        Private _addRoleCommand As ICommand = New RelayCommand(AddressOf AddRoleAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property FilterAllRolesCommand As ICommand
            Get
                Return _filterAllRolesCommand
            End Get
        End Property
        Private _filterAllRolesCommand As ICommand = New RelayCommand(AddressOf FilterAllRolesAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property FilterActiveRolesCommand As ICommand
            Get
                Return _filterActiveRolesCommand
            End Get
        End Property
        Private _filterActiveRolesCommand As ICommand = New RelayCommand(AddressOf FilterActiveRolesAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property FilterIgnoredRolesCommand As ICommand
            Get
                Return _filterIgnoredRolesCommand
            End Get
        End Property
        Private _filterIgnoredRolesCommand As ICommand = New RelayCommand(AddressOf FilterIgnoredRolesAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property FilterUndetectedRolesCommand As ICommand
            Get
                Return _filterUndetectedRolesCommand
            End Get
        End Property
        Private _filterUndetectedRolesCommand As ICommand = New RelayCommand(AddressOf FilterUndetectedRolesAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property ResendInventoryCommand As ICommand
            Get
                Return _resendInventoryCommand
            End Get
        End Property
        Private _resendInventoryCommand As ICommand = New RelayCommand(AddressOf ResendInventoryAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property ApplyRoleCommand As ICommand
            Get
                Return _applyRoleCommand
            End Get
        End Property
        Private _applyRoleCommand As ICommand = New RelayCommand(AddressOf ApplyRoleAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property IgnoreRoleCommand As ICommand
            Get
                Return _ignoreRoleCommand
            End Get
        End Property
        Private _ignoreRoleCommand As ICommand = New RelayCommand(AddressOf IgnoreRoleAction, Nothing, Nothing, False, Nothing)
#End Region

#Region " Command Methods "
        ''' <summary>
        ''' Asks for confirmation, then removes each selected role from the computer. A
        ''' DetectAndApply role is not deleted but switched to ignored, because it would otherwise
        ''' be detected and applied again.
        ''' </summary>
        Private Sub DeleteRoleAction(sender As Object)
            Dim count = Selection.Count
            Dim warningRoles As Boolean
            ' Any DetectAndApply row in the selection switches the prompt to the stronger
            ' detected-role warning. For example, selecting one Required row and one
            ' DetectAndApply row shows that warning, then publishes one DeleteMessage and one
            ' IgnoreMessage.
            warningRoles = Selection.Where(Function(x) x.DetectionType = RoleAdministerType.DetectAndApply).FirstOrDefault IsNot Nothing

            If warningRoles Then
                Dim supportRoleCheck = DialogService.ShowDialog(LocalizationService.Instance.GetString("RolesTile", "DeleteDetectedRoleMessage", True), LocalizationService.Instance.GetString("RolesTile", "DeleteRoleTitle", True), IDialogService.DialogButtons.YesNo, Nothing)
                ' Only an explicit No aborts; any other dialog result goes on to publish.
                If supportRoleCheck = IDialogService.DialogResult.No Then
                    Return
                End If
            Else
                Dim roleCheck = DialogService.ShowDialog(LocalizationService.Instance.GetString("RolesTile", "DeleteRoleMessage", True), LocalizationService.Instance.GetString("RolesTile", "DeleteRoleTitle", True), IDialogService.DialogButtons.YesNo, Nothing)
                If roleCheck = IDialogService.DialogResult.No Then
                    Return
                End If
            End If

            For Each selectedDR In Me.Selection
                If selectedDR.DetectionType = RoleAdministerType.DetectAndApply Then
                    Dim iMessage As IInternalCommandMessage = New IgnoreMessage(Me.ObjectId, selectedDR.RoleDefinitionId)
                    Me.MessagingService.Publish(iMessage)
                Else
                    Dim iMessage As IInternalCommandMessage = New ComputerRole.DeleteMessage(Me.ObjectId, selectedDR.RoleDefinitionId)
                    Me.MessagingService.Publish(iMessage)
                End If
            Next

            ' The refresh runs straight after publishing. It only shows the changes if the
            ' subscribers have already committed them by the time the data is reloaded.
            Me.RefreshCommand.Execute(Nothing)
        End Sub

        Private Sub AddRoleAction(sender As Object)
            ' Offers only definitions not yet assigned to this computer. For example, definitions
            ' with ids {1,2,3} and assignments with id {2} leave {1,3}. This throws if either list
            ' is still Nothing, so it needs a completed load.
            Dim allUnassignedRoleDefs = (From def In RoleDefinitions Where ComputerRoleDefinitions.Select(Function(crd) crd.RoleDefinitionId).Contains(def.RoleDefinitionId) = False).ToList
            Dim allUnassignedDetectedRoles = (From role In allUnassignedRoleDefs Select New DetectedRoleViewModel With {.RoleDefinitionId = role.RoleDefinitionId,
                                                                                                                       .RoleName = role.RoleName,
                                                                                                                       .SerialKey = role.SerialKeyString,
                                                                                                                       .ProductKey = role.ProductKeyString}).OrderBy(Function(r) r.RoleName).ToList
            ' The order of this array matters: the modal's SelectedRoleType index 0 is read as
            ' Apply (Required) and any other index as Ignore (DetectButDontApply).
            Dim addRoleModalTypes As String() = {LocalizationService.Instance.GetString("Global", "Apply", True),
                                                 LocalizationService.Instance.GetString("Global", "Ignore", True)}

            Dim addRoleModalViewModel = New AddRoleModalViewModel(allUnassignedDetectedRoles, addRoleModalTypes)
            Dim result = DialogService.ShowDialog(LocalizationService.Instance.GetString("RolesTile", "AddRoleMessage", True) & Me.GeneralComputerInfo.ComputerName,
                                                  IDialogService.DialogButtons.OKCancel,
                                                  addRoleModalViewModel,
                                                  Nothing)

            ' Any result other than Cancel counts as confirmation, so SelectedRole is assumed to
            ' be set here.
            If result <> IDialogService.DialogResult.Cancel Then
                Dim selectedDr = addRoleModalViewModel.SelectedRole
                Dim dRType As RoleAdministerType = If(addRoleModalViewModel.SelectedRoleType = 0, RoleAdministerType.Required, RoleAdministerType.DetectButDontApply)

                ' The keys come from the chosen definition's SerialKeyString and ProductKeyString,
                ' copied into the view model above.
                Dim iMessage As IInternalCommandMessage = New CreateMessage(Me.ObjectId, selectedDr.RoleDefinitionId, selectedDr.SerialKey, selectedDr.ProductKey, dRType, False)
                Me.MessagingService.Publish(iMessage)

                Me.RefreshCommand.Execute(Nothing)
            End If
        End Sub

        ''' <summary>
        ''' Clearing the criteria shows every row. Each filter action resets the other three
        ''' selection flags so that only one filter button reads as active.
        ''' </summary>
        Private Sub FilterAllRolesAction(sender As Object)
            Me.AllRolesInitialSelectionState = True
            Me.ActiveRolesInitialSelectionState = False
            Me.IgnoredRolesInitialSelectionState = False
            Me.UndetectedRolesInitialSelectionState = False

            Me.FilterCriteria = Nothing
        End Sub

        Private Sub FilterActiveRolesAction(sender As Object)
            Me.ActiveRolesInitialSelectionState = True
            Me.AllRolesInitialSelectionState = False
            Me.IgnoredRolesInitialSelectionState = False
            Me.UndetectedRolesInitialSelectionState = False

            ' Builds the criteria "DetectionType = 1 OR (Detected AND DetectionType = 0)".
            ' Property names are matched as strings and the type is compared with integer
            ' literals, so renaming the row properties or renumbering the enum changes this filter
            ' without any compile error.
            Dim groupParent As New GroupOperator
            Dim groupChild As New GroupOperator

            groupParent.OperatorType = GroupOperatorType.Or
            groupParent.Operands.Add(New BinaryOperator("DetectionType", 1, BinaryOperatorType.Equal))

            groupChild.OperatorType = GroupOperatorType.And
            groupChild.Operands.Add(New BinaryOperator("Detected", True, BinaryOperatorType.Equal))
            groupChild.Operands.Add(New BinaryOperator("DetectionType", 0, BinaryOperatorType.Equal))

            groupParent.Operands.Add(groupChild)

            Me.FilterCriteria = groupParent
        End Sub

        Private Sub FilterIgnoredRolesAction(sender As Object)
            Me.IgnoredRolesInitialSelectionState = True
            Me.ActiveRolesInitialSelectionState = False
            Me.AllRolesInitialSelectionState = False
            Me.UndetectedRolesInitialSelectionState = False

            ' Compares DetectionType with a bare integer, in the same way as the active-roles
            ' filter above.
            Me.FilterCriteria = New BinaryOperator("DetectionType", 2, BinaryOperatorType.Equal)
        End Sub

        Private Sub FilterUndetectedRolesAction(sender As Object)
            Me.UndetectedRolesInitialSelectionState = True
            Me.ActiveRolesInitialSelectionState = False
            Me.AllRolesInitialSelectionState = False
            Me.IgnoredRolesInitialSelectionState = False

            ' Uses the same condition as UndetectedRolesCount, so the filtered row count matches
            ' that badge.
            Me.FilterCriteria = New BinaryOperator("Detected", False, BinaryOperatorType.Equal)
        End Sub

        ''' <summary>
        ''' Only sends the request to the computer and does not reload. New data arrives later, when
        ''' the matching sync-completed message reaches ReceivedModifiedCommand.
        ''' </summary>
        Private Sub ResendInventoryAction(sender As Object)
            ' Records when this tile last accessed data, as SetProperties also does at the start
            ' of every load.
            Me.DataAccessDate = Now

            Dim message As IRemoteCommandMessage = RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(Me.ObjectId, TargetTypes.Computer, InventoryTypes.Roles)
            Me.MessagingService.Publish(message)
        End Sub

        Private Sub ApplyRoleAction(sender As Object)
            Dim count = Selection.Count

            ' A single confirmation covers the whole selection. After a Yes, one ApplyMessage is
            ' published for each selected row, followed by one refresh.
            Dim roleCheck = DialogService.ShowDialog(LocalizationService.Instance.GetString("RolesTile", "ApplyRoleMessage", True), LocalizationService.Instance.GetString("RolesTile", "ApplyRoleTitle", True), IDialogService.DialogButtons.YesNo, Nothing)
            If roleCheck = IDialogService.DialogResult.No Then
                Return
            Else
                For Each selectedDR In Me.Selection
                    Dim iMessage As IInternalCommandMessage = New ApplyMessage(Me.ObjectId, selectedDR.RoleDefinitionId)
                    Me.MessagingService.Publish(iMessage)
                Next
                Me.RefreshCommand.Execute(Nothing)
            End If

        End Sub

        Private Sub IgnoreRoleAction(sender As Object)
            Dim count = Selection.Count

            ' Works the same way as ApplyRoleAction but publishes IgnoreMessage, which is also the
            ' message DeleteRoleAction uses for DetectAndApply rows.
            Dim roleCheck = DialogService.ShowDialog(LocalizationService.Instance.GetString("RolesTile", "IgnoreRoleMessage", True), LocalizationService.Instance.GetString("RolesTile", "IgnoreRoleTitle", True), IDialogService.DialogButtons.YesNo, Nothing)
            If roleCheck = IDialogService.DialogResult.No Then
                Return
            Else
                For Each selectedDR In Me.Selection
                    Dim iMessage As IInternalCommandMessage = New IgnoreMessage(Me.ObjectId, selectedDR.RoleDefinitionId)
                    Me.MessagingService.Publish(iMessage)
                Next
                Me.RefreshCommand.Execute(Nothing)
            End If

        End Sub

#End Region

#Region " Event Handlers "
        Private Sub Selection_CollectionChanged(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' The button text is computed from Selection.Count and has no backing field, so it
            ' must be notified by name whenever the collection changes.
            NotifyPropertyChanged("DeleteRoleButtonText")
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Inner-joins this computer's assignments with the loaded definitions. An assignment whose
        ''' definition is not in RoleDefinitions, such as a support role filtered out by
        ''' GetRoleDefinitions, produces no row.
        ''' </summary>
        Private Function GetDetectedRoles() As ObservableCollection(Of DetectedRoleViewModel)
            Dim allDetectedRoles = From cRd In Me.ComputerRoleDefinitions
                                   Join rD In Me.RoleDefinitions
                                   On cRd.RoleDefinitionId Equals rD.RoleDefinitionId
                                   Select New DetectedRoleViewModel With {
                                       .RoleDefinitionId = rD.RoleDefinitionId,
                                       .RoleName = rD.RoleName,
                                       .SerialKey = cRd.SerialKey.ToString,
                                       .ProductKey = cRd.ProductKey.ToString,
                                       .DetectionType = CType(cRd.Type, RoleAdministerType),
                                       .Detected = cRd.CurrentlyDetected
                                   }

            ' Materializing the query first is needed: enumerating it again would create new view
            ' model instances, and the localized text set in the loop would be lost.
            Dim roleVMs As IList(Of DetectedRoleViewModel) = allDetectedRoles.ToList
            For Each role In roleVMs
                ' Localized text is set here after the join, not inside the query, so the query
                ' does not call the localizer for every projection.
                role.DetectionTypeText = GetLocalizedEnumText(Of RoleAdministerType)(role.DetectionType)
            Next

            Return New ObservableCollection(Of DetectedRoleViewModel)(roleVMs)
        End Function

#End Region

#Region " Pluginator Methods "
        ''' <summary>
        ''' Async Sub because it is the RelayCommand target, so the commands that call it through
        ''' RefreshCommand.Execute do not wait for the reload to finish.
        ''' </summary>
        Private Async Sub RefreshAction(param As Object)
            'Capture selectedRoleDefIds so that the row selection status can be restored on refresh.
            Dim selectedRoleDefIds = (Me.Selection.Select(Function(r) r.RoleDefinitionId)).ToList
            ' Cleared before loading so the selection never points at instances that the forced
            ' reload is about to replace.
            Me.Selection.Clear()

            ' Forces new data (getNewData True) without bypassing throttling.
            Await Me.Load(True, False)

            'Restore selectedRows
            For Each roleDefId In selectedRoleDefIds
                Dim roleToAddToSelectionList = Me.DetectedRoles.FirstOrDefault(Function(r) r.RoleDefinitionId = roleDefId)
                ' Roles that have disappeared, for example after a delete, are silently dropped
                ' from the restored selection.
                If roleToAddToSelectionList IsNot Nothing Then Selection.Add(roleToAddToSelectionList)
            Next

            ' Focus moves to the last restored row. If nothing was restored it becomes Nothing.
            Me.FocusedRow = Me.Selection.LastOrDefault
        End Sub

        ''' <summary>
        ''' Each cache adds an entry on the first load for a computer and replaces it only when
        ''' getNewData is True. The order matters: detected roles are built from the two definition
        ''' lists, so those lists must be stored first.
        ''' </summary>
        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
            Me.DataAccessDate = Date.Now

            Try
                Dim unitOfWork = GetUnitOfWork()

                If Not _roleDefinitionsLists.ContainsKey(Me.ObjectId) Then
                    _roleDefinitionsLists.Add(Me.ObjectId, Await GetRoleDefinitions(unitOfWork))
                ElseIf getNewData Then
                    _roleDefinitionsLists(Me.ObjectId) = Await GetRoleDefinitions(unitOfWork)
                End If

                If Not _computerRoleDefinitionsLists.ContainsKey(Me.ObjectId) Then
                    _computerRoleDefinitionsLists.Add(Me.ObjectId, Await GetComputerRoleDefinitions(unitOfWork))
                ElseIf getNewData Then
                    _computerRoleDefinitionsLists(Me.ObjectId) = Await GetComputerRoleDefinitions(unitOfWork)
                End If

                If Not _detectedRolesLists.ContainsKey(Me.ObjectId) Then
                    ' If the key already exists and getNewData is False, the detected roles are
                    ' kept as they are, even if the lists they came from have changed.
                    _detectedRolesLists.Add(Me.ObjectId, GetDetectedRoles)
                Else
                    If getNewData Then
                        _detectedRolesLists(Me.ObjectId) = GetDetectedRoles()
                    End If
                End If

                If Not _inventoryDates.ContainsKey(Me.ObjectId) Then
                    ' Looks up the last SyncInventory run for this computer. The result may be
                    ' null or Date.MinValue, both of which InventoryDate shows as "--".
                    _inventoryDates.Add(Me.ObjectId, Await UtilityMethods.GetLastInventoryRunDate(Me.ObjectId, RemoteCommandIDs.SyncInventory))
                ElseIf getNewData Then
                    _inventoryDates(Me.ObjectId) = Await UtilityMethods.GetLastInventoryRunDate(Me.ObjectId, RemoteCommandIDs.SyncInventory)
                End If

            Catch ex As Exception
                ' Failures are logged and swallowed. Any cache filled before the exception stays
                ' in place, and later entries stay missing until a later load.
                UtilityMethods.LogException("RolesMaximizedTile.SetProperties", ex, False)

            Finally
                ' Runs even after a failure so the bound view properties are re-read with whatever
                ' data is cached.
                Me.NotifyViewPropertiesChanged()
            End Try
        End Function

        Private Async Function GetRoleDefinitions(unitOfWork As IUnitOfWork) As Task(Of ObservableCollection(Of EvvaLin.Data.Models.RoleDefinition))
            ' Keeps only rows with IsSupport = 0, so support roles can neither be added nor appear
            ' in the grid.
            Dim result = Await unitOfWork.RoleDefinitions.GetAll.Where(Function(RD) RD.IsSupport = 0).ToListAsync()

            Return New ObservableCollection(Of EvvaLin.Data.Models.RoleDefinition)(result)
        End Function

        Private Async Function GetComputerRoleDefinitions(unitOfWork As IUnitOfWork) As Task(Of ObservableCollection(Of EvvaLin.Data.Models.ComputerRoleDefinition))
            ' Filters on the computer's ObjectId at the moment of the query, so the result belongs
            ' to the computer whose cache entry SetProperties is filling.
            Dim result = Await unitOfWork.ComputerRoleDefinitions.GetAll.Where(Function(CRD) CRD.ComputerId = Me.ObjectId).ToListAsync()

            Return New ObservableCollection(Of EvvaLin.Data.Models.ComputerRoleDefinition)(result)
        End Function

#End Region

#Region "Pluginator Event Handlers"
        ''' <summary>
        ''' Reacts only to a completed SyncInventory for the computer this tile currently shows.
        ''' Messages for other computers, or other commands and statuses, are ignored.
        ''' </summary>
        Private Async Sub ReceivedModifiedCommand(param As Object)
            Dim message As ModifiedMessage = DirectCast(param, ModifiedMessage)

            If message.TargetId = Me.ObjectId Then
                If message.RemoteCommandId = RemoteCommandIDs.SyncInventory AndAlso
                   message.RemoteCommandStatus = RemoteCommandStatus.Completed Then
                    ' Both flags are True here, so the reload fetches new data and bypasses
                    ' throttling. This picks up the roles the inventory has just reported.
                    Await Me.Load(True, True)
                End If
            End If
        End Sub
#End Region

    End Class

End Namespace
