' Drives a grid listing the dataviews inside the current target folder, with Name and Folder
' columns. The constructor loads items, builds header buttons from plugin items tagged with this
' grid's Guid, and subscribes to DataView create, modify and delete messages. Each message
' triggers a reload only when it concerns the shown folder or a listed row. Delete key, double
' click and row menus act on the current Selection through commands fetched from the command
' service and through a lazily created ContextMenuService. GetItems joins the dataviews with their
' folders so each row shows its folder name.
Imports EvvaLin.Models
Imports IxbeDor.Classes
Imports IxbeDor.Controls.ComboButton.Interfaces
Imports IxbeDor.Controls.GridControl.Classes
Imports IxbeDor.Controls.GridControl.Enums
Imports IxbeDor.Interfaces
Imports IxbeDor.Integrations.Interfaces
Imports IxbeDor.Services.CommandService.Interfaces
Imports System.Windows.Input
Imports MireVia.Commands
Imports MireVia.ContextMenuService
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.MessagingService.Interfaces
Imports MireVia.MessagingService

Namespace ControlCenter.ViewModels.Dataviews
Public Class DataviewsGridControlViewModel

    Inherits BaseVolatileGridControlViewModel (Of DataviewModel)
    Public Sub New(restDal As IControlCenterDAL)
        MyBase.New(IxbeDor.Classes.Constants.DataviewsGridControlGuid,
                   Nothing,
                   ColumnMenuItem.SortAscending,
                   True,
                   True,
                   False)

        ' Must be set before the refresh and before ContextGenerator or GetItems run, since both
        ' read it.
        _restDal = restDal

        ' Initial load of the grid contents.
        RefreshCommand.Execute (Nothing)

        BuildButtons()

        ' The three registrations below keep the grid in sync with DataView changes made
        ' elsewhere.
        MireVia.MessagingService.MessagingService.Instance.Register(Of ObjectCreatedEventMessage (Of EvvaLin.Models.DataView)) (Me,
            Nothing,
            AddressOf HandleObjectCreatedEventMessage)

        MireVia.MessagingService.MessagingService.Instance.Register(Of ObjectModifiedEventMessage (Of EvvaLin.Models.DataView)) (Me,
            Nothing,
            AddressOf HandleObjectModifiedEventMessage)

        MireVia.MessagingService.MessagingService.Instance.Register(Of ObjectDeletedEventMessage (Of EvvaLin.Models.DataView)) (Me,
            Nothing,
            AddressOf HandleObjectDeletedEventMessage)
    End Sub

#Region " Private Fields "

    Private _restDal As IControlCenterDAL

    Private _localizationService As EvvaLin.Interfaces.Localization.ILocalizationService =
            MireVia.Localization.LocalizationService.Instance

    Private _commandService As ICommandService =
        Commands.CommandServiceSingleton.Instance

    Private _openDataviewCommand As IPermissionCommand

    Private _deleteDataviewCommand As IPermissionCommand

    Private _contextGenerator As ContextMenuService.ContextMenuService

#End Region

