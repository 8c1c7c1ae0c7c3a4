' Shows the group hierarchy as a searchable single-selection tree and keeps it current by
' reloading the whole tree whenever a message reports a change to groups, clients or locations.
' The constructor subscribes the handlers to the shared messaging service. Each handler that
' decides a reload is needed calls RefreshData, which starts PopulateGroups. PopulateGroups
' fetches a fresh tree, carries the previous selection and expanded state across, and then swaps
' it into Items. LoadDataAsync is the awaited entry point for the first load, and Dispose removes
' the subscriptions.
Imports System.Runtime.CompilerServices

Namespace ControlCenter.ViewModels.BrowserViewModels

    Public Class GroupsBrowserViewModel
        Inherits IxbeDor.Controls.SearchableTree.Classes.SearchableTreeViewModel
        Implements IDisposable

#Region " Enums "

#End Region

#Region " Member Variables "

        Private ReadOnly _restDal As IControlCenterDAL
        ''' <summary>
        ''' Starts True and is cleared after the first PopulateGroups finishes, even if that run
        ''' failed. Only that first fetch passes True as the last GetGroupTreeAsync argument.
        ''' </summary>
        Private _isFirstRun As Boolean = True

        Private ReadOnly _localizationService As EvvaLin.Interfaces.Localization.ILocalizationService = Localization.LocalizationService.Instance
        Private ReadOnly _messageService As MessagingService.Interfaces.IMessagingService = MessagingService.MessagingService.Instance

        ''' <summary>
        ''' Created on first use by ContextGenerator because it needs _restDal, which is only
        ''' assigned in the constructor.
        ''' </summary>
        Private _contextGenerator As ContextMenuService.ContextMenuService

        Private _openGroupCommand As IxbeDor.Interfaces.IPermissionCommand
#End Region

#Region " Constructor "

        Public Sub New(ByVal restDal As IControlCenterDAL)
            MyBase.New(Nothing, False, Integer.MaxValue, IxbeDor.Controls.SearchableTree.Enums.TreeSelectionMode.Single, True)

            Me._restDal = restDal
            ' Every registration uses Me as the recipient, so the single Deregister(Me) in Dispose
            ' removes all of them. The handler overloads share one name, and VB picks each one by
            ' matching its parameter type to the registered message type.
            MessageService.Register(Of MessagingService.Events.DataEvents.ModifyGroupEventMessage)(Me, Nothing, AddressOf HandleModifyGroupEventMessage)

            MessageService.Register(Of MessagingService.Interfaces.IObjectCreatedEventMessage(Of EvvaLin.Models.Group))(Me, Nothing, AddressOf HandleIObjectCreatedEventMessage)
            MessageService.Register(Of MessagingService.Interfaces.IObjectDeletedEventMessage(Of EvvaLin.Models.Group))(Me, Nothing, AddressOf HandleIObjectDeletedEventMessage)
            MessageService.Register(Of MessagingService.Interfaces.IObjectModifiedEventMessage(Of EvvaLin.Models.Group))(Me, Nothing, AddressOf HandleIObjectModifiedEventMessage)

            MessageService.Register(Of MessagingService.Interfaces.IObjectCreatedEventMessage(Of EvvaLin.Models.Client))(Me, Nothing, AddressOf HandleIObjectCreatedEventMessage)
            MessageService.Register(Of MessagingService.Interfaces.IObjectDeletedEventMessage(Of EvvaLin.Models.Client))(Me, Nothing, AddressOf HandleIObjectDeletedEventMessage)
            MessageService.Register(Of MessagingService.Interfaces.IObjectModifiedEventMessage(Of EvvaLin.Models.Client))(Me, Nothing, AddressOf HandleIObjectModifiedEventMessage)

            MessageService.Register(Of MessagingService.Interfaces.IObjectCreatedEventMessage(Of EvvaLin.Models.Location))(Me, Nothing, AddressOf HandleIObjectCreatedEventMessage)
            MessageService.Register(Of MessagingService.Interfaces.IObjectDeletedEventMessage(Of EvvaLin.Models.Location))(Me, Nothing, AddressOf HandleIObjectDeletedEventMessage)
            MessageService.Register(Of MessagingService.Interfaces.IObjectModifiedEventMessage(Of EvvaLin.Models.Location))(Me, Nothing, AddressOf HandleIObjectModifiedEventMessage)

            ' Set after the subscriptions; none of them run the handlers at this point.
            Me.SearchOnEnterKey = True
        End Sub

#End Region

#Region " Shared Properties "

        Private ReadOnly Property LocalizationService As EvvaLin.Interfaces.Localization.ILocalizationService
            Get
                Return _localizationService
            End Get
        End Property

        Private ReadOnly Property MessageService As MessagingService.Interfaces.IMessagingService
            Get
                Return _messageService
            End Get
        End Property

        Private ReadOnly Property ContextGenerator As ContextMenuService.ContextMenuService
            Get
                If _contextGenerator Is Nothing Then
                    ' Built once and reused for every context menu the tree asks for.
                    _contextGenerator = New ContextMenuService.ContextMenuService(_restDal)
                End If

                Return Me._contextGenerator
            End Get
        End Property

