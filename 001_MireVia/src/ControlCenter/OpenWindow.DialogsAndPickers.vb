Option Strict On

Imports EvvaLin.Models
Imports IxbeDor.Controls.SearchableTree.Classes
Imports IxbeDor.Controls.SearchableTree.Enums
Imports IxbeDor.Controls.SearchableTree.Interfaces
Imports IxbeDor.Controls.TreeSelector.Classes
Imports IxbeDor.Services.WindowService.Classes
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces

Namespace ControlCenter
Partial Public Class OpenWindow
    Implements IOpenWindow

#Region "private vars"
#End Region

    ''' <summary>
    ''' For commands, we need to gather the appropriate node on which we will target command.  For
    ''' instance, if you want to run a command from a node within the All Computers group, then the
    ''' commands are targeted at the selected node.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSelectedNode(ByVal sender As Object, ByVal e As EventArgs) As TreeNode Implements IOpenWindow.GetSelectedNode
        ' A null sender has no node to resolve.
        If sender Is Nothing Then Return Nothing
        Dim objNode As TreeNode = Nothing
        Try
            If TypeOf sender Is MenuItem Then
                Dim mnuItem As MenuItem = CType(sender, MenuItem)
                Try
                    ' With no context menu there is nothing to resolve, so Nothing is returned.
                    If mnuItem.GetContextMenu() Is Nothing Then Return objNode
                    If TypeOf mnuItem.GetContextMenu().SourceControl Is Windows.Forms.TreeView Then
                        Dim tv As TreeView = CType(mnuItem.GetContextMenu().SourceControl, TreeView)
                        Try
                            ' A saved node is used only when its tree view has the same Name as
                            ' the tree that opened the menu; otherwise the tree's current
                            ' selection is used.
                            If (Not modMain.m_SaVedNode Is Nothing AndAlso tv.Name = modMain.m_SaVedNode.TreeView.Name) Then
                                objNode = modMain.m_SaVedNode
                            End If
                        Catch ex As Exception
                            ' A failure here is logged at Information level and the lookup falls
                            ' through to the tree's selection.
                            g_Logger.LogEvent($"Error in OpenWindow GetSelectedNode. Message: {ex.Message}", EventLogEntryType.Information, 1, False)
                        End Try
                        If objNode Is Nothing Then objNode = tv.SelectedNode
                    ElseIf TypeOf mnuItem.GetContextMenu().SourceControl Is Button Then
                    ElseIf TypeOf mnuItem.GetContextMenu().SourceControl Is ListView Then
                        ' Only the first non-null location record is used; later records are
                        ' ignored, and if every record is Nothing the result stays Nothing.
                        Dim lvLocRec() As modCommands.EvvaLinCommandArgs = modCommands.GetCommandLocation(sender, e)
                        For Each objLocRec As modCommands.EvvaLinCommandArgs In lvLocRec
                            If objLocRec Is Nothing Then Continue For
                            objNode = objCache.GetNode(objLocRec.computerID, clsCache.NodeType.Computers)
                            Exit For
                        Next
                    End If
                Catch ex As Exception
                    g_Logger.LogEvent($"Error in OpenWindow GetSelectedNode. Message: {ex.Message}", EventLogEntryType.Information, 1, False)
                End Try
            Else
                If TypeOf sender Is TreeView Then
                    Try
                        Dim tv As TreeView = CType(sender, TreeView)
                        If objNode Is Nothing Then objNode = tv.SelectedNode
                    Catch ex As Exception
                        g_Logger.LogEvent($"Error in OpenWindow GetSelectedNode. Message: {ex.Message}", EventLogEntryType.Information, 1, False)
                    End Try
                ElseIf TypeOf sender Is ListView Then
                    Try
                        ' The first selected row's first column is read as the computer ID. With
                        ' no selection or non-numeric text this throws, the error is logged and
                        ' Nothing is returned.
                        Dim intComputerId As Integer = CType(CType(sender, ListView).SelectedItems(0).SubItems(0).Text, Integer)
                        objNode = objCache.GetNode(intComputerId, clsCache.NodeType.Computers)
                    Catch ex As Exception
                        g_Logger.LogEvent($"Error in OpenWindow GetSelectedNode. Message: {ex.Message}", EventLogEntryType.Information, 1, False)
                    End Try
                End If
            End If
        Catch ex As Exception
            g_Logger.LogEvent($"Error in OpenWindow GetSelectedNode. Message: {ex.Message}", EventLogEntryType.Information, 1, False)
            ' Any unexpected error gives Nothing, so callers must always check the result before
            ' targeting a command.
            objNode = Nothing
        End Try
        Return objNode
    End Function

    ''' <summary>
    ''' Searches for all tabpages within the props.docWindow.Controls and puts the tab names into the cbo
    ''' These controls are then used to populate the dialog according to the named tabpage.
    ''' This is important to note since if you change the controls on a dialog you must change the
    ''' name of the tabpage 
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetAllTabControlsInControl(ByVal control As Control) As TabControl() Implements IOpenWindow.GetAllTabControlsInControl
        ' This walks the controls depth-first, parents before children, so nested tab controls are
        ' found in that order.
        Dim controllist As New List(Of TabControl)
        Try
            If TypeOf control Is TabControl Then
                controllist.Add(DirectCast(control, TabControl))
            End If
            ' Each recursive call has its own Try, so a failure inside one child drops only that
            ' subtree's tab controls while its siblings are still searched.
            For Each childControl As Control In control.Controls
                Dim tabControls() As TabControl = GetAllTabControlsInControl(childControl)
                controllist.AddRange(tabControls)
            Next
        Catch ex As Exception
            g_Logger.LogEvent($"Error in the getAllTabControlsInControl funtion.  Message: {ex.Message}", EventLogEntryType.Error)
            ' A failure at this level, including a null control, gives an empty array rather than
            ' Nothing.
            Return (New List(Of TabControl)).ToArray()
        End Try
        Return controllist.ToArray()
    End Function

    ''' <summary>
    ''' Selects a particular tab page within a tab control on the window
    ''' </summary>
    ''' <param name="window"> The window that should be searched for tab controls</param>
    ''' <param name="sectionName"> The name of the tab page that sould be in focus (selected)</param>
    ''' <remarks>The window can have more than one tab control on it.  This function will select the page across all of the tab controls if it has been moved there from another tab control</remarks>
    Private Sub FocusTabOnWindow(ByVal window As Form, ByVal sectionName As String) Implements IOpenWindow.FocusTabOnWindow
        Try
            ' The page name is matched case-insensitively, so "General" and "general" are equal. A
            ' null section name throws here and is only logged.
            sectionName = sectionName.ToLower
            For Each tc As TabControl In GetAllTabControlsInControl(window)
                For Each tp As TabPage In tc.TabPages
                    If tp.Name.ToLower = sectionName Then
                        tc.SelectedTab = tp
                        ' Only the first matching page in depth-first order is selected. If two
                        ' tab controls both hold a page named "general", only the one found first
                        ' changes.
                        Return
                    End If
                Next
            Next
        Catch ex As Exception
            g_Logger.LogEvent($"Error in the focusTabOnWindow method.  Message: {ex.Message}", EventLogEntryType.Error)
        End Try
    End Sub

#Region "Standard Dialog Messages"

    Public Sub ShowPermissionDeniedDialog(Optional ByVal type As IOpenWindow.PermissionType = IOpenWindow.PermissionType.None) Implements IOpenWindow.ShowPermissionDeniedDialog
        ' There is no Case Else, so any other permission type shows no dialog at all.
        Select Case type
            Case IOpenWindow.PermissionType.None
                _windowService.ShowDialog(LocalizationService.GetString("Global", "InsufficientPrivilegesMessage", True), LocalizationService.GetString("Global", "PermissionDenied", True), DialogButtons.OK)
            Case IOpenWindow.PermissionType.Dashboard
                _windowService.ShowDialog(LocalizationService.GetString("Global", "InsufficientDashboardPrivilegesMessage", True), LocalizationService.GetString("Global", "InsufficientPrivilegesTitle", True), DialogButtons.OK)
        End Select
    End Sub

    Public Sub ShowNotImplementedDialog() Implements IOpenWindow.ShowNotImplementedDialog
        _windowService.ShowDialog("Functionality not implemented", "Not Implemented", DialogButtons.OK)
    End Sub

    Public Sub ShowOneItemMustBeSelectedDialog() Implements IOpenWindow.ShowOneItemMustBeSelectedDialog
        _windowService.ShowDialog("At least one item must be selected to perform this function.", "Item(s) Must Be Selected", DialogButtons.OK)
    End Sub

    ''' <summary>
    ''' Follows the generic dialog guidelines to confirm an item or items' deletion.
    ''' </summary>
    ''' <returns>The result ("DELETE"/"CANCEL") of the dialog.</returns>
    ''' <remarks>Use the other overload if you want to customize the dialog's appearance.</remarks>
    Public Function DeletionDialogResultGeneric() As DialogResult Implements IOpenWindow.DeletionDialogResultGeneric

        ' The results are paired with the labels below by index, so DELETE maps to Delete and
        ' CANCEL to Cancel. Both arrays must keep the same length and order.
        Dim results As DialogResult() = {
        DialogResult.Delete,
        DialogResult.Cancel
    }

        Dim labels As String() = {
            "DELETE",
            "CANCEL"
        }

        Return _windowService.ShowDialog("Are you sure you want to delete the selected item(s)?", "Confirm Deletion", ButtonProviderGenerator.Generate(labels, results))
    End Function

    ''' <summary>
    ''' Follows the generic dialog guidelines to confirm an item or items' deletion.
    ''' </summary>
    ''' <param name="targetNamePlural">The name of the client/s to be deleted (i.e. "clients")</param>
    ''' <param name="totalItems">The number of clients to be delete"</param>
    ''' <param name="additionalInfo">Optional additional information to be displayed beneath the prompt.
    ''' <example>"...to delete clients?\r\n\r\nThis cannot be undone."</example></param>
    ''' <param name="buttonProvider">Optional button provider if a non-generic set of choices is needed.</param>
    ''' <returns>The result ("DELETE"/"CANCEL") of the dialog.</returns>
    Public Function DeletionDialogMultipleSelected(targetNamePlural As String, totalItems As Integer, Optional additionalInfo As String = Nothing, Optional buttonProvider As IDialogButtonProvider = Nothing) As DialogResult Implements IOpenWindow.DeletionDialogMultipleSelected

        ' A blank name or a count below 1 throws before any dialog is shown.
        If String.IsNullOrWhiteSpace(targetNamePlural) OrElse totalItems < 1 Then
            Throw New FormatException
        End If

        ' A supplied provider replaces only the default DELETE/CANCEL buttons; the message and
        ' title are the same either way. For 3 and "clients" the prompt reads "Are you sure you
        ' want to delete the 3 selected clients?" and the title reads "Confirm Deletion of
        ' clients".
        If buttonProvider IsNot Nothing Then
            ' Blank or whitespace-only extra text is left out entirely. Any other text is appended
            ' after two line breaks.
            If String.IsNullOrWhiteSpace(additionalInfo) Then
                Return _windowService.ShowDialog($"Are you sure you want to delete the {totalItems.ToString} selected {targetNamePlural}?", $"Confirm Deletion of {targetNamePlural}", buttonProvider)
            End If
            Return _windowService.ShowDialog($"Are you sure you want to delete the {totalItems.ToString} selected {targetNamePlural}?{vbCrLf}{vbCrLf}{If(additionalInfo Is Nothing, "", additionalInfo)}", $"Confirm Deletion of {targetNamePlural}", buttonProvider)

        Else
            If String.IsNullOrWhiteSpace(additionalInfo) Then
                Return _windowService.ShowDialog($"Are you sure you want to delete the {totalItems.ToString} selected {targetNamePlural}?", $"Confirm Deletion of {targetNamePlural}", ButtonProviderGenerator.Generate({"DELETE", "CANCEL"}, {DialogResult.Delete, DialogResult.Cancel}))
            End If
            Return _windowService.ShowDialog($"Are you sure you want to delete the {totalItems.ToString} selected {targetNamePlural}?{vbCrLf}{vbCrLf}{If(additionalInfo Is Nothing, "", additionalInfo)}", $"Confirm Deletion of {targetNamePlural}", ButtonProviderGenerator.Generate({"DELETE", "CANCEL"}, {DialogResult.Delete, DialogResult.Cancel}))

        End If

    End Function

    ''' <summary>
    ''' Follows the generic dialog guidelines to confirm an item or items' deletion.
    ''' </summary>
    ''' <param name="targetNameSingular">The name of the client/s to be deleted (i.e. "client")</param>
    ''' <param name="itemToDeleteName">The name of the client"</param>
    ''' <param name="additionalInfo">Optional additional information to be displayed beneath the prompt.
    ''' <example>"...to delete client?\r\n\r\nThis cannot be undone."</example></param>
    ''' <param name="buttonProvider">Optional button provider if a non-generic set of choices is needed.</param>
    ''' <returns>The result ("DELETE"/"CANCEL") of the dialog.</returns>
    Public Function DeletionDialogSingleSelect(targetNameSingular As String, itemToDeleteName As String, Optional additionalInfo As String = Nothing, Optional buttonProvider As IDialogButtonProvider = Nothing) As DialogResult Implements IOpenWindow.DeletionDialogSingleSelect

        ' Both names must be non-blank, otherwise this throws before any dialog is shown.
        If String.IsNullOrWhiteSpace(targetNameSingular) OrElse String.IsNullOrWhiteSpace(itemToDeleteName) Then
            Throw New FormatException
        End If

        ' For "Lab1" and "client" the prompt reads "Are you sure you want to delete Lab1 client?"
        ' and the title reads "Confirm Deletion of 'Lab1'".
        If buttonProvider IsNot Nothing Then
            If String.IsNullOrWhiteSpace(additionalInfo) Then
                Return _windowService.ShowDialog($"Are you sure you want to delete {itemToDeleteName} {targetNameSingular}?", $"Confirm Deletion of '{itemToDeleteName}'", buttonProvider)
            End If
            Return _windowService.ShowDialog($"Are you sure you want to delete {itemToDeleteName} {targetNameSingular}?{vbCrLf}{vbCrLf}{If(additionalInfo Is Nothing, "", additionalInfo)}", $"Confirm Deletion of '{itemToDeleteName}'", buttonProvider)

        Else
            If String.IsNullOrWhiteSpace(additionalInfo) Then
                Return _windowService.ShowDialog($"Are you sure you want to delete {itemToDeleteName} {targetNameSingular}?", $"Confirm Deletion of '{itemToDeleteName}'", ButtonProviderGenerator.Generate({"DELETE", "CANCEL"}, {DialogResult.Delete, DialogResult.Cancel}))
            End If
            Return _windowService.ShowDialog($"Are you sure you want to delete {itemToDeleteName} {targetNameSingular}?{vbCrLf}{vbCrLf}{If(additionalInfo Is Nothing, "", additionalInfo)}", $"Confirm Deletion of '{itemToDeleteName}'", ButtonProviderGenerator.Generate({"DELETE", "CANCEL"}, {DialogResult.Delete, DialogResult.Cancel}))

        End If

    End Function

    ''' <summary>
    ''' Follows the generic dialog guidelines for informing the user of a required operation blocked.
    ''' </summary>
    ''' <param name="blockingItemType">The type of object that are blocking the operation. Should be part of a list (i.e. windows, services, tabs, etc).</param>
    ''' <param name="blockingItemName">The name of the object that is blocking the operation (i.e. PendingLast10ReportDialog)."</param>
    Public Sub OperationBlockedByOpenObject(blockingItemType As String, blockingItemName As String) Implements IOpenWindow.OperationBlockedByOpenObject
        ' Both values must be non-blank, otherwise this throws before any dialog is shown.
        If String.IsNullOrWhiteSpace(blockingItemType) OrElse String.IsNullOrWhiteSpace(blockingItemName) Then
            Throw New FormatException
        End If

        _windowService.ShowDialog($"Unable to perform operation due to instances of {blockingItemType} being open. Please close all windows associated with the following to perform the requested operation:{vbCrLf}{vbCrLf}{blockingItemName}{vbCrLf}{vbCrLf}", "Unable to Perform Operation", DialogButtons.OK)
    End Sub

    ''' <summary>
    ''' Follows the generic dialog guidelines for informing the user that their input data is invalid.
    ''' </summary>
    Public Sub InvalidInputDialog(Optional additionalInformation As String = "") Implements IOpenWindow.InvalidInputDialog
        ' The extra text follows a single space. With the default empty value the message ends in
        ' that space.
        _windowService.ShowDialog($"Unable to perform operation due to invalid input. {additionalInformation}", "Invalid Input", DialogButtons.OK)
    End Sub

    Private Function Affirm(ByVal prompt As String, Optional ByVal title As String = Nothing) As Boolean Implements IOpenWindow.Affirm
        ' A missing or whitespace-only title falls back to the localized command confirmation
        ' title.
        If title Is Nothing OrElse String.IsNullOrWhiteSpace(title) Then
            title = Localization.LocalizationService.Instance.GetString("Global", "CommandConfirmation", True)
        End If

        ' Only Yes gives True; No, or closing the dialog, gives False.
        Return _windowService.ShowDialog(prompt, title, DialogButtons.NoYes) = DialogResult.Yes
    End Function

