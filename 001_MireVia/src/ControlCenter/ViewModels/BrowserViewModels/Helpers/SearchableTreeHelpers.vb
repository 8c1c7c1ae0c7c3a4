' Carries selection and expansion state from an old searchable tree onto a freshly built one.
' Trees are flattened depth-first into lists, and items are matched by Key, plus Type when both
' items are IManagedSearchableTreeItem. Several top-level items are first gathered under a
' synthetic node with header "Root" so they can be flattened as one tree. When the previously
' selected item has no match, FindNextLiveItem walks up its old parents to a surviving one and
' picks a neighbouring child by sorted header.
Imports IxbeDor.Controls.SearchableTree.Classes
Imports IxbeDor.Controls.SearchableTree.Interfaces
Imports IxbeDor.Interfaces

Namespace ControlCenter.ViewModels.BrowserViewModels.Helpers
Friend Module SearchableTreeHelpers
    ''' <summary>
    ''' Simplistic function will simply set the IsSelected of the item to true if it is a ISearchableTreeItem on a recursive match on the highest level of the tree.
    ''' </summary>
    ''' <returns>ISearchableTreeItem</returns>
    ''' <remarks>This is not recursive</remarks>
    Friend Function SimpleUpdateAndReturnSelectedItem(ByVal newTree As IEnumerable(Of ISearchableTreeItem), ByVal originalItem As ISearchableTreeItem) As ISearchableTreeItem
        Try
            Dim tree As ISearchableTreeItem
            ' A single top-level item serves as the tree itself; otherwise the items become
            ' children of a synthetic "Root" node so that flattening reaches all of them.
            If newTree.Count = 1 Then
                tree = newTree(0)
            Else
                tree = New SearchableTreeItem("Root", 0, True, False, Nothing, Nothing, False, True)
                For Each item As ISearchableTreeItem In newTree
                    tree.Children.Add(item, False)
                Next
            End If

            ' The flat list is in pre-order, with each node followed by its descendants, so when
            ' two items share a key the one reached first depth-first is selected.
            Dim flatTree As List(Of ISearchableTreeItem) = GetListOfAllItemsInTree(tree)
            If flatTree.Count = 0 Then
                Return Nothing
            ElseIf flatTree.Count = 1 Then
                flatTree(0).IsSelected = True
                Return flatTree(0)
            End If
            For Each item As ISearchableTreeItem In flatTree 'foreach item in new tree
                'if the keys are the same
                If item.Key = originalItem.Key Then
                    ' if the types are also the same
                    If Not (TypeOf item Is IManagedSearchableTreeItem) OrElse Not (TypeOf originalItem Is IManagedSearchableTreeItem) OrElse DirectCast(item, IManagedSearchableTreeItem).Type = DirectCast(originalItem, IManagedSearchableTreeItem).Type Then
                        item.IsSelected = True
                        Return item
                    End If
                End If
            Next

            'if we didn't find anything, then just leave us the original
            If tree.Header = "Root" Then
                tree.Children(0).IsSelected = True
                Return tree.Children(0)
            End If
            tree.IsSelected = True
            Return tree
        Catch ex As Exception
            ' Any exception is logged and the function returns Nothing.
            g_Logger.LogEvent("Error in SimpleUpdateSelectedItem. Message: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Matches the same way as SimpleUpdateAndReturnSelectedItem, but on a miss it asks
    ''' FindNextLiveItem for a nearby surviving item instead of falling back to the top of the tree.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension> Friend Function UpdateAndReturnSelectedItem(ByVal newTree As IEnumerable(Of ISearchableTreeItem), ByVal originalItem As ISearchableTreeItem) As ISearchableTreeItem
        Try
            Dim tree As ISearchableTreeItem
            If newTree.Count = 1 Then
                tree = newTree(0)
            Else
                tree = New SearchableTreeItem("Root", 0, True, False, Nothing, Nothing, False, True)
                For Each item As ISearchableTreeItem In newTree
                    tree.Children.Add(item, False)
                Next
            End If

            Dim flatTree As List(Of ISearchableTreeItem) = GetListOfAllItemsInTree(tree)
            If flatTree.Count = 0 Then
                Return Nothing
            ElseIf flatTree.Count = 1 Then
                flatTree(0).IsSelected = True
                Return flatTree(0)
            End If
            For Each item As ISearchableTreeItem In flatTree 'foreach item in new tree
                'if the keys are the same
                If item.Key = originalItem.Key Then
                    ' if the types are also the same
                    If Not (TypeOf item Is IManagedSearchableTreeItem) OrElse Not (TypeOf originalItem Is IManagedSearchableTreeItem) OrElse DirectCast(item, IManagedSearchableTreeItem).Type = DirectCast(originalItem, IManagedSearchableTreeItem).Type Then
                        item.IsSelected = True
                        Return item
                    End If
                End If
            Next
            Dim parentItem As ISearchableTreeItem = FindNextLiveItem(originalItem, flatTree)
            ' The synthetic root is never returned; in that case, or when nothing is found, the
            ' result is Nothing.
            If parentItem IsNot Nothing AndAlso parentItem.Header <> "Root" Then
                parentItem.IsSelected = True
                Return parentItem
            End If
        Catch ex As Exception
            EventLog.WriteEntry(Source:="LTPresentation.SearchableTreeHelper", message:=ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Flattens a forest in pre-order, one top-level item after another, into a single list.
    ''' </summary>
    Friend Function GetListOfAllItems(ByVal treeItems As IEnumerable(Of ISearchableTreeItem)) As List(Of ISearchableTreeItem)
        Dim treeItemList As New List(Of ISearchableTreeItem)
        For Each child In treeItems
            RecursivelyAddItemsToList(child, treeItemList)
        Next

        Return treeItemList
    End Function

    Friend Function GetListOfAllItemsInTree(ByVal tree As ISearchableTreeItem) As List(Of ISearchableTreeItem)
        Dim treeItemList As New List(Of ISearchableTreeItem)
        RecursivelyAddItemsToList(tree, treeItemList)
        Return treeItemList
    End Function
    Private Sub RecursivelyAddItemsToList(ByVal tree As ISearchableTreeItem, ByVal itemList As List(Of ISearchableTreeItem))
        ' Each item is added at most once, but the children of an item already in the list are
        ' still visited.
        If Not itemList.Contains(tree) Then
            itemList.Add(tree)
        End If

        'recursively add children
        For Each child In tree.Children
            RecursivelyAddItemsToList(child, itemList)
        Next
    End Sub

    ''' <summary>
    ''' Finds the parent in a (flat)list
    ''' </summary>
    Friend Function FindNextLiveParent(ByVal originalItem As ISearchableTreeItem, ByVal tree As List(Of ISearchableTreeItem)) As ISearchableTreeItem
        ' Walks up the old item's ancestors and returns the first one present in the list, matched
        ' by key and by type when both are managed; it returns Nothing once it passes the top.
        If originalItem.Parent Is Nothing Then Return Nothing
        'if the keys are the same
        For Each thisItem As ISearchableTreeItem In tree
            If originalItem.Parent.Key = thisItem.Key Then
                ' if the types are also the same
                If Not (TypeOf thisItem Is IManagedSearchableTreeItem) OrElse Not (TypeOf originalItem.Parent Is IManagedSearchableTreeItem) OrElse DirectCast(thisItem, IManagedSearchableTreeItem).Type = DirectCast(originalItem.Parent, IManagedSearchableTreeItem).Type Then
                    Return thisItem
                End If
            End If
        Next
        Dim result As ISearchableTreeItem = FindNextLiveParent(originalItem.Parent, tree)
        If result IsNot Nothing Then
            Return result
        Else
            Return Nothing
        End If
    End Function


    Friend Function FindNextLiveItem(ByVal originalItem As ISearchableTreeItem, tree As List(Of ISearchableTreeItem)) As ISearchableTreeItem
        'if the keys are the same
        Try
            For Each thisItem As ISearchableTreeItem In tree
                ' An item without a parent was a top item, so the first list entry, which is the
                ' root of the flattened tree, is returned.
                If originalItem.Parent Is Nothing Then Return thisItem 'this is the top item 
                If originalItem.Parent.Key = thisItem.Key Then
                    ' if the types are also the same
                    If Not (TypeOf thisItem Is IManagedSearchableTreeItem) OrElse Not (TypeOf originalItem.Parent Is IManagedSearchableTreeItem) OrElse DirectCast(thisItem, IManagedSearchableTreeItem).Type = DirectCast(originalItem.Parent, IManagedSearchableTreeItem).Type Then
                        ' Once a surviving parent is found, a child next to the removed item is
                        ' chosen in its place.
                        Return GetNextChildFromParentAfterSelectedChildRemoved(originalItem, thisItem)
                    End If
                End If
            Next
            ' If the direct parent is also gone, the search repeats one level higher with the
            ' parent as the removed item.
            Dim result As ISearchableTreeItem = FindNextLiveItem(originalItem.Parent, tree)
            If result IsNot Nothing Then Return result
        Catch ex As Exception
            g_Logger.LogEvent("FindNextLiveItem " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Picks the child that would sit beside the removed item if all children were sorted by
    ''' Header: the next one, or the previous one when the removed item would be last.
    ''' </summary>
    Private Function GetNextChildFromParentAfterSelectedChildRemoved(ByVal originalItem As ISearchableTreeItem, ByVal parentItem As ISearchableTreeItem) As ISearchableTreeItem
        ' With no children the parent itself is returned, and with one child that child is
        ' returned, without sorting.
        If parentItem.Children Is Nothing OrElse parentItem.Children.Count = 0 Then Return parentItem
        If parentItem.Children.Count = 1 Then Return parentItem.Children(0)

        Dim allChildren As List(Of ISearchableTreeItem) = parentItem.Children.ToList
        ' The removed item is added to a copy of the children so that its sorted position can be
        ' found; the parent's own collection is not changed.
        allChildren.Add(originalItem)
        allChildren.Sort(
                Function(firstItem, secondItem)
                    ' Null headers sort before all others.
                    If firstItem.Header Is Nothing AndAlso secondItem.Header Is Nothing Then Return 0
                    If firstItem.Header Is Nothing Then Return -1
                    If secondItem.Header Is Nothing Then Return 1
                    Return firstItem.Header.CompareTo(secondItem.Header)
                End Function)

        ' Example: children "A" and "C" with removed "B" sort to A, B, C, so index 1 returns "C";
        ' with removed "D" they sort to A, C, D, so the last position returns "C".
        If allChildren.IndexOf(originalItem) = 0 Then
            Return allChildren(1)
        ElseIf allChildren.Count - 1 = allChildren.IndexOf(originalItem) Then
            Return allChildren(allChildren.IndexOf(originalItem) - 1)
        Else
            Return allChildren(allChildren.IndexOf(originalItem) + 1)
        End If
    End Function

    ''' <summary>
    ''' Expands the item and every ancestor so that the item becomes visible.
    ''' </summary>
    Friend Sub ExpandItemUp(ByVal item As ISearchableTreeItem)
        Try
            If item Is Nothing Then Return
            item.IsExpanded = True 'always want to expand the item itself.
            If item.Parent IsNot Nothing Then
                ExpandItemUp(item.Parent)
            End If
        Catch ex As Exception
            ' If walking up fails, the item itself is still expanded.
            item.IsExpanded = True
        End Try
    End Sub


    ''' <summary>
    ''' Copies each expanded state from the old tree to the matching item in the new tree; this
    ''' method only sets IsExpanded to True and never collapses items.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension> Friend Sub SetExpandedProperties(ByVal originalList As IEnumerable(Of ISearchableTreeItem), ByVal newerList As IEnumerable(Of ISearchableTreeItem))
        Try
            If originalList Is Nothing OrElse newerList Is Nothing Then Return

            Dim flatNewList As List(Of ISearchableTreeItem) = GetListOfAllItems(treeItems:=newerList)
            Dim flatOriginalList As List(Of ISearchableTreeItem) = GetListOfAllItems(treeItems:=originalList)

            For Each oldSearchableTreeItem As ISearchableTreeItem In flatOriginalList
                Dim matchingItem As ISearchableTreeItem
                For Each newNewItem As ISearchableTreeItem In flatNewList 'foreach item in new tree
                    'if the keys are the same
                    If newNewItem.Key = oldSearchableTreeItem.Key Then
                        ' if the types are also the same
                        If Not (TypeOf newNewItem Is IManagedSearchableTreeItem) OrElse Not (TypeOf oldSearchableTreeItem Is IManagedSearchableTreeItem) OrElse DirectCast(newNewItem, IManagedSearchableTreeItem).Type = DirectCast(oldSearchableTreeItem, IManagedSearchableTreeItem).Type Then
                            matchingItem = newNewItem
                            ' A collapsed old item still counts as matched, so its counterpart
                            ' leaves the search without being changed.
                            If oldSearchableTreeItem.IsExpanded = False Then Exit For
                            matchingItem.IsExpanded = True
                            Exit For
                        End If
                    End If
                Next
                ' Removing the matched new item keeps a later old item with the same key and type
                ' from claiming it.
                If matchingItem IsNot Nothing Then flatNewList.Remove(matchingItem)
            Next
        Catch ex As Exception
            ' Errors are logged and whatever expansion was already applied is kept.
            g_Logger.LogEvent("Error performing SetExpandedProperties in SeachableTreeHelpers. Message: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try
    End Sub
End Module
End Namespace