#Region " Private Properties "

    Private ReadOnly Property LocalizationService As EvvaLin.Interfaces.Localization.ILocalizationService
        Get
            Return _localizationService
        End Get
    End Property

    Private ReadOnly Property CommandService() As ICommandService
        Get
            Return _commandService
        End Get
    End Property

    Private ReadOnly Property OpenDataviewCommand() As IPermissionCommand
        Get
            ' Cached only once a matching IPermissionCommand is found. Until then it may return
            ' Nothing, and the lookup repeats on each access.
            If _openDataviewCommand Is Nothing Then _
                _openDataviewCommand = TryCast(CommandService.GetCommand(IxbeDor.Classes.Constants.OpenDataviewCommandGuid),
                                               IPermissionCommand)
            Return _openDataviewCommand
        End Get
    End Property

    Private ReadOnly Property DeleteDataviewCommand() As IPermissionCommand
        Get
            If _deleteDataviewCommand Is Nothing Then
                Dim backingCommand As IPermissionCommand =
                        TryCast(CommandService.GetCommand(IxbeDor.Classes.Constants.DeleteDataviewCommandGuid),
                                IPermissionCommand)

                ' The wrapper ignores its own parameter and passes a fresh Selection.ToList() on
                ' every call, so execution and checks always use the rows selected at that moment.
                ' If the backing command is missing, the field stays Nothing and the lookup
                ' repeats next time.
                If backingCommand IsNot Nothing Then _
                    _deleteDataviewCommand = New IxbeDor.RelayCommand(Sub(param) backingCommand.Execute(Selection.ToList()),
                                                              Function(x) backingCommand.CanExecute(Selection.ToList()),
                                                              Function(x) backingCommand.MayExecute(Selection.ToList()),
                                                              False,
                                                              Nothing)
            End If
            Return _deleteDataviewCommand
        End Get
    End Property

    Private ReadOnly Property ContextGenerator As ContextMenuService.ContextMenuService
        Get
            If _contextGenerator Is Nothing Then _
                _contextGenerator = New ContextMenuService.ContextMenuService(_restDal)
            Return _contextGenerator
        End Get
    End Property

#End Region

#Region " Public Properties "

    Public Overrides ReadOnly Property EmptyResultDisplayMessage As String
        Get
            Return "There are currently no dataviews to display"
        End Get
    End Property

    Public Overrides ReadOnly Property ShowEmptyResultImage As Boolean
        Get
            Return False
        End Get
    End Property

    Private _columns As IEnumerable (Of GridColumn)

    Public Overrides ReadOnly Property Columns() As IEnumerable (Of GridColumn)
        Get
            ' The Folder column binds to DataviewModel.Path, which holds the folder's name.
            If _columns Is Nothing Then _
                _columns = New List (Of GridColumn) From
                {
                    New GridColumn() With {.Header = "Name", .PropertyName = "Name", .IsDefault = True, .Order = 0},
                    New GridColumn() With {.Header = "Folder", .PropertyName = "Path", .IsDefault = True, .Order = 1}
                }
            Return _columns
        End Get
    End Property

    Public Overrides ReadOnly Property RowDoubleClickCommand() As IPermissionCommand
        Get
            Return OpenDataviewCommand
        End Get
    End Property

    Private _keyBindings As IEnumerable (Of KeyBinding)

    Public Overrides ReadOnly Property KeyBindings() As IEnumerable(Of KeyBinding)
        Get
            ' The binding takes whatever DeleteDataviewCommand returns at first access, and the
            ' list is cached from then on.
            If _keyBindings Is Nothing Then _
                _keyBindings = New List (Of KeyBinding) From
                {
                    New KeyBinding(DeleteDataviewCommand, Key.Delete, ModifierKeys.None)
                }
            Return _keyBindings
        End Get
    End Property

    Public Overrides ReadOnly Property RowMenuItems() As IEnumerable (Of IxbeDor.Interfaces.IContextMenuItem)
        Get
            ' Rebuilt on every access, so the menu always reflects the current selection.
            Return ContextGenerator.BuildContextMenuTreeForTarget(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.DataView,
                                                                  Selection.ToList())
        End Get
    End Property

#End Region

#Region " Private Methods "

