' Base for Control Center grids whose contents change with the selected target. It listens for
' show-IDs changes, which only redraw the items, and for group-tree selection changes, which
' choose between the subclass's default and group empty-result messages. It also turns plugin
' header items into combo buttons and offers a refresh that reloads only when the grid is active.
' Both message subscriptions are removed on Dispose.
Imports EvvaLin.Interfaces
Imports IxbeDor
Imports IxbeDor.Controls.ComboButton.Classes
Imports IxbeDor.Controls.GridControl
Imports IxbeDor.Controls.GridControl.Classes
Imports IxbeDor.Controls.GridControl.Interfaces
Imports IxbeDor.Controls.SearchableTree.Interfaces
Imports IxbeDor.Interfaces
Imports IxbeDor.Integrations.Interfaces

Namespace ControlCenter.ViewModels.Dataviews
    Public Class BaseVolatileGridControlViewModel(Of T)
        Inherits VolatileGridControlViewModel(Of T)
        Implements IVisibileGridControlViewModel

        Public Sub New(ByVal guid As Guid,
                       Optional ByVal columns As IEnumerable(Of GridColumn) = Nothing,
                       Optional ByVal columnMenuItems As Enums.ColumnMenuItem = (Enums.ColumnMenuItem.SortAscending Or Enums.ColumnMenuItem.SortDescending),
                       Optional ByVal allowMultiSelect As Boolean = True,
                       Optional ByVal isSearchCollapsable As Boolean = True,
                       Optional ByVal infiniteScrolling As Boolean = False)
            MyBase.New(guid, columns, columnMenuItems, allowMultiSelect, isSearchCollapsable, infiniteScrolling)
            ' Both subscriptions are keyed on Me and removed together by Deregister(Me) in
            ' Dispose.
            MessagingService.MessagingService.Instance.Register(Of MessagingService.Events.DataEvents.ShowIdsChangedEventMessage)(Me, Nothing, AddressOf HandleShowIdsChangedEventMessage)
            MessagingService.MessagingService.Instance.Register(Of MessagingService.Events.UIEvents.ControlCenter.GroupTreeSelectionChangedEventMessage)(Me, Nothing, AddressOf HandleGroupTreeSelectionChangedEventMessage)
        End Sub

        Private Sub HandleShowIdsChangedEventMessage(ByVal message As MessagingService.Events.DataEvents.ShowIdsChangedEventMessage)
            ' A change to whether IDs are shown only updates how existing items are displayed;
            ' nothing is fetched again.
            OnItemDisplayChanged()
        End Sub

        Public Overridable Property IsVisible As Boolean Implements IVisibileGridControlViewModel.IsVisible

        ''' <summary>
        ''' Subclasses set the two defaults. EmptyMessage switches between them when the group tree
        ''' selection changes.
        ''' </summary>
        Protected EmptyMessage As String
        Protected DefaultEmptyMessage As String
        Protected DefaultEmptyGroupMessage As String

        Public Overrides ReadOnly Property EmptyResultDisplayMessage As String
            Get
                ' A target that is an agent group with key 0 always gets DefaultEmptyGroupMessage.
                ' Any other target, or no target, gets the current EmptyMessage.
                Return If((Target IsNot Nothing) AndAlso (Target.Type = ManagedType.AgentGroup) AndAlso (CType(Target, IKeyedItem).Key = 0), DefaultEmptyGroupMessage, EmptyMessage)
            End Get
        End Property

        Protected Function ClonePluginComboButton(ByVal provider As IGridControlHeaderItem) As ComboButtonViewModel
            ' A provider with children but no command becomes a drop-down holding copies of its
            ' children. Any other provider becomes a plain button that runs the provider's
            ' command.
            If (provider.Children IsNot Nothing) AndAlso (provider.Command Is Nothing) Then
                Dim cbvm = New GridControlComboButtonViewModel(Enumerable.Empty(Of IxbeDor.Interfaces.IContextMenuItem), provider.Header, provider.IconProviderGuid, provider.IconValue, True)
                cbvm.Children.AddRange(provider.Children, False)
                Return cbvm
            End If

            Return New ComboButtonViewModel(provider.Command, provider.Header, provider.IconProviderGuid, provider.IconValue)
        End Function

        Private Sub HandleGroupTreeSelectionChangedEventMessage(ByVal message As MessagingService.Events.UIEvents.ControlCenter.GroupTreeSelectionChangedEventMessage)
            If Target IsNot Nothing AndAlso Target.Type = ManagedType.AgentGroup Then
                ' The group message is used only when the selected tree item has children and this
                ' grid holds zero items.
                If message.Item IsNot Nothing AndAlso message.Item.Children IsNot Nothing AndAlso message.Item.Children.Count > 0 AndAlso TotalItemCount = 0 Then
                    EmptyMessage = DefaultEmptyGroupMessage
                Else
                    EmptyMessage = DefaultEmptyMessage
                End If
            Else
                EmptyMessage = DefaultEmptyMessage
            End If
            ' Raised on every selection change, because EmptyResultDisplayMessage is computed and
            ' bound views would not see the new text otherwise.
            NotifyPropertyChanged(NameOf(EmptyResultDisplayMessage))
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            MyBase.Dispose(disposing)

            If disposing Then
                MessagingService.MessagingService.Instance.Deregister(Me)
            End If
        End Sub

        Protected Overridable Async Sub QueueRefresh()
            If Target Is Nothing Then Return
            ' An active grid reloads in full. An inactive one only updates its item count and
            ' clears IsLoaded, so its rows are marked as not current.
            If IsActive Then
                RefreshCommand.Execute(Nothing)
            Else
                TotalItemCount = Await GetCount()
                IsLoaded = False
            End If
        End Sub
    End Class
End Namespace