#End Region

#Region " Properties "

#Region " Tree "

        Public Overrides Function ItemMenuGenerator(ByVal item As IxbeDor.Controls.SearchableTree.Interfaces.ISearchableTreeItem) As IEnumerable(Of IxbeDor.Interfaces.IContextMenuItem)
            ' Menus are built for the Groups target type and keyed only by the node's Key, so
            ' nodes with the same Key get the same menu.
            Return ContextGenerator.BuildContextMenuTreeForTarget(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Groups, item.Key)
        End Function

#End Region

#Region " Commands "

        Public ReadOnly Property OpenGroupCommand As IxbeDor.Interfaces.IPermissionCommand
            Get
                If _openGroupCommand Is Nothing Then
                    ' Resolved from the shared command registry by its fixed GUID on first access
                    ' and then cached for later reads.
                    _openGroupCommand = Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.GroupOpenCommandGuid)
                End If
                Return _openGroupCommand
            End Get
        End Property

        ''' <summary>
        ''' The field initializer wires the command to RefreshData. The command parameter is passed
        ''' through and then ignored.
        ''' </summary>
        Private ReadOnly _refreshCommand As IxbeDor.Interfaces.IPermissionCommand = New IxbeDor.RelayCommand(AddressOf RefreshData)
        Public Overrides ReadOnly Property RefreshCommand As IxbeDor.Interfaces.IPermissionCommand
            Get
                Return Me._refreshCommand
            End Get
        End Property

        Private Sub RefreshData(ByVal param As Object)
            ' A Sub cannot await, so the returned Task is dropped and the reload runs on without
            ' the caller waiting. Failures are caught and logged inside PopulateGroups.
            Me.PopulateGroups()
        End Sub

#End Region

#End Region

#Region " Methods "

#Region " Messaging "

#Region " Group "

        Private Sub HandleModifyGroupEventMessage(ByVal message As MessagingService.Events.DataEvents.ModifyGroupEventMessage)
            ' Creating or deleting a group always changes the tree's shape, so these cases reload
            ' without looking at which properties changed.
            If message.Type = MessagingService.Events.DataEvents.ModifyGroupEventMessage.ActionType.Create OrElse message.Type = MessagingService.Events.DataEvents.ModifyGroupEventMessage.ActionType.Delete Then
                RefreshData(Nothing)
                Return
            End If

            ' A missing or empty property list is read as "anything may have changed" and reloads.
            ' Otherwise only properties that affect structure, labels or permissions trigger a
            ' reload. For example, a message whose list holds only some other property does
            ' nothing.
            If message.PropertyChangedList Is Nothing OrElse message.PropertyChangedList.Count <= 0 _
                OrElse message.PropertyChangedList.Contains(MessagingService.Events.DataEvents.ModifyGroupEventMessage.PropertyName.Children) _
                OrElse message.PropertyChangedList.Contains(MessagingService.Events.DataEvents.ModifyGroupEventMessage.PropertyName.Depth) _
                OrElse message.PropertyChangedList.Contains(MessagingService.Events.DataEvents.ModifyGroupEventMessage.PropertyName.FullName) _
                OrElse message.PropertyChangedList.Contains(MessagingService.Events.DataEvents.ModifyGroupEventMessage.PropertyName.Name) _
                OrElse message.PropertyChangedList.Contains(MessagingService.Events.DataEvents.ModifyGroupEventMessage.PropertyName.ParentId) _
                OrElse message.PropertyChangedList.Contains(MessagingService.Events.DataEvents.ModifyGroupEventMessage.PropertyName.Parents) _
                OrElse message.PropertyChangedList.Contains(MessagingService.Events.DataEvents.ModifyGroupEventMessage.PropertyName.Permissions) Then
                RefreshData(Nothing)
                Return
            End If
        End Sub

        Private Sub HandleIObjectCreatedEventMessage(ByVal message As MessagingService.Interfaces.IObjectCreatedEventMessage(Of EvvaLin.Models.Group))
            RefreshData(Nothing)
        End Sub

        Private Sub HandleIObjectDeletedEventMessage(ByVal message As MessagingService.Interfaces.IObjectDeletedEventMessage(Of EvvaLin.Models.Group))
            RefreshData(Nothing)
        End Sub

        Private Sub HandleIObjectModifiedEventMessage(ByVal message As MessagingService.Interfaces.IObjectModifiedEventMessage(Of EvvaLin.Models.Group))
            ' Modified groups that have no ParentId, or messages that carry no item, are ignored.
            ' Any other group modification reloads the tree.
            If message.Item Is Nothing OrElse message.Item.ParentId Is Nothing Then Return

            RefreshData(Nothing)
        End Sub

#End Region

