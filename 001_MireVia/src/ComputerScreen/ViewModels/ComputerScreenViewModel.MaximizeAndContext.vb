' Maximizes a data tile on the computer screen, restores the workspace's tiles afterwards, and
' routes the workspace, context and delete commands. MaximizeTileAsync and RevertToWorkspace both
' wait on _infoLock, so a maximize and a restore cannot interleave their changes to MaximizedTile,
' MaximizedLegacyPluginTile and CurrentDataTileViewModels. A maximize refreshes
' GeneralComputerInfo, passes it as context to the maximized and minimized tile views, empties the
' normal tile collection and audits the action. ChangeContextAction falls back to
' RevertToWorkspace when a context change fails in maximized mode.
Imports DevExpress.Xpf.LayoutControl
Imports IxbeDor.Classes.Constants
Imports IxbeDor.Integrations.Interfaces
Imports EvvaLin.Data.Access.FileDownload
Imports LabTiming=EvvaLinCommon.Timing
Imports MireVia.ComputerScreen.Classes

Namespace ComputerScreen.ViewModels
    Partial Public NotInheritable Class ComputerScreenViewModel
        Inherits IxbeDor.ViewModelBase
        Implements IDisposable

#Region " Maximize/Minimize Tiles "
        ''' <summary>
        ''' Returns False when the tile is not maximizable, is Nothing, or a step throws, and True
        ''' otherwise. Pita tiles return True right after their state is set, with no lock, overlay
        ''' or context refresh.
        ''' </summary>
        Public Async Function MaximizeTileAsync(tile As IDataTileViewModel) As Task(Of Boolean)
            ' TypeOf on Nothing yields False, so a null tile gets past this check and the next one
            ' and is stopped at the null test below.
            If TypeOf tile Is Interfaces.IComputerScreenDataTileViewModel AndAlso DirectCast(tile, Interfaces.IComputerScreenDataTileViewModel).IsMaximizable = False Then
                Return False
            End If

            If TypeOf tile Is Interfaces.IPitaTileViewModel Then
                'We have to do this immediately or the grid will animate because the grid has changed but the animation takes effect on the next render pass
                tile.State = IxbeDor.Classes.Constants.DataTileState.Maximized
                Return True
            End If
            If tile Is Nothing Then
                Log("MaximizeTileAsync: tile was null")
                Return False
            End If

            ' The lock is held until the Finally block, so RevertToWorkspace waits for the whole
            ' maximize to finish.
            Await _infoLock.WaitAsync
            Try
                ' These flags are set inside the outer Try, so the Finally block clears them and
                ' releases the lock even when the inner Catch returns False.
                _maximizing = True
                Me.IsOverlayVisible = True

                ' Yields a render pass so the overlay is drawn before the slower data refresh
                ' starts.
                Await AsyncHelpers.RenderAsync

                ' The connection binding is notified only when UpdateActiveData reports True.
                If Await Me.GeneralComputerInfo.UpdateActiveData(0) Then
                    NotifyPropertyChanged(NameOf(Me.IsComputerConnected))
                End If
                Try


                    If tile.State = IxbeDor.Classes.Constants.DataTileState.Maximized = False Then
                        tile.State = IxbeDor.Classes.Constants.DataTileState.Maximized
                    End If

                    'set the maximized tile
                    If TypeOf tile Is Tiles.Data.LegacyPluginDataTileViewModel Then
                        ' After this branch exactly one of the two maximized properties holds the
                        ' tile. Legacy plugin tiles go in their own property.
                        Me.MaximizedLegacyPluginTile = tile
                        Me.MaximizedTile = Nothing
                    Else
                        Me.MaximizedLegacyPluginTile = Nothing
                        Me.MaximizedTile = tile
                    End If

                    If TypeOf tile.MaximizedViewModel Is Interfaces.IComputerScreenDataTileStateViewModel Then
                        Await DirectCast(tile.MaximizedViewModel, Interfaces.IComputerScreenDataTileStateViewModel).ChangeContext(Me.GeneralComputerInfo).Safe
                    End If

                    'Refresh the tiles in the minized panel
                    Me.MinimizedTiles.ReplaceWith(Me.GetMinimizedTiles, False)

                    'restore the minimized panel tiles to their original state
                    For Each minimizedViewModel In Me.MinimizedTiles
                        ' Each minimized tile is given the new context. Its view model's interface
                        ' decides whether it gets the whole info object, which is awaited, or only
                        ' the ComputerId, which is a synchronous call.
                        minimizedViewModel.State = IxbeDor.Classes.Constants.DataTileState.Minimized
                        If TypeOf minimizedViewModel.MinimizedViewModel Is Interfaces.IComputerScreenDataTileStateViewModel Then
                            Await DirectCast(minimizedViewModel.MinimizedViewModel, Interfaces.IComputerScreenDataTileStateViewModel).ChangeContext(Me.GeneralComputerInfo).Safe
                        ElseIf TypeOf minimizedViewModel.MinimizedViewModel Is IComputerScreenPluginDataTileStateViewModel Then
                            DirectCast(minimizedViewModel.MinimizedViewModel, IComputerScreenPluginDataTileStateViewModel).ChangeContext(Me.GeneralComputerInfo.ComputerId)
                        End If
                    Next minimizedViewModel

                    'clear only all tile containers
                    Me.CurrentDataTileViewModels.SuppressCollectionChanged = True
                    ' With notifications suppressed, the normal grid is emptied without raising a
                    ' change for each item. RevertToWorkspace later re-adds the tiles from
                    ' CurrentWorkspace.TileGuids.
                    Me.CurrentDataTileViewModels.Clear(False)
                    Me.CurrentDataTileViewModels.SuppressCollectionChanged = False

                    ' For RefreshOnMaximized tiles, the first maximize only records the Guid in
                    ' _tilesMaximizedAtLeastOnce. Later maximizes wait one render pass and then
                    ' call Load(True, False).
                    If TypeOf Me.MaximizedTile Is Interfaces.IComputerScreenDataTileViewModel AndAlso DirectCast(Me.MaximizedTile, Interfaces.IComputerScreenDataTileViewModel).RefreshOnMaximized Then

                        If Me._tilesMaximizedAtLeastOnce.Contains(Me.MaximizedTile.Guid) = False Then
                            Me._tilesMaximizedAtLeastOnce.Add(Me.MaximizedTile.Guid)
                        Else

                            Await AsyncHelpers.RenderAsync

                            Await DirectCast(Me.MaximizedTile.MaximizedViewModel, Interfaces.IComputerScreenDataTileStateViewModel).Load(True, False)
                        End If

                    End If

                    If TypeOf Me.MaximizedTile Is Interfaces.IComputerScreenDataTileViewModel AndAlso DirectCast(Me.MaximizedTile, Interfaces.IComputerScreenDataTileViewModel).RefreshOnMaximized Then

                        If Me._tilesMaximizedAtLeastOnce.Contains(Me.MaximizedTile.Guid) = False Then
                            Me._tilesMaximizedAtLeastOnce.Add(Me.MaximizedTile.Guid)
                        Else

                            Await AsyncHelpers.RenderAsync

                            Await DirectCast(Me.MaximizedTile.MaximizedViewModel, Interfaces.IComputerScreenDataTileStateViewModel).Load(True, False)
                        End If

                    End If
                    ' Reached only when every step above succeeded, so failed maximizes are logged
                    ' but not audited.
                    Me.AuditTileMaximizedAction(tile)

                Catch ex As Exception
                    Me.Log("MaximizeTile(IDataTileViewModel): Couldn't maximize {0}: {1}", tile.Guid, ex.Message)
                    Return False
                End Try


            Finally
                Me.IsOverlayVisible = False

                _maximizing = False

                _infoLock.Release()
            End Try
            Return True
        End Function
#End Region

#Region " Custom Workspace "
        ''' <summary>
        ''' Revert all tab items to their original state
        ''' </summary>
        Public Async Sub RevertToWorkspace()
            ' Reused as the TryGetValue output for each workspace Guid.
            Dim tileToRestore As IDataTileViewModel = Nothing
            Await Me._infoLock.WaitAsync
            ' The body acts only when some tile is maximized, so calling this with nothing
            ' maximized changes nothing.
            Try
                'no harm in doing this check multiple times
                'check if active panel was maximized, then restore that one first
                If Me.MaximizedTile IsNot Nothing OrElse Me.MaximizedLegacyPluginTile IsNot Nothing Then
                    'We can't maximize the tile, so just clear this up here and add all tabs back
                    Me.MaximizedTile = Nothing
                    Me.MaximizedLegacyPluginTile = Nothing

                    'add all tabs from the current custom workspace back in
                    For Each t In Me.CurrentWorkspace.TileGuids
                        ' Guids with no entry in _dataTileLookup are skipped. Each tile that is
                        ' found is re-added to the grid and set back to Normal.
                        If Me._dataTileLookup.TryGetValue(t, tileToRestore) Then
                            Me.CurrentDataTileViewModels.Add(tileToRestore, False)
                            tileToRestore.State = IxbeDor.Classes.Constants.DataTileState.Normal
                        End If
                    Next t
                End If
            Finally
                Me._infoLock.Release()
            End Try


        End Sub