#Region " Message Handlers "

    Private Sub HandleObjectCreatedEventMessage(message As ObjectCreatedEventMessage (Of EvvaLin.Models.DataView))
        ' A newly created dataview causes a reload only if its FolderId equals the key of the
        ' shown target. Target must implement IKeyedItem for the DirectCast to succeed. When
        ' Target is Nothing, creations are ignored.
        If message.Item IsNot Nothing AndAlso message.Item.FolderId IsNot Nothing AndAlso
            Target IsNot Nothing AndAlso message.Item.FolderId = DirectCast (Target, IKeyedItem).Key Then _
            RefreshCommand.Execute (Nothing)
    End Sub

    Private Sub HandleObjectModifiedEventMessage(message As ObjectModifiedEventMessage (Of EvvaLin.Models.DataView))
        ' Reloads only when the changed dataview is already one of the listed rows, matched by Id.
        If message.Item IsNot Nothing AndAlso Items.Any(Function(x) x.Id = message.Item.Id) Then _
            RefreshCommand.Execute (Nothing)
    End Sub

    Private Sub HandleObjectDeletedEventMessage(message As ObjectDeletedEventMessage (Of EvvaLin.Models.DataView))
        ' Same rule as for modifications: only a listed row, matched by Id, triggers a reload.
        If message.Item IsNot Nothing AndAlso Items.Any(Function(x) x.Id = message.Item.Id) Then _
                RefreshCommand.Execute (Nothing)
    End Sub

#End Region

    Private Sub BuildButtons()
        ' Clearing first means calling this again replaces the buttons instead of duplicating
        ' them.
        HeaderItems.Clear()
        Dim headerItemDict = New Dictionary (Of Guid, IGridControlHeaderItem)
        For Each headerItem As IGridControlHeaderItem In objPlugin.GridControlHeaderItems
            If headerItem.GridControlGuid = Guid Then
                ' Keyed by Guid, so two plugin items with the same Guid make Add throw.
                headerItemDict.Add(headerItem.Guid, headerItem)
            End If
        Next
        ' Buttons appear in alphabetical order of Header.
        Dim gridItems As IEnumerable (Of IGridControlHeaderItem) =
                headerItemDict.Values.Where(Function(i) i.GridControlGuid = Guid).
                                      OrderBy(Function(i) i.Header)
        ' The loop casts each item, so every matching header item must also implement
        ' IComboButtonViewModel.
        For Each item As IComboButtonViewModel In gridItems
            HeaderItems.Add(item, False)
        Next
    End Sub

#End Region

#Region " Public Methods "

    ''' <summary>
    '''     Gets all items that pertain to the grid asynchronously
    ''' </summary>
    ''' <returns>A list of all Items</returns>
    Public Overrides Async Function GetItems() As Task (Of IEnumerable (Of DataviewModel))

        ' Defaults to 0 when there is no target or its key is not positive. A target key of 5
        ' gives 5, and a key of -1 gives 0.
        Dim parentTargetId As Integer = 0
        If Target IsNot Nothing AndAlso CType(Target, IKeyedItem).Key > 0 Then _
            parentTargetId = CType(Target, IKeyedItem).Key

        ' Folders are loaded first so each dataview's FolderId can be mapped to a folder name.
        Dim dataviews = Await _restDal.GetAllDataviewFoldersAsync()
        Dim dict = New Dictionary (Of Integer, DataViewFolder)()

        For Each folder As DataViewFolder In dataviews
            Dim folderId As Integer = 0
            ' Folder ids that are not numeric are skipped. For a duplicate id, the first folder
            ' wins.
            If Integer.TryParse(folder.Id, folderId) AndAlso Not dict.ContainsKey(folderId) Then _
                dict.Add(folderId, folder)
        Next

        ' Only the dataviews under parentTargetId are requested.
        Dim data = Await _restDal.GetAllDataviewsAsync(parentTargetId)

        ' Path gets the folder's Name, or Nothing when FolderId is missing or unknown, which
        ' leaves Path empty. The lambda is typed DataviewModel, so sorting uses the shadowed Name.
        ' With ids shown, that means sorting on "B (1)" rather than "B".
        Return data.Select(Function(x) New DataviewModel(x, If(x.FolderId.HasValue AndAlso dict.ContainsKey(x.FolderId.Value), dict(x.FolderId.Value).Name, Nothing))).
                    OrderBy(Function(order) order.Name)
    End Function

#End Region

End Class
End Namespace
