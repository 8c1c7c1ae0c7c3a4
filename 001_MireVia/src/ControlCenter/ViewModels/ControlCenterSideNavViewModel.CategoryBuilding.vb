' Builds the control center's side navigation category tree. Plugin explorer items are wrapped as
' category items and grouped by category guid. Fixed categories are then assembled into a
' guid-keyed master collection, from which ordered top and bottom lists are picked. Favorite
' toggle entries are inserted at the front of leaf context menus, and a Favorites category is made
' from clones of the leaves that match the user's stored favorites. Each step catches its own
' exceptions, logs them, and returns an empty list, an empty dictionary or Nothing instead of
' throwing.
Imports EvvaLin.Interfaces.Localization
Imports IxbeDor.Controls.CategoryExplorer.Classes
Imports IxbeDor.Controls.CategoryExplorer.Interfaces
Imports IxbeDor.Integrations.Interfaces
Imports MireVia.ControlCenter.Classes
Imports MireVia.ControlCenter.Classes.Configuration
Imports IxbeDor
Imports EvvaLin.Repositories


Namespace ControlCenter.ViewModels
    Partial Public Class ControlCenterSideNavViewModel
        Inherits ViewModelBase

        ''' <summary>
        ''' Wraps one explorer item together with its direct children, found by matching ParentGuid
        ''' in the flat allItems list, and appends the result under catGuid. Only one level is
        ''' attached, so grandchildren in allItems are not placed under the wrapped children. If a
        ''' conversion throws, nothing is added, because the add to the dictionary happens last.
        ''' </summary>
        Private Sub PopulateCategoryDict(catDict As Dictionary(Of Guid, List(Of ICategoryItem)),
                                                 catGuid As Guid,
                                                 item As ICategoryExplorerItem,
                                                 allItems As List(Of ICategoryExplorerItem))

            Try

                Dim primaryItem = CategoryItemFromClientCategoryExplorerItem(item)

                ' The whole flat list is scanned on every call, so building N items this way costs
                ' N times the list length.
                For Each child In allItems

                    If child.ParentGuid = item.MyGuid Then
                        primaryItem.Children.Add(CategoryItemFromClientCategoryExplorerItem(child), False)
                    End If

                Next

                ' The first item for a category guid creates its list. Later items append to it,
                ' so the same item passed twice appears twice.
                If catDict.ContainsKey(catGuid) Then
                    catDict(catGuid).Add(primaryItem)
                Else
                    catDict.Add(catGuid, New List(Of ICategoryItem) From {primaryItem})
                End If

            Catch ex As Exception
                LogEvent($"Error in PopulateCategoryDict when adding plugins. {ex.Message}")
            End Try

        End Sub

        ''' <summary>
        ''' Copies text, guid, command, tooltip and every context menu item into a new CategoryItem.
        ''' Children of the input are not copied here; PopulateCategoryDict attaches them itself.
        ''' </summary>
        Private Function CategoryItemFromClientCategoryExplorerItem(input As ICategoryExplorerItem) As ICategoryItem

            Dim returnValue = New IxbeDor.Controls.CategoryExplorer.Classes.CategoryItem(input.Text, input.MyGuid, input.Command, input.Tooltip)

            For Each item In input.ContextMenuItems
                returnValue.MenuItems.Add(item, False)
            Next

            Return returnValue

        End Function

        ''' <summary>
        ''' Browse is added whenever it was built, even with no children. Automation, Tools, Service
        ''' Desk, Legacy, Help and System are added only when they have at least one child. Indexing
        ''' pluginCategoryItems with the five constant guids throws if any key is absent. That
        ''' exception lands in the catch block, which replaces everything built so far with an empty
        ''' dictionary.
        ''' </summary>
        Private Function BuildMasterCategoryCollection(userId As Integer,
                                                                  pluginCategoryItems As Dictionary(Of Guid, List(Of ICategoryItem))) _
                                                                      As Dictionary(Of Guid, ICategory)

            Dim result As Dictionary(Of Guid, ICategory)

            Try

                result = New Dictionary(Of Guid, ICategory)

                'Browse
                Dim browseCat = BuildBrowseCategory(userId)
                ' BuildBrowseCategory returns Nothing after logging a failure, so this check keeps
                ' a Nothing value out of the dictionary.
                If Not browseCat Is Nothing Then
                    result.Add(browseCat.Guid, browseCat)
                End If

                'Automate Category
                Dim automationCat = BuildAutomationCategory(userId, pluginCategoryItems(Constants.AutomationCategoryGuid))
                If Not automationCat Is Nothing AndAlso
                        automationCat.Children.Count > 0 Then

                    result.Add(automationCat.Guid, automationCat)

                End If

                'Tools Category
                Dim toolsCat = BuildToolsCategory(userId, pluginCategoryItems(Constants.ToolsCategoryGuid))
                If Not toolsCat Is Nothing AndAlso
                        toolsCat.Children.Count > 0 Then

                    result.Add(toolsCat.Guid, toolsCat)

                End If

                'Service Desk Category
                Dim serviceDeskCat = BuildServiceDeskCategory(userId, pluginCategoryItems(Constants.ServiceDeskCategoryGuid))
                If Not serviceDeskCat Is Nothing AndAlso
                        serviceDeskCat.Children.Count > 0 Then

                    result.Add(serviceDeskCat.Guid, serviceDeskCat)

                End If

                'Legacy Category
                Dim legacyCat = BuildLegacyCategory(userId, pluginCategoryItems(Constants.LegacyCategoryGuid))
                If Not legacyCat Is Nothing AndAlso
                        legacyCat.Children.Count > 0 Then

                    result.Add(legacyCat.Guid, legacyCat)

                End If

                'Help Category
                Dim helpCat = BuildHelpCategory(userId)
                ' Help takes no plugin items, so its children come only from BuildHelpCategory.
                If Not helpCat Is Nothing AndAlso
                        helpCat.Children.Count > 0 Then

                    result.Add(helpCat.Guid, helpCat)

                End If

                'System Category
                Dim systemcat = BuildSystemCategory(userId, pluginCategoryItems(Constants.SystemCategoryGuid))
                If Not systemcat Is Nothing AndAlso
                        systemcat.Children.Count > 0 Then

                    result.Add(systemcat.Guid, systemcat)

                End If

            Catch ex As Exception

                LogEvent($"Error in BuildMasterCategoryItemCollection: {ex.Message}")

                ' The result is reset so that the caller gets an empty collection rather than a
                ' partial one.
                result = New Dictionary(Of Guid, ICategory)

            End Try

            Return result

        End Function

        ''' <summary>
        ''' Returns categories in the order of topCategories and silently skips guids not in the
        ''' master collection, such as categories dropped for being empty. A guid listed twice
        ''' yields the same category twice. The ByRef dictionary is only read.
        ''' </summary>
        Private Function BuildCategoryExplorerTopList(topCategories As List(Of Guid), ByRef masterCollection As Dictionary(Of Guid, ICategory)) As List(Of ICategory)

            Dim result As List(Of ICategory)

            Try

                result = New List(Of ICategory)

                For Each cat In topCategories

                    If masterCollection.ContainsKey(cat) Then
                        result.Add(masterCollection(cat))
                    End If

                Next

            Catch ex As Exception

                LogEvent($"Error in BuildCategoryExplorerTopList: {ex.Message}")

                result = New List(Of ICategory)

            End Try

            Return result

        End Function

        ''' <summary>
        ''' Works exactly like the top list, but with the bottom guid list. For example, the guids
        ''' [Help, System] with only System present give a one-element list.
        ''' </summary>
        Private Function BuildCategoryExplorerBottomList(bottomCategories As List(Of Guid), ByRef masterCollection As Dictionary(Of Guid, ICategory)) As List(Of ICategory)

            Dim result As List(Of ICategory)

            Try

                result = New List(Of ICategory)

                For Each cat In bottomCategories

                    If masterCollection.ContainsKey(cat) Then
                        result.Add(masterCollection(cat))
                    End If

                Next

            Catch ex As Exception

                LogEvent($"Error in BuildCategoryExplorerBottomList: {ex.Message}")

                result = New List(Of ICategory)

            End Try

            Return result

        End Function

        ''' <summary>
        ''' Each call inserts a new entry at index 0, so calling it twice on the same collection
        ''' gives duplicate entries. In ordinary categories, only leaves get the toggle. In the
        ''' Favorites category, only its direct children get a remove entry.
        ''' </summary>
        Private Sub BuildContextMenuItems(userId As Integer,
                                          ByRef masterCollection As Dictionary(Of Guid, ICategory))
            Try

                For Each c As Guid In masterCollection.Keys

                    ' The check uses the category's own Guid, which matches the guid
                    ' BuildFavoritesCategory assigns to the Favorites category.
                    If masterCollection(c).Guid <> Constants.FavoritesCategoryGuid Then

                        For Each treeItem As ICategoryItem In masterCollection(c).Children

                            Dim lowestChildren As List(Of ICategoryItem)
                            lowestChildren = FindLowestChildren(treeItem)

                            Dim favoriteMenuHeader As String

                            ' The label comes from each leaf's own IsFavorite.
                            For Each lowChild In lowestChildren
                                ' The header reflects the leaf's IsFavorite at build time, so it
                                ' does not update on its own if favorite state changes later.
                                favoriteMenuHeader = If(lowChild.IsFavorite, "Remove From Favorites", "Add To Favorites")
                                lowChild.MenuItems.Insert(0, New CategoryExplorerMenuItem(FavorCommand, favoriteMenuHeader, lowChild))
                            Next

                        Next

                    Else

                        For Each treeItem As ICategoryItem In masterCollection(c).Children

                            treeItem.MenuItems.Insert(0, New CategoryExplorerMenuItem(UnfavorCommand, "Remove From Favorites", treeItem))

                        Next

                    End If

                Next

            Catch ex As Exception
                LogEvent($"Error in BuildMenuItems: {ex.Message}")
            End Try

        End Sub

        ''' <summary>
        ''' Walks the tree depth-first and returns the items that have no children. For example, A
        ''' with children B (a leaf) and C, where C has the single child D, gives [B, D]. A leaf
        ''' passed in directly returns itself, and Nothing returns an empty list. Any exception
        ''' discards the whole result.
        ''' </summary>
        Private Function FindLowestChildren(parent As ICategoryItem) As List(Of ICategoryItem)

            Dim result As List(Of ICategoryItem)

            Try

                result = New List(Of ICategoryItem)

                If parent Is Nothing Then Return result

                If parent.Children.Count = 0 Then

                    result.Add(parent)

                Else

                    For Each child As ICategoryItem In parent.Children
                        result.AddRange(FindLowestChildren(child))
                    Next

                End If

            Catch ex As Exception
                LogEvent($"Error in FindLowestChildCategoryItem: {ex.Message}")
                result = New List(Of ICategoryItem)
            End Try

            Return result

        End Function

        ''' <summary>
        ''' For each stored favorite, every leaf under every top-level child of every category is
        ''' checked. Matches are added in the order of the favorites. A leaf reached through several
        ''' categories is cloned once per path. On any failure, Nothing is returned instead of a
        ''' partially filled category.
        ''' </summary>
        Private Function BuildFavoritesCategory(userId As Integer, ByRef masterCollection As Dictionary(Of Guid, ICategory)) As ICategory

            Dim result As ICategory

            Try

                result = New Category(LocalizationService.GetString("Global", "Favorites", True), Constants.FavoritesCategoryGuid, Nothing, Guid.Empty, 266, Nothing, True)

                Dim userFavs = GetUserFavorites(userId)

                For Each fav In userFavs
                    For Each catK In masterCollection.Keys
                        For Each locCatItem As ICategoryItem In masterCollection(catK).Children
                            For Each low In FindLowestChildren(locCatItem)

                                ' Leaves carrying the Links or LegacyPlugins guid are matched by
                                ' comparing their AdditionalData text with the favorite's
                                ' AdditionalIdentifier. Both must be non-null; otherwise such a
                                ' leaf never matches.
                                If low.Guid = Constants.LinksGuid OrElse low.Guid = Constants.LegacyPluginsGuid Then

                                    If fav.AdditionalIdentifier IsNot Nothing AndAlso
                                            low.AdditionalData IsNot Nothing AndAlso
                                            low.AdditionalData.ToString = fav.AdditionalIdentifier Then

                                        ' The clone, not the original leaf, is added, so the leaf
                                        ' stays in its home category as well.
                                        Dim newFavItem As ICategoryItem = DirectCast(low.Clone, ICategoryItem)
                                        CopyMenuItems(newFavItem, low, "Add To Favorites")
                                        result.Children.Add(newFavItem, False)

                                    End If

                                Else

                                    ' All other leaves match on guid alone, so one favorite guid
                                    ' matches every leaf that carries it.
                                    If low.Guid = fav.Guid Then

                                        Dim newFavItem As ICategoryItem = DirectCast(low.Clone, ICategoryItem)
                                        CopyMenuItems(newFavItem, low, "Add To Favorites")
                                        result.Children.Add(newFavItem, False)

                                    End If

                                End If


                            Next 'low
                        Next 'locCatItem
                    Next 'catK
                Next 'fav

            Catch ex As Exception
                LogEvent($"Error in BuildFavoritesCategory: {ex.Message}")
                result = Nothing
            End Try

            Return result

        End Function

        ''' <summary>
        ''' Builds the Browse category with no children, using PresentClientLocationsContentCommand
        ''' as its command. It returns Nothing on failure, and the master build checks for that
        ''' before adding it.
        ''' </summary>
        Private Function BuildBrowseCategory(userId As Integer) As ICategory

            Dim result As ICategory

            Try

                result = New Category(LocalizationService.GetString("Global", "Browse", True), Constants.BrowseCategoryGuid, PresentClientLocationsContentCommand, Guid.Empty, 265, Nothing, False)

            Catch ex As Exception
                LogEvent($"Browser broken: {ex.Message}")
                result = Nothing
            End Try

            Return result

        End Function

    End Class
End Namespace