#End Region

        ''' <summary>
        ''' Parameters that are not a Guid are ignored.
        ''' </summary>
        Private Async Sub ChangeWorkspaceAction(param As Object)
            If TypeOf param Is Guid Then
                Await Me.ChangeWorkspaceByGuidAsync(DirectCast(param, Guid))
            End If
        End Sub

#Region " Context Load "
        ''' <summary>
        ''' Changes the current context.
        ''' </summary>
        ''' <param name="param">Can be an instance of a GeneralcomputerInfo or a ContextId.</param>
        Private Async Sub ChangeContextAction(param As Object)
            Dim context As GeneralComputerInfo
            Dim contextid As Integer

            contextid = 0
            ' For example, an Integer 42 gives contextid 42, and a GeneralComputerInfo gives its
            ' ComputerId. Any other type returns before anything changes.
            If TypeOf param Is GeneralComputerInfo Then
                context = DirectCast(param, GeneralComputerInfo)
                contextid = context.ComputerId
            ElseIf TypeOf param Is Integer Then
                contextid = DirectCast(param, Integer)
            Else
                Return
            End If

            ' When the plugin workspace is active, the current custom workspace is switched back
            ' in before the context changes.
            If Me.PluginWorkspace.IsActive Then
                Await Me.ChangeWorkspaceAsync(Me.CurrentCustomWorkspace, False, True)
            End If

            Try
                Await Me.ChangeContextAsync(contextid)
            Catch ex As ChangeContextException When ex.Mode = ChangeContextException.ScreenMode.Maximized
                ' RevertToWorkspace is an Async Sub, so this call returns at its first await, and
                ' the restore finishes once _infoLock is acquired.
                Me.RevertToWorkspace()
            Catch ex As Exception
                Me.Log("ChangeContextAction: {0}", ex.Message)
            End Try

        End Sub

        ''' <summary>
        ''' Deletes then current context.
        ''' </summary>
        ''' <param name="param">A ContextId.</param>
        Private Async Sub DeleteContextAction(param As Object)
            ' Parameters that are not an Integer are ignored.
            If TypeOf param Is Integer Then
                Await DeleteContextAsync(DirectCast(param, Integer))
            End If
        End Sub
#End Region

    End Class
End Namespace
