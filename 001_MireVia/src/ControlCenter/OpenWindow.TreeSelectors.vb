' Builds searchable trees for the control center's open-window logic and, for clients and
' locations, shows them in a modal single-select dialog. Group trees start as a flat dictionary
' keyed by group id. Each item is then attached under the item named by its parent key, or under a
' root node if that key is absent. For users without system access, parents a group references but
' that are not in the list are added as disabled placeholders so branches still connect. The
' client and location prompts read cached tables, nest locations under their client and return the
' chosen item only on SaveApplyOK. All three methods log exceptions instead of throwing them.
Imports System.Data.SqlClient
Imports EvvaLinCommon
Imports EvvaLin.Data
Imports MireVia.ControlCenter
Imports MireVia.ControlCenter.ViewModels.BrowserViewModels
Imports MireVia.ControlCenter.ViewModels.BrowserViewModels.Classes
Imports MireVia.ControlCenter.ViewModels.DialogViewModels
Imports MireVia.ControlCenter.ViewModels.EvvaLinObjects
Imports IxbeDor.Controls.SearchableTree.Classes
Imports IxbeDor.Controls.SearchableTree.Interfaces
Imports IxbeDor.Controls.TreeSelector.Classes
Imports IxbeDor.Services.WindowService.Enums
Imports EvvaLin.Interfaces.Localization
Imports MireVia.Commands

Namespace ControlCenter
    Partial Public Class OpenWindow
        Implements IOpenWindow

