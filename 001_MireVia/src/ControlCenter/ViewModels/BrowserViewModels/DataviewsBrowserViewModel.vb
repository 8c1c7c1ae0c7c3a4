' Builds the dataview folder tree for a searchable tree browser, with one expanded root node and
' one child per folder. LoadDataAsync and the refresh command both go through PopulateDataviews.
' The first run reads folders from the data layer's cache, and later runs fetch them
' asynchronously. Each run builds a new root, carries the old selection and expansion state over
' to it, and then replaces Items. Dispose deregisters from the messaging service and empties the
' tree.
Imports IxbeDor
Imports IxbeDor.Controls.SearchableTree.Classes
Imports IxbeDor.Controls.SearchableTree.Interfaces
Imports IxbeDor.Interfaces

Namespace ControlCenter.ViewModels.BrowserViewModels
    Public Class DataviewsBrowserViewModel
        Inherits SearchableTreeViewModel
        Implements IDisposable

        Private _restDal As IControlCenterDAL
        ''' <summary>
        ''' Stays True until the first PopulateDataviews finishes. The Finally block clears it even
        ''' when that run throws, so every later load uses the asynchronous fetch.
        ''' </summary>
        Private _firstRun As Boolean = True
        Private _localizationService As EvvaLin.Interfaces.Localization.ILocalizationService = Localization.LocalizationService.Instance
        Private _refreshCommand As IPermissionCommand = New RelayCommand(AddressOf RefreshData)

        Public Sub New(restDal As IControlCenterDAL)
            _restDal = restDal
        End Sub
        Private ReadOnly Property LocalizationService As EvvaLin.Interfaces.Localization.ILocalizationService
            Get
                Return _localizationService
            End Get
        End Property

        Public Overrides ReadOnly Property RefreshCommand As IPermissionCommand
            Get
                Return _refreshCommand
            End Get
        End Property

        ''' <summary>
        ''' PopulateDataviews is started here without being awaited, so the command returns before
        ''' the tree is rebuilt.
        ''' </summary>
        Private Sub RefreshData(param As Object)
            PopulateDataviews()
        End Sub

#Region " IDisposable Support "
        ''' <summary>
        ''' Set after the first call to Dispose, so any later call does nothing.
        ''' </summary>
        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    MessagingService.MessagingService.Instance.Deregister(Me)
                    ' Set before SelectedItem is cleared and Items is emptied, so the teardown
                    ' runs with collection-change notifications suppressed.
                    Items.SuppressCollectionChanged = True
                    SelectedItem = Nothing
                    Items.Clear()
                End If
            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
        End Sub
#End Region


        Public Async Function LoadDataAsync() As Task
            Await PopulateDataviews()
        End Function

        ''' <summary>
        ''' Populates Dataviews for the dataviews browser nav tree
        ''' </summary>
        Private Async Function PopulateDataviews() As Task
            IsLoading = True
            Try
                Dim dataviews As IEnumerable(Of EvvaLin.Models.DataViewFolder)

                ' A new root is built on every run instead of reusing the current one. Selection
                ' and expansion are copied onto it further down.
                Dim rootItem As New RootTreeItem(LocalizationService.GetString("Global", "Dataviews", True), EvvaLin.Interfaces.ManagedType.Dataviews) With {.IsExpanded = True}

                If _firstRun Then
                    dataviews = _restDal.GetAllDataviewFoldersCache()
                Else
                    dataviews = Await _restDal.GetAllDataviewFoldersAsync()
                End If


                ' When no folders come back, nothing is replaced, and the current tree and
                ' selection stay as they are.
                If dataviews IsNot Nothing AndAlso dataviews.Count <> 0 Then

                    Dim dvParentItems As New List(Of ISearchableTreeItem)

                    ' Folders with the same name are ordered by Id, so two folders named "Sales"
                    ' with Ids 7 and 3 appear as 3 and then 7.
                    For Each dataview In dataviews.OrderBy(Function(order) order.Name).ThenBy(Function(secondOrder) secondOrder.Id)
                        dvParentItems.Add(New ManagedTreeItem(dataview.Name, Convert.ToInt32(dataview.Id), EvvaLin.Interfaces.ManagedType.Dataviews, True) With {.ShowKey = objConfig.globallyShowIds, .Tag = dataview})
                    Next

                    'Add children and set child properties
                    For Each parItem In dvParentItems
                        rootItem.Children.Add(parItem, False)
                        parItem.Parent = rootItem
                        ' The root's key is 0, so every folder points back to it by key as well as
                        ' by reference.
                        parItem.ParentKey = 0
                    Next
                    'Root Item has key of 0.  If the selected item is no longer in the list of items, select the root item

                    If SelectedItem IsNot Nothing Then
                        'Check for currently selected folder
                        Dim updatedItem As ISearchableTreeItem = Helpers.SearchableTreeHelpers.UpdateAndReturnSelectedItem(rootItem.Children, SelectedItem)
                        ' A Key of 0 from the helper means the selection resolves to the root, so
                        ' the new root instance is selected. Any other result, including Nothing,
                        ' is taken as the selection.
                        If updatedItem IsNot Nothing AndAlso updatedItem.Key = 0 Then
                            SelectedItem = rootItem
                            SelectedItem.IsSelected = True
                        Else
                            SelectedItem = updatedItem
                        End If
                    End If
                    'Replace data and expand on current child items
                    'Track expansion
                    If Items IsNot Nothing AndAlso Items.Count > 0 Then
                        ' This must run before Items.Clear, because it reads the expansion state
                        ' from the old root's children.
                        Helpers.SearchableTreeHelpers.SetExpandedProperties((DirectCast(Items(0), IParent(Of ISearchableTreeItem))).Children, rootItem.Children)
                    End If
                    Items.Clear()
                    Items.Add(rootItem, False)
                    'If there's no selected item, then select the root item
                    If SelectedItem Is Nothing AndAlso Items.Count > 0 Then
                        Items(0).IsSelected = True
                        SelectedItem = Items(0)
                    End If
                End If
            Catch ex As Exception
                ' Errors are logged and swallowed, so callers awaiting LoadDataAsync never see
                ' them.
                LogEvent($"Error populating Dataviews for Dataviews Browser Nav Tree: {ex.Message}")
            Finally
                IsLoading = False
                _firstRun = False
            End Try
        End Function
    End Class
End Namespace
