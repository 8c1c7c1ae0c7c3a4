' Gathers the items shown on a computer screen: shortcuts, action items and data tiles taken from
' plugin contexts, plus a fixed set of built-in data tiles for one computer. Each plugin method
' walks the contexts in order and appends whatever each one returns to a single list. Any context
' that throws is logged and skipped, so one failing plugin does not empty the whole result. Plugin
' tiles are also initialized with the plugin host and an id, and each tile type is registered
' against the shared plugin tile template before the list is returned. The built-in overload
' instead builds every tile in one step and returns an empty list if any construction fails.
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Interfaces
Imports EvvaLin.Repositories
Imports EvvaLin.Repositories.REST
Imports EvvaLin.Repositories.REST.Interfaces
Imports IxbeDor
Imports IxbeDor.Integrations.Controls
Imports IxbeDor.Integrations.Interfaces
Imports IxbeDor.Services

Namespace ComputerScreen.Factories
Public Module ComputerScreenItemFactory

#Region "Plugin Shortcuts"

    ''' <summary>
    ''' Creates shortcuts from the specified contexts.
    ''' </summary>
    Public Function CreatePluginShortcuts(contexts As IEnumerable(Of IComputerScreenPluginContext)) As IEnumerable(Of IShortcutItem)
        ' The null check sits outside the Try blocks, so a missing sequence reaches the caller as
        ' an exception instead of being logged.
        If contexts Is Nothing Then Throw New ArgumentNullException(NameOf(contexts))

        Dim listOfShortcuts As New List(Of IShortcutItem)

        For Each context In contexts
            ' Get the shortcuts and add to the general list.
            Try
                ' A context that is Nothing, or whose GetShortcuts throws, lands in the Catch
                ' below. Shortcuts already gathered from earlier contexts stay in the list.
                Dim shortcuts As IEnumerable(Of IShortcutItem) = context.GetShortcuts()

                ' Null and empty results are skipped. Output order follows the order of the
                ' contexts, then the order in which each context returns its items.
                If shortcuts IsNot Nothing AndAlso shortcuts.Count > 0 Then
                    listOfShortcuts.AddRange(shortcuts)
                End If
            Catch ex As Exception
                ' Passing Nothing as the second argument logs the exception without extra context,
                ' and the loop continues with the next context.
                g_Logger.LogException(ex, Nothing)
            End Try
        Next

        Return listOfShortcuts
    End Function

    ''' <summary>
    ''' Creates action items from the specified contexts.
    ''' </summary>
    Public Function CreatePluginActionItems(contexts As IEnumerable(Of IComputerScreenPluginContext)) As IEnumerable(Of IActionItemViewModel)
        ' As with shortcuts, a missing sequence throws to the caller, while failures inside
        ' individual contexts are only logged.
        If contexts Is Nothing Then Throw New ArgumentNullException(NameOf(contexts))

        Dim listOfActions As New List(Of IActionItemViewModel)

        For Each context In contexts
            Try
                ' Get the action items and add to the general list.
                Dim actionItems = context.GetActionItems()

                ' Only a non-null, non-empty result is added. A context that throws at either call
                ' is logged and skipped, and the loop moves on to the next context.
                If actionItems IsNot Nothing AndAlso actionItems.Count > 0 Then
                    listOfActions.AddRange(context.GetActionItems())
                End If
            Catch ex As Exception
                g_Logger.LogException(ex, Nothing)
            End Try
        Next

        Return listOfActions
    End Function

#End Region