#Region " Methods "
        ''' <summary>
        ''' Builds searchable tree item out of a list of groups.
        ''' </summary>
        Private Function GetGroupTreeData(ByVal canOpenGroups As Boolean, ByVal canShowIds As Boolean, ByVal canSelectRoot As Boolean, ByVal groups As IEnumerable(Of EvvaLin.Models.Group)) As ISearchableTreeItem
            ' The root is always returned; if an exception interrupts the build, callers get it
            ' with only the children attached before the failure.
            Dim rootItem As ISearchableTreeItem
            ' This flag gates two later steps: System-type groups are skipped without it, and
            ' missing parent placeholders are built only without it.
            Dim hasSystemAccess As Boolean = g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Can_Access_System_Information)
            'do we want to select root and tell Commands.vb this from the model
            If canSelectRoot Then
                rootItem = New RootTreeItem(LocalizationService.GetString("Global", "Groups", True), EvvaLin.Interfaces.ManagedType.Groups) With {.IsExpanded = True, .IsSelected = False}
            Else
                ' Key 0 matches no group item, because group ids must be at least 1. Groups whose
                ' parent id is 0 therefore land under this root in the linking loop.
                rootItem = New ManagedTreeItem(LocalizationService.GetString("Global", "Groups", True), 0, EvvaLin.Interfaces.ManagedType.Groups, True, False, Nothing, Nothing, False, False) With {.IsExpanded = True, .IsSelected = False}
            End If

            ' Holds visible groups and, later, disabled placeholders, all keyed by group id. A
            ' duplicate id makes Add throw, which ends the build through the Catch with the root
            ' still empty.
            Dim groupTreeItems As New Dictionary(Of Integer, GroupSearchableTreeItem)

            Try
                ' The command is fetched once and given to every item, but only when canOpenGroups
                ' is True.
                Dim largeGroupImageCommand As IxbeDor.Interfaces.IPermissionCommand = CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.GroupOpenCommandGuid)
                For Each group In groups.OrderBy(Function(order) order.Name).ThenBy(Function(secondOrder) secondOrder.Id)

                    ' Without system access, System-type groups are left out entirely, together
                    ' with their placeholder parents.
                    If Not hasSystemAccess AndAlso group.TypeId.HasValue AndAlso group.TypeId.Value = EvvaLin.Models.Group.GroupType.System Then Continue For

                    Dim parsedId As Integer = -1
                    Dim parsedParentId As Integer = -1
                    ' A group is kept only if both ids parse, its id is at least 1 and its parent
                    ' id is at least 0. For example, Id "12" with ParentId "0" is kept and ends up
                    ' under the root; Id "0" or ParentId "abc" is dropped silently.
                    If Integer.TryParse(group.Id, parsedId) AndAlso parsedId >= 1 AndAlso Integer.TryParse(group.ParentId, parsedParentId) AndAlso parsedParentId >= 0 Then

                        ' Groups outside the user's access list are still shown, but they are
                        ' built as disabled unless the user is a super admin or has system access.
                        Dim isEnabled As Boolean = g_Permissions.SuperAdmin OrElse hasSystemAccess OrElse g_Permissions.AccessGroupIDList.Contains(parsedId)
                        Dim treeItem As GroupSearchableTreeItem = New GroupSearchableTreeItem(group.Name, parsedId, True, False, Nothing, If(canOpenGroups, largeGroupImageCommand, Nothing), False, isEnabled) With {.ParentKey = parsedParentId, .Tag = group}
                        If canShowIds Then
                            treeItem.ShowKey = objConfig.globallyShowIds
                        End If
                        ' Convert.ToInt32(group.Id) gives the same value that TryParse already
                        ' stored in parsedId.
                        groupTreeItems.Add(Convert.ToInt32(group.Id), treeItem)
                    End If
                Next

                If Not hasSystemAccess Then
                    'this is a nice dictionary of all the disabled parents we need
                    Dim disabledParents As New Dictionary(Of Integer, GroupSearchableTreeItem)
                    For Each kvp As KeyValuePair(Of Integer, GroupSearchableTreeItem) In groupTreeItems
                        Dim group As EvvaLin.Models.Group = DirectCast(kvp.Value.Tag, EvvaLin.Models.Group)
                        If group.Parents IsNot Nothing Then

                            For Each groupParent As EvvaLin.Models.GroupPartial In group.Parents
                                ' Both checks are needed. Without the second one, two groups
                                ' sharing an absent ancestor would add it twice and Add would
                                ' throw.
                                If Not groupTreeItems.ContainsKey(groupParent.ID) AndAlso Not disabledParents.ContainsKey(groupParent.ID) Then
                                    ' A placeholder has no command and is disabled. A null
                                    ' ParentId becomes 0, so the placeholder attaches to the root.
                                    ' Its Tag is a GroupPartial, not a Group, so code that reads
                                    ' Tag must handle both types.
                                    Dim parentTreeItem As GroupSearchableTreeItem = New GroupSearchableTreeItem(groupParent.Name, groupParent.ID, True, False, Nothing, Nothing, False, False) With {.ParentKey = groupParent.ParentId.GetValueOrDefault, .Tag = groupParent}
                                    If canShowIds Then
                                        parentTreeItem.ShowKey = objConfig.globallyShowIds
                                    End If
                                    disabledParents.Add(groupParent.ID, parentTreeItem)
                                End If
                            Next
                        End If
                    Next

                    For Each disabledParent In disabledParents
                        groupTreeItems.Add(disabledParent.Key, disabledParent.Value)
                    Next
                End If

                ' Children are appended in this header-then-key order, so every children list
                ' comes out alphabetical. For example, an item with ParentKey 3 goes under group 3
                ' if that group exists; if ParentKey is 0 or unknown, it goes under the root.
                For Each treeItem As ISearchableTreeItem In groupTreeItems.Values.OrderBy(Function(alphabatize) alphabatize.Header).ThenBy(Function(secondOrder) secondOrder.Key)
                    If groupTreeItems.ContainsKey(treeItem.ParentKey) Then
                        groupTreeItems(treeItem.ParentKey).Children.Add(treeItem, False)
                        treeItem.Parent = groupTreeItems(treeItem.ParentKey)
                    Else
                        treeItem.Parent = rootItem
                        rootItem.Children.Add(treeItem, False)
                    End If

                Next
            Catch ex As Exception
                ' After logging, the partially built root is still returned below.
                modUtil.LogEvent("Error while performing GetGroupTreeData. Message: " & ex.Message)
            End Try

            Return rootItem
        End Function

        ''' <summary>
        ''' Prompt the user to select a single location
        ''' </summary>
        Public Function PromptSingleLocationTreeSelector(ByVal headerText As String, ByVal contentText As String) As ISearchableTreeItem Implements IOpenWindow.PromptSingleLocationTreeSelector
            ' Location items are gathered first, then clients are keyed by ClientId so each
            ' location can find its client through ParentKey.
            Try
                Dim tempTreeInfoList As New List(Of IxbeDor.Controls.SearchableTree.Interfaces.ISearchableTreeItem)
                Dim locationsById As Dictionary(Of Integer, IxbeDor.Controls.SearchableTree.Interfaces.ISearchableTreeItem) = New Dictionary(Of Integer, IxbeDor.Controls.SearchableTree.Interfaces.ISearchableTreeItem)

                For Each objRow As DataRow In objCache.RSLocations.Tables(0).AsEnumerable.OrderBy(Function(r) r("Name"))

                    ' The third and final constructor arguments are True here for locations and
                    ' False for clients; PromptSingleClientTreeSelector reverses this.
                    tempTreeInfoList.Add(New SearchableTreeItem(Convert.ToString(objRow("Name")), Convert.ToInt32(objRow("LocationId")), True, False, Nothing, Nothing, False, True) With {
                                         .ParentKey = Convert.ToInt32(objRow("ClientId"))
                                         })
                Next

                ' A duplicate ClientId makes Add throw; the outer Catch then logs it and the
                ' method returns Nothing.
                For Each objRow As DataRow In objCache.RSClients.Tables(0).AsEnumerable.OrderBy(Function(r) r("Name"))
                    locationsById.Add(Convert.ToInt32(objRow("ClientId")), New SearchableTreeItem(Convert.ToString(objRow("Name")), Convert.ToInt32(objRow("ClientId")), True, False, Nothing, Nothing, False, False))
                Next

                'link the locations to their respective client
                For Each treeItem As ISearchableTreeItem In tempTreeInfoList
                    ' A location whose ClientId has no client row is left out of the tree.
                    If locationsById.ContainsKey(treeItem.ParentKey) Then
                        locationsById(treeItem.ParentKey).Children.Add(treeItem, False)
                        treeItem.Parent = locationsById(treeItem.ParentKey)
                    End If
                Next

                ' Only client items are top-level nodes of the dialog's tree; locations appear
                ' solely as their children.
                Dim selectorViewModel As TreeSelectorViewModel = New TreeSelectorViewModel(New IxbeDor.Controls.SearchableTree.Classes.SearchableTreeViewModel(locationsById.Values, False, Integer.MaxValue, IxbeDor.Controls.SearchableTree.Enums.TreeSelectionMode.SingleSelect, False),
                                                                                                contentText,
                                                                                                LocalizationService.GetString("frmMain", "Send", True))

                Dim modalResult As DialogResult = WindowService.ShowModal(selectorViewModel, headerText, True)
                ' Any result other than SaveApplyOK, such as a cancel, returns Nothing without
                ' reading the selection.
                If modalResult <> DialogResult.SaveApplyOK Then Return Nothing

                'Return selected item
                Dim selectedLocationItem As IxbeDor.Controls.SearchableTree.Interfaces.ISearchableTreeItem = Nothing
                ' If reading the selection fails with one of the two caught exceptions, the
                ' failure is logged and Nothing is returned.
                Try
                    selectedLocationItem = selectorViewModel.SearchableTreeViewModel.SelectedItem
                Catch notFoundException As NullReferenceException
                    g_Logger.LogEvent(String.Format("Could not find LocationId: {0}", notFoundException.Message), EventLogEntryType.Error, 1, False)
                Catch castException As InvalidCastException
                    g_Logger.LogEvent(String.Format("Error casting Location to TreeItem: {0}", castException.Message), EventLogEntryType.Error, 1, False)
                End Try
                Return selectedLocationItem
            Catch ex As Exception
                g_Logger.LogEvent("Error in LaunchNewLocationWindowAction for the New Control Center: " + ex.Message, EventLogEntryType.Error, 1, False)
            End Try
            Return Nothing
        End Function
        ''' <summary>
        ''' Builds the same client-over-location tree as the location prompt, with the constructor
        ''' flags swapped between the two levels, and returns the selected item on SaveApplyOK or
        ''' Nothing otherwise.
        ''' </summary>
        Public Function PromptSingleClientTreeSelector(ByVal headerText As String, ByVal contentText As String) As ISearchableTreeItem Implements IOpenWindow.PromptSingleClientTreeSelector
            Try
                Dim tempTreeInfoList As New List(Of IxbeDor.Controls.SearchableTree.Interfaces.ISearchableTreeItem)
                Dim locationsById As Dictionary(Of Integer, IxbeDor.Controls.SearchableTree.Interfaces.ISearchableTreeItem) = New Dictionary(Of Integer, IxbeDor.Controls.SearchableTree.Interfaces.ISearchableTreeItem)

                For Each objRow As DataRow In objCache.RSLocations.Tables(0).AsEnumerable.OrderBy(Function(r) r("Name"))

                    ' Locations get False for the third and final arguments here, the reverse of
                    ' the location prompt.
                    tempTreeInfoList.Add(New SearchableTreeItem(Convert.ToString(objRow("Name")), Convert.ToInt32(objRow("LocationId")), False, False, Nothing, Nothing, False, False) With {
                                         .ParentKey = Convert.ToInt32(objRow("ClientId"))
                                         })
                Next

                For Each objRow As DataRow In objCache.RSClients.Tables(0).AsEnumerable.OrderBy(Function(r) r("Name"))
                    ' Clients get True for the final argument here, unlike the location prompt,
                    ' where it is False.
                    locationsById.Add(Convert.ToInt32(objRow("ClientId")), New SearchableTreeItem(Convert.ToString(objRow("Name")), Convert.ToInt32(objRow("ClientId")), True, False, Nothing, Nothing, False, True))
                Next

                'link the locations to their respective client
                For Each treeItem As ISearchableTreeItem In tempTreeInfoList
                    ' As in the location prompt, a location whose ClientId has no client row is
                    ' dropped.
                    If locationsById.ContainsKey(treeItem.ParentKey) Then
                        locationsById(treeItem.ParentKey).Children.Add(treeItem, False)
                        treeItem.Parent = locationsById(treeItem.ParentKey)
                    End If
                Next

                Dim selectorViewModel As TreeSelectorViewModel = New TreeSelectorViewModel(New IxbeDor.Controls.SearchableTree.Classes.SearchableTreeViewModel(locationsById.Values, False, Integer.MaxValue, IxbeDor.Controls.SearchableTree.Enums.TreeSelectionMode.SingleSelect, False),
                                                                                                contentText,
                                                                                                LocalizationService.GetString("frmMain", "Send", True))

                Dim modalResult As DialogResult = WindowService.ShowModal(selectorViewModel, headerText, True)
                ' A cancelled dialog returns Nothing before the selection is read.
                If modalResult <> DialogResult.SaveApplyOK Then Return Nothing

                'Return selected item
                Dim selectedLocationItem As IxbeDor.Controls.SearchableTree.Interfaces.ISearchableTreeItem = Nothing
                Try
                    selectedLocationItem = selectorViewModel.SearchableTreeViewModel.SelectedItem
                Catch notFoundException As NullReferenceException
                    g_Logger.LogEvent(String.Format("Could not find ClientId: {0}", notFoundException.Message), EventLogEntryType.Error, 1, False)
                Catch castException As InvalidCastException
                    g_Logger.LogEvent(String.Format("Error casting Client to TreeItem: {0}", castException.Message), EventLogEntryType.Error, 1, False)
                End Try
                Return selectedLocationItem
            Catch ex As Exception
                ' Any failure in building the tree or showing the dialog is logged here, and the
                ' method falls through to return Nothing.
                g_Logger.LogEvent("Error in LaunchNewLocationWindowAction for the New Control Center: " + ex.Message, EventLogEntryType.Error, 1, False)
            End Try
            Return Nothing
        End Function

#End Region

    End Class
End Namespace