#End Region

#Region "GroupPicker Functions"

    ''' <summary>
    ''' Shows a modal GroupTreeNav dialog in order to Select a Group from the tree.  The tree selection
    ''' can only select a single item.
    ''' </summary>
    ''' <param name="headerText">The text displayed as the header of the window</param>
    ''' <param name="contentText">The text displayed to guide the operator with what to do</param>
    ''' <returns>ISearchableTreeItem A tree item from which the ID can be gathered. Returns Nothing when canceled.</returns>
    ''' <remarks>If canceled, a value of nothing is returned.</remarks>
    Public Function PromptSingleGroupTreeSelector(ByVal headerText As String, ByVal contentText As String, ByVal Optional allowSelectRoot As Boolean = False) As ISearchableTreeItem Implements IOpenWindow.PromptSingleGroupTreeSelector
        Try
            ' The tree is always loaded from the server here, not the cache, so each prompt also
            ' replaces the cached group list. allowSelectRoot is passed through as canSelectRoot.
            Dim oVm As New TreeSelectorViewModel(
                New SearchableTreeViewModel(
                    {GetGroupTree(False, False, allowSelectRoot, False)},
                    False,
                    Integer.MaxValue,
                    TreeSelectionMode.Single,
                    False),
                contentText,
                LocalizationService.GetString("frmMain", "Send"))

            ' Any result other than Send, including closing the window, counts as a cancel and
            ' returns Nothing.
            If WindowService.ShowModal(oVm, headerText) <> DialogResult.Send Then Return Nothing
            Dim selectedLoc As ISearchableTreeItem = Nothing
            ' Only these two exception types are caught here; any other error reaches the outer
            ' handler, which also returns Nothing.
            Try
                selectedLoc = oVm.SearchableTreeViewModel.SelectedItem
            Catch exNull As NullReferenceException
                g_Logger.LogEvent($"Could not find ClientId: {exNull.Message}", EventLogEntryType.Error)
            Catch exInvCast As InvalidCastException
                g_Logger.LogEvent($"Error casting Location to TreeItem: {exInvCast.Message}", EventLogEntryType.Error)
            End Try
            Return selectedLoc
        Catch ex As Exception
            g_Logger.LogEvent($"Error in PromptSingleGroupTreeSelector: {ex.Message}", EventLogEntryType.Error)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Shows a modal GroupTreeNav dialog in order to Select a Group from the tree.  The tree selection
    ''' can select multiple items.
    ''' </summary>
    ''' <param name="headerText">The text displayed as the header of the window</param>
    ''' <param name="contentText">The text displayed to guide the operator with what to do</param>
    ''' <returns>List(Of ISearchableTreeItem) A tree items from which the ID can be gathered. Returns Nothing when canceled.</returns>
    ''' <remarks>Capabilities removed are: Opening of groups and the ability to show/hide IDs. In the future you may need/want to enable these.</remarks>
    Public Function PromptMultipleGroupTreeSelector(ByVal headerText As String, ByVal contentText As String) As List(Of ISearchableTreeItem) Implements IOpenWindow.PromptMultipleGroupTreeSelector
        Try
            ' As in the single selector, the groups come from the server and the cache is
            ' refreshed as a side effect.
            Dim oVm As New TreeSelectorViewModel(
                New SearchableTreeViewModel(
                    {GetGroupTree(False, False, False, False)},
                    False,
                    Integer.MaxValue,
                    TreeSelectionMode.Multiple,
                    False),
                contentText,
                LocalizationService.GetString("frmMain", "Send"))

            ' Any result other than Send counts as a cancel and returns Nothing.
            If WindowService.ShowModal(oVm, headerText) <> DialogResult.Send Then Return Nothing
            Dim selectedLocs As IList(Of ISearchableTreeItem)
            Try
                selectedLocs = oVm.SearchableTreeViewModel.CheckedItems
            Catch exNull As NullReferenceException
                g_Logger.LogEvent($"Could not find ClientId: {exNull.Message}", EventLogEntryType.Error)
                Return Nothing
            Catch exInvCast As InvalidCastException
                g_Logger.LogEvent($"Error casting Location to TreeItem: {exInvCast.Message}", EventLogEntryType.Error)
                Return Nothing
            End Try
            ' ToList returns a new list, so changes made by the caller do not touch the view
            ' model's checked items.
            Return selectedLocs.ToList()
        Catch ex As Exception
            g_Logger.LogEvent($"Error in PromptSingleGroupTreeSelector: {ex.Message}", EventLogEntryType.Error)
            Return Nothing
        End Try
    End Function

    Public Function GetGroupTree(canOpenGroups As Boolean, canShowIds As Boolean, canSelectRoot As Boolean, useCache As Boolean) As ISearchableTreeItem Implements IOpenWindow.GetGroupTree
        Try
            Dim groups As IEnumerable(Of [Group])

            ' The cached path makes no server call and relies on whatever an earlier load stored.
            If useCache Then
                'routine 1: getting data from cache
                groups = CacheRepo.GetAllCached(Of [Group])()
            Else
                'routine 2: getting data from server
                groups = _restDal.GetAllGroups()
                ' The fetch runs before the cache is cleared, so a failed fetch leaves the
                ' previous cache as it was. If caching itself fails after the clear, the cache
                ' stays empty.
                CacheRepo.ClearCacheEntity(Of [Group])()
                CacheRepo.CacheEntities(Of [Group])(groups)
            End If

            ' The same permission flags are passed on unchanged to build the tree from the loaded
            ' groups.
            Return GetGroupTreeData(canOpenGroups, canShowIds, canSelectRoot, groups)
        Catch ex As Exception
            modUtil.LogEvent("Error while performing GetGroupTree. Message: " & ex.Message)
        End Try

        ' Any failure while loading or building the tree returns Nothing, so callers must handle a
        ' missing tree.
        Return Nothing
    End Function

#End Region

End Class
End Namespace
