' Loads the data tiles of the current custom workspace and maximizes a tile chosen by guid.
' InitialTileLoadAsync refreshes the computer in ModelDepot, then resolves each workspace tile
' guid through _dataTileLookup, adds the tile to CurrentDataTileViewModels and renders. It also
' collects the query appensions of accessible screen tiles into one batch, runs that batch once
' and routes each result table back to its tile by column name. Screen tiles without appensions
' get ChangeContext with GeneralComputerInfo, and the loading flags of the loaded tiles are
' cleared at the end. MaximizeTileByGuidAsync searches three tile sources in turn before
' delegating to MaximizeTileAsync.
Imports System.Data.SqlClient
Imports System.Text
Imports EvvaLinCommon
Imports IxbeDor

Imports System.Windows
Imports MireVia.ComputerScreen.Classes
Imports IxbeDor.Integrations.Interfaces
Imports EvvaLinRepositories.Models
Imports System.Windows.Controls
Imports EvvaLinRepositories
Imports EvvaLinRepositories.Models.ComputerInfoTypes
Imports DevExpress.Xpf.LayoutControl
Imports EvvaLinRepositories.Models.TileConfigurationGroups
Imports EvvaLinRepositories.Common
Imports System.Collections.ObjectModel

Namespace ComputerScreen.ViewModels
Partial Public NotInheritable Class ComputerScreenViewModel
    Inherits ViewModelBase
    Implements IDisposable

#Region " Methods - Private "

    Private Async Function InitialTileLoadAsync() As Task
        Dim appensions As New Text.StringBuilder
        Dim tilesToRender As New List(Of MireVia.ComputerScreen.Interfaces.IComputerScreenNormalDataTileViewModel)

        ' The refresh is awaited before any tile is touched, so the contexts and queries below use
        ' the refreshed computer data.
        Await ModelDepot.Instance.RefreshComputerAsync(_computerId, False)

        For Each tileGuid In CurrentCustomWorkspace.TileGuids
            Dim tile As IDataTileViewModel = Nothing

            If Not _dataTileLookup.TryGetValue(tileGuid, tile) Then
                Log("InitialTileLoadAsync: Guid not found: {0}", {tileGuid})
                Continue For
            End If

            If tile.NormalViewModel Is Nothing Then
                Log("InitialTileLoadAsync: Normal tile view model is null for {0} ({1})", {tile.Name, tileGuid})
                Continue For
            End If

            tile.NormalViewModel.IsLoading = True

            If TypeOf tile Is Interfaces.IComputerScreenDataTileViewModel Then
                Dim screenTile As Interfaces.IComputerScreenDataTileViewModel = tile
                Dim normalScreenVm As Interfaces.IComputerScreenNormalDataTileViewModel = tile.NormalViewModel

                screenTile.CheckAccessibility()

                ' Inaccessible tiles are skipped before being added to CurrentDataTileViewModels
                ' or rendered.
                If screenTile.IsAccessible = False Then
                    Continue For
                End If

                normalScreenVm.InitialLoad = True

                ' Appensions are joined into one semicolon-separated batch. For example, "A" and
                ' "B;" become "A;B;". Tiles with no appensions are queued for ChangeContext
                ' instead.
                If normalScreenVm.QueryAppensions IsNot Nothing Then
                    For Each appension In normalScreenVm.QueryAppensions
                        If Not appension.EndsWith(";") Then
                            appensions.AppendFormat("{0};", appension)
                        Else
                            appensions.Append(appension)
                        End If
                    Next
                Else
                    tilesToRender.Add(normalScreenVm)
                End If
            End If

            tile.NormalViewModel.IsLoading = True
            CurrentDataTileViewModels.Add(tile, False)

            'Leaving this, because if we remove it we need to add the tiles to the view manually instead of just setting the collection
            Await RenderAsync()
        Next

        If appensions.Length > 0 Then
            ' The whole batch runs as one call, so each result table must identify its own target
            ' tile.
            Using ds As DataSet = Await GetDataSetAsync(appensions.ToString)
                If SqlHelper.IsDataSetPopulated(ds) Then
                    For Each table As DataTable In ds.Tables
                        If table.Rows.Count = 0 Then
                            Continue For
                        End If

                        ' The first column name must look like "<property>.<guid>". With more than
                        ' two dot-separated parts, only the first and last are used. A single part
                        ' is logged and the table is skipped.
                        Dim splitColumn As IEnumerable(Of String) = table.Columns(0).ColumnName.Split(".")

                        If splitColumn.Count < 2 Then
                            Log("LoadInitialTileData: Badly formed query appension. Column name: {0}", {table.Columns(0).ColumnName})

                            Continue For
                        End If

                        Dim tileGuidFromQuery As String = splitColumn.First

                        Dim key As Guid = Guid.Empty

                        If Not Guid.TryParse(splitColumn.Last, key) Then
                            Log("LoadInitialTileData: Couldn't parse guid from {0}", {splitColumn.Last})

                            Continue For
                        End If

                        ' Tables whose guid is not in the lookup are ignored. The cast requires
                        ' the tile's normal view model to implement the screen interface.
                        If _dataTileLookup.ContainsKey(key) Then
                            CType(_dataTileLookup(key).NormalViewModel, Interfaces.IComputerScreenNormalDataTileViewModel).SetPropertyValueByName(tileGuidFromQuery, table)

                            Await RenderAsync()
                        End If
                    Next
                End If
            End Using
        End If

        ' Runs after the batched query, and each tile is rendered once its context change
        ' completes.
        For Each tileToChange In tilesToRender
            Await tileToChange.ChangeContext(GeneralComputerInfo)
            Await RenderAsync()
        Next

        ' Loading ends only after both data paths have finished. InitialLoad is reset only on
        ' screen tiles, since only they have that flag.
        For Each tile In CurrentDataTileViewModels
            tile.NormalViewModel.IsLoading = False

            If TypeOf tile Is Interfaces.IComputerScreenDataTileViewModel Then
                CType(tile.NormalViewModel, Interfaces.IComputerScreenNormalDataTileViewModel).InitialLoad = False
            End If
        Next
    End Function

    Public Async Function MaximizeTileByGuidAsync(tileGuid As Guid) As Task(Of Boolean)
        Dim tile As IDataTileViewModel = Nothing

        ' The data tile lookup is searched first, then legacy plugin tiles, then new plugin tiles.
        ' The first match wins, and False is returned when none matches.
        If Not _dataTileLookup.TryGetValue(tileGuid, tile) Then
            If Not LegacyPluginTiles.TryGetTileByGuid(tileGuid, tile) Then
                If Not NewPluginTiles.TryGetTileByGuid(tileGuid, tile) Then
                    Log("MaximizeTileByGuidAsync: Couldn't find guid: {0}", {tileGuid})

                    Return False
                End If
            End If
        End If

        Return Await MaximizeTileAsync(tile)
    End Function

#End Region
End Class
End Namespace