#Region "Tiles"

    ''' <summary>
    ''' Creates tiles from the specified contexts.
    ''' </summary>
    Public Function CreateTiles(contexts As IEnumerable(Of IComputerScreenPluginContext), id As Integer) As IEnumerable(Of IDataTileViewModel)
        If contexts Is Nothing Then Throw New ArgumentNullException(NameOf(contexts))

        Dim listOfTiles As New List(Of IComputerScreenPluginDataTileViewModel)

        For Each context In contexts
            Try
                ' Get the tiles and add to the general list.
                Dim tiles = context.GetDataTileViewModels()
                ' A context that returns no tile sequence is passed over without logging.
                If tiles Is Nothing Then Continue For

                For Each tile In tiles
                    ' Every tile is initialized before it is added, using the plugin host cast to
                    ' IControlCenter6 and the caller's id. If the cast or Initialize throws, the
                    ' rest of that context's tiles are dropped, while tiles already added from it
                    ' stay in the list.
                    tile.Initialize(CType(objPlugin.PluginHost, IControlCenter6), id)

                    ' Add the tile.
                    listOfTiles.Add(tile)
                    ' Register the template relation
                    Dim tileType = tile.GetType()
                    Dim templateType As Type = GetType(ComputerScreenPluginDataTile)
                    ' Maps the concrete tile type to the shared plugin tile template so
                    ' TileTemplateSelector can pick a template for it. Registration runs once per
                    ' tile, so several tiles of one type register the same pair repeatedly.
                    MireVia.ComputerScreen.Classes.TileTemplateSelector.RegisterTileTemplateRelation(tileType, templateType)
                Next
            Catch ex As Exception
                g_Logger.LogException(ex, Nothing)
            End Try
        Next

        Return listOfTiles
    End Function

    ''' <summary>
    ''' Builds the built-in data tiles for one computer, each sharing the same computer info,
    ''' unit-of-work factory and dialog service. All three arguments are checked before any tile is
    ''' created.
    ''' </summary>
    Public Function CreateTiles(computerInfo As ComputerScreen.Classes.GeneralComputerInfo,
                                unitOfWorkFactory As IUnitOfWorkFactory,
                                dialogService As IDialogService) As IEnumerable(Of IDataTileViewModel)

        If computerInfo Is Nothing Then Throw New ArgumentNullException(NameOf(computerInfo))
        If unitOfWorkFactory Is Nothing Then Throw New ArgumentNullException(NameOf(unitOfWorkFactory))
        If dialogService Is Nothing Then Throw New ArgumentNullException(NameOf(dialogService))

        ' Any exception thrown by a tile constructor is caught below and yields an empty list, so
        ' the caller gets either every built-in tile or none.
        Try
            '[hardware]
            Dim hardwareDataTileViewModel = New ComputerScreen.ViewModels.Tiles.Data.HardwareDataTileViewModel(computerInfo,
                unitOfWorkFactory,
                dialogService)

            ' The hardware tile is built first because the storage tile takes it as an extra
            ' constructor argument. The same instance is both placed in this list and held by the
            ' storage tile.
            Return New List(Of IxbeDor.Integrations.Interfaces.IDataTileViewModel) From
                {
                   New ComputerScreen.ViewModels.Tiles.Data.AgentStatusDataTileViewModelNEW(computerInfo, unitOfWorkFactory, dialogService),
                   New ComputerScreen.ViewModels.Tiles.Data.AlertsDataTileViewModelNEW(computerInfo, unitOfWorkFactory, dialogService),
                   New ComputerScreen.ViewModels.Tiles.Data.AntivirusDataTileViewModelNEW(computerInfo, unitOfWorkFactory, dialogService),
                   New ComputerScreen.ViewModels.Tiles.Data.CommandsDataTileViewModel(computerInfo, unitOfWorkFactory, dialogService),
                   New ComputerScreen.ViewModels.Tiles.Data.EffectivePolicyDataTileViewModel(computerInfo, unitOfWorkFactory, dialogService),
                   New ComputerScreen.ViewModels.Tiles.Data.RolesDataTileViewModel(computerInfo, unitOfWorkFactory, dialogService),
                   New ComputerScreen.ViewModels.Tiles.Data.ExtraDataFieldDataTileViewModel(computerInfo, unitOfWorkFactory, dialogService),
                   hardwareDataTileViewModel,
                   New ComputerScreen.ViewModels.Tiles.Data.LogsDataTileViewModel(computerInfo, unitOfWorkFactory, dialogService),
                   New ComputerScreen.ViewModels.Tiles.Data.MonitorsDataTileViewModel(computerInfo, unitOfWorkFactory, dialogService),
                   New ComputerScreen.ViewModels.Tiles.Data.NetworkDataTileViewModel(computerInfo, unitOfWorkFactory, dialogService),
                   New ComputerScreen.ViewModels.Tiles.Data.NetworkProbeDataTileViewModelNEW(computerInfo, unitOfWorkFactory, dialogService),
                   New ComputerScreen.ViewModels.Tiles.Data.PatchingDataTileViewModel(computerInfo, unitOfWorkFactory, dialogService),
                   New ComputerScreen.ViewModels.Tiles.Data.ProcessesDataTileViewModel(computerInfo, unitOfWorkFactory, dialogService),
                   New ComputerScreen.ViewModels.Tiles.Data.ScriptsDataTileViewModel(computerInfo, unitOfWorkFactory, dialogService),
                   New ComputerScreen.ViewModels.Tiles.Data.SelfCollectionDataTileViewModel(computerInfo, unitOfWorkFactory, dialogService),
                   New ComputerScreen.ViewModels.Tiles.Data.ServicesDataTileViewModel(computerInfo, unitOfWorkFactory, dialogService),
                   New ComputerScreen.ViewModels.Tiles.Data.SoftwareDataTileViewModel(computerInfo, unitOfWorkFactory, dialogService),
                   New ComputerScreen.ViewModels.Tiles.Data.StartupDataTileViewModel(computerInfo, unitOfWorkFactory, dialogService),
                   New ComputerScreen.ViewModels.Tiles.Data.StorageDataTileViewModel(computerInfo, unitOfWorkFactory, hardwareDataTileViewModel, dialogService),
                   New ComputerScreen.ViewModels.Tiles.Data.SystemDataTileViewModel(computerInfo, unitOfWorkFactory, dialogService),
                   New ComputerScreen.ViewModels.Tiles.Data.TicketsDataTileViewModel(computerInfo, unitOfWorkFactory, dialogService)
               }
        Catch ex As Exception
            ' Handle any kind of exception that may occur.
            Dim listOfTiles As New List(Of IDataTileViewModel)

            ' Log exception.
            g_Logger.LogException(ex, Nothing)

            'Return an empty list.
            Return listOfTiles
        End Try
    End Function

#End Region

End Module
End Namespace