#Region " Client "

        Private Sub HandleIObjectCreatedEventMessage(ByVal message As MessagingService.Interfaces.IObjectCreatedEventMessage(Of EvvaLin.Models.Client))
            RefreshData(Nothing)
        End Sub

        Private Sub HandleIObjectDeletedEventMessage(ByVal message As MessagingService.Interfaces.IObjectDeletedEventMessage(Of EvvaLin.Models.Client))
            RefreshData(Nothing)
        End Sub

        Private Sub HandleIObjectModifiedEventMessage(ByVal message As MessagingService.Interfaces.IObjectModifiedEventMessage(Of EvvaLin.Models.Client))
            ' Client changes reload unconditionally, because the message carries no detail that is
            ' checked here.
            RefreshData(Nothing)
        End Sub

#End Region

#Region " Location "

        Private Sub HandleIObjectCreatedEventMessage(ByVal message As MessagingService.Interfaces.IObjectCreatedEventMessage(Of EvvaLin.Models.Location))
            RefreshData(Nothing)
        End Sub

        Private Sub HandleIObjectDeletedEventMessage(ByVal message As MessagingService.Interfaces.IObjectDeletedEventMessage(Of EvvaLin.Models.Location))
            RefreshData(Nothing)
        End Sub

        Private Sub HandleIObjectModifiedEventMessage(ByVal message As MessagingService.Interfaces.IObjectModifiedEventMessage(Of EvvaLin.Models.Location))
            ' Location changes also always reload. Each message triggers its own full fetch.
            RefreshData(Nothing)
        End Sub

#End Region

#End Region

#Region " Resource Management Functions "

#Region "IDisposable Support"

        Private disposedValue As Boolean ' To detect redundant calls

        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' The guard makes repeated Dispose calls harmless. The flag is set below whether or
            ' not disposing is True.
            If Not Me.disposedValue Then
                ' The subscriptions are removed only on an explicit Dispose(True). A call with
                ' False marks the object disposed and leaves them in place.
                If disposing Then
                    ' Remove listener for messages
                    MessagingService.MessagingService.Instance.Deregister(Me)
                End If

            End If
            Me.disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
        End Sub

#End Region

#End Region

        Public Async Function LoadDataAsync() As Task
            ' Awaitable counterpart of RefreshData, so a caller can wait for the first tree to be
            ' in place.
            Await PopulateGroups()
        End Function

#Region " Data "

        Private Async Function PopulateGroups() As Task
            ' Paired with the reset after the Try block, so IsLoading returns to False even when
            ' fetching throws.
            Me.IsLoading = True

            Try
                'Update groups tree
                Dim _parentNode As IxbeDor.Controls.SearchableTree.Interfaces.ISearchableTreeItem
                If Me._isFirstRun Then
                    ' The two calls differ only in the last argument, which is True only on the
                    ' first load.
                    _parentNode = Await g_WindowOpener.GetGroupTreeAsync(True, True, True, True)
                Else
                    _parentNode = Await g_WindowOpener.GetGroupTreeAsync(True, True, True, False)
                End If

                'Persist the selected node
                If Me.SelectedItem IsNot Nothing Then
                    ' Maps the old selection onto the matching node in the new tree's children.
                    ' This is needed because the old node objects are discarded when Items is
                    ' cleared below.
                    Dim selectedNode As IxbeDor.Controls.SearchableTree.Interfaces.ISearchableTreeItem = Helpers.SearchableTreeHelpers.UpdateAndReturnSelectedItem(_parentNode.Children, Me.SelectedItem)
                    ' A match with Key 0 selects the new root instead. If there is no match,
                    ' SelectedItem becomes Nothing here, and the default below then selects the
                    ' root.
                    If selectedNode IsNot Nothing AndAlso selectedNode.Key = 0 Then
                        Me.SelectedItem = _parentNode
                        _parentNode.IsSelected = True
                    Else
                        Me.SelectedItem = selectedNode
                    End If
                End If

                'Persist expanded nodes
                If Me.Items IsNot Nothing AndAlso Me.Items.Count > 0 Then
                    ' Copies expansion state from the old root's children to the new ones. It has
                    ' to run before Items.Clear, which drops the old nodes.
                    Helpers.SearchableTreeHelpers.SetExpandedProperties(Me.Items(0).Children, _parentNode.Children)
                End If

                ' The root is always shown expanded, whatever state the old tree had.
                _parentNode.IsExpanded = True

                ' The tree holds exactly one root node. Any earlier nodes are replaced rather than
                ' merged.
                Me.Items.Clear()
                Me.Items.Add(_parentNode, False)

                'If there is not a selected item yet, select the root node by default
                If Me.SelectedItem Is Nothing AndAlso Me.Items.Count > 0 Then
                    Me.Items(0).IsSelected = True
                    Me.SelectedItem = Me.Items(0)
                End If
            Catch ex As Exception
                ' The error is logged with its message and not rethrown, so a failed refresh
                ' leaves whatever Items held at the point of failure.
                LogEvent($"Error populating Groups for Groups Browser Nav Tree: {ex.Message}")
            End Try

            Me.IsLoading = False
            ' Cleared even after a failure, so every later load uses False as the last tree
            ' argument.
            Me._isFirstRun = False
        End Function

#End Region

#End Region

    End Class

End Namespace
