' Backs part of the IOpenWindow service: prompting for a single user folder, building the group
' tree and dropping closed windows from the open-window list. The folder prompt turns a flat
' folder list into a one-level tree under a localized root. It shows that tree modally through
' WindowService and maps the chosen node back to its folder through the item's Tag. The group tree
' comes either from the cache or from a fresh repository read, and GetGroupTreeData then shapes
' it. Both public methods log failures and return Nothing instead of throwing.
Imports System.Runtime.InteropServices
Imports System.Text
Imports DevExpress.Mvvm
Imports EvvaLin.Core
Imports EvvaLin.Extensibility
Imports EvvaLin.Models
Imports EvvaLin.Repositories.Commented
Imports EvvaLinCommon
Imports IxbeDor.Controls.SearchableTree.Classes
Imports IxbeDor.Controls.SearchableTree.Enums
Imports IxbeDor.Controls.SearchableTree.Interfaces
Imports IxbeDor.Controls.TreeSelector.Classes
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces
Imports MireVia.My.Resources
Imports MireVia.Security
Imports EvvaLin.Interfaces.Localization
Imports MireVia.SSO.DomainModels
Imports Automate.HttpClients
Imports Automate.ExtensionSdk.Enums
Imports EvvaLin.Commands.LegacyCommands.CommandLine
Imports EvvaLin.Commands.LegacyCommands.ControlCenter.ParameterTypes
Imports EvvaLin.Commands.LegacyCommands.ControlCenter
Imports EvvaLin.Repositories
Imports MireVia.ControlCenter.ViewModels.BrowserViewModels
Imports EvvaLin.Commands.LegacyCommands
Imports EvvaLin.Commands.LegacyCommands.MainWindow.ParameterTypes
Imports EvvaLin.Commands.LegacyCommands.MainWindow
Imports EvvaLin.Repositories.Interfaces
Imports EvvaLin.Repositories.Expressions
Imports Automate.ExtensionSdk.Services
Imports EvvaLin.RepositoryAccess

Namespace ControlCenter
    Partial Public Class OpenWindow
        Implements IOpenWindow

#Region "Methods"

        Public Function PromptSingleUserFoldersTreeSelector(headerText As String, contentText As String, folders As IEnumerable(Of SSO.DomainModels.UserFolder)) _
            As SSO.DomainModels.UserFolder Implements IOpenWindow.PromptSingleUserFoldersTreeSelector
            Try
                ' Exactly one folder must have Id 0, and it becomes the root; if there is none or
                ' more than one, Single throws and the Catch turns that into a logged Nothing
                ' result.
                Dim topItem = folders.Single(Function(f) f.Id = 0)
                ' The other folders become direct children of the root, sorted by name, so no
                ' deeper nesting is built.
                Dim orderableFolders = folders.Except({topItem}).OrderBy(Function(f) f.Name)

                ' The root starts selected, so confirming without picking anything returns the Id
                ' 0 folder.
                Dim rootItem As New SearchableTreeItem(LocalizationService.GetString("Global", "Users")) With {
                        .Tag = topItem,
                        .IsExpanded = True,
                        .IsSelected = True
                    }
                ' Each child carries its folder in Tag, and that Tag is what the method hands back
                ' after the dialog closes.
                rootItem.Children.AddRange(orderableFolders.Select(Function(f) _
                        New SearchableTreeItem(f.Name, f.Id) With {
                            .Tag = f
                        }
                        ))
                Dim viewModel As New SearchableTreeViewModel({rootItem}, False, Int32.MaxValue,
                                                             TreeSelectionMode.MultiSelectDefault)
                Dim windowViewModel As New TreeSelectorViewModel(viewModel, contentText, LocalizationService.GetString("frmMain", "Send"))
                Dim result = WindowService.ShowModal(windowViewModel, headerText)

                ' Cancel returns Nothing, the same result as an error, so callers cannot tell the
                ' two apart.
                If result = DialogResult.Cancel Then Return Nothing


                ' If nothing is selected, or the selected item's Tag is not a UserFolder, the
                ' null-conditional and TryCast both give Nothing.
                Return TryCast(viewModel.SelectedItem?.Tag, SSO.DomainModels.UserFolder)
            Catch ex As Exception
                g_Logger.LogEvent($"Error in OpenWindow.PromptSingleUserFoldersTreeSelector for the New Control Center: {ex.Message}", EventLogEntryType.Error)
                Return Nothing
            End Try
        End Function

        Public Async Function GetGroupTreeAsync(canOpenGroups As Boolean, canShowIds As Boolean, canSelectRoot As Boolean, useCache As Boolean) _
            As Task(Of ISearchableTreeItem) Implements IOpenWindow.GetGroupTreeAsync
            Try
                Dim groups As IEnumerable(Of Group)
                ' The cached path reuses whatever groups are already held, and passing False
                ' forces a fresh read.
                If useCache Then
                    groups = CacheRepo.GetAllCached(Of Group)()
                Else
                    Dim options As New RepositoryQueryOptions With {
                            .PageSize = -1
                        }
                    ' Only these fields are requested, so other Group properties may be left
                    ' unfilled on this path.
                    options.IncludedFields = New List(Of String) From {"Name", "Id", "ParentId", "ComputersAutoJoinSearch", "TypeName", "TypeId", "Parents"}
                    ' Stale cached groups are dropped before the fresh read.
                    CacheRepo.ClearCacheEntity(Of Group)()
                    groups = Await DirectCast(CacheRepo, IRepositoryAccess).GetAllAsync(Of Group)(options)
                End If

                Return GetGroupTreeData(canOpenGroups, canShowIds, canSelectRoot, groups)
            Catch ex As Exception
                ' After a failure the method falls through to return Nothing, so callers must
                ' handle a missing tree.
                LogEvent("Error while performing GetGroupTreeAsync. Message: " & ex.Message)
            End Try
            Return Nothing
        End Function

#End Region

        Private Sub RemoveWindowFromWinControl(sender As Object, e As EventArgs) Implements IOpenWindow.RemoveWindowFromWinControl
            ' There is nothing to remove when the list is absent or empty.
            If g_OpenWindows.List Is Nothing OrElse g_OpenWindows.List.Count < 1 Then Return

            If TypeOf sender Is System.Windows.Window Then
                Dim wpfWindow = DirectCast(sender, System.Windows.Window)
                ' Windows are keyed by their Tag text, so every registered window needs a non-null
                ' Tag, or ToString throws here.
                g_OpenWindows.List.Remove(wpfWindow.Tag.ToString())
                ' Detaching stops the handler from staying attached to the closed window.
                RemoveHandler wpfWindow.Closed, AddressOf RemoveWindowFromWinControl
            ElseIf TypeOf sender Is Form Then
                Dim winForm = DirectCast(sender, Form)
                g_OpenWindows.List.Remove(winForm.Tag.ToString())
                RemoveHandler winForm.Closed, AddressOf RemoveWindowFromWinControl
            End If

        End Sub
    End Class
End Namespace
