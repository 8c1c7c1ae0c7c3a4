' Moves one or more saved searches into a search folder the user chooses. Execute turns the
' parameter into a list and loads every search folder through the REST data layer. It then builds
' a one-level tree under a "Searches" root and shows it modally. On Ok, each search's folder id is
' set to the selected key and saved, and an ObjectModified message is published when the saved
' copy reports that folder. Exceptions are caught and logged rather than rethrown.
Imports EvvaLin.Models
Imports IxbeDor.Classes
Imports IxbeDor.Controls.SearchableTree.Classes
Imports IxbeDor.Controls.SearchableTree.Interfaces
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.WindowService.Interfaces
Imports MireVia.ControlCenter.ViewModels.TreeSelectors
Imports MireVia.Localization
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.MessagingService.Interfaces

Namespace Commands.SendTo
	Public Class SendToSearchFolder
		Inherits CommandBase
		Private ReadOnly Property LocalizationService As MireVia.Localization.LocalizationService
			Get
				Return MireVia.Localization.LocalizationService.Instance
			End Get
		End Property

		Private ReadOnly Property MessagingService As IMessagingService
			Get
				Return MireVia.MessagingService.MessagingService.Instance
			End Get
		End Property

		''' <summary>
		''' Captured once at construction and returned by MessageService, which is the property
		''' Execute publishes through.
		''' </summary>
		Private ReadOnly _messageService As IMessagingService = MireVia.MessagingService.MessagingService.Instance

		Private ReadOnly _windowService as IWindowService
		Private ReadOnly _restDal As IControlCenterDAL
        Private ReadOnly _db As IDb

        Public Sub New(ByVal windowService As IWindowService, restDal As IControlCenterDAL, db As IDb )
            _windowService = windowService
            _restDal = restDal
            _db = db
        End Sub

		Public Overrides ReadOnly Property CommandKey As Guid
			Get
				Return IxbeDor.Classes.Constants.MoveSearchCommandGuid
			End Get
		End Property

		Public Overrides ReadOnly Property CommandName As String
			Get
				Return "Send To Search Folder"
			End Get
		End Property

		''' <summary>
		''' Rejects a null parameter, an empty list, or a list holding any search whose IsReadOnly
		''' is True; a missing IsReadOnly counts as False. A single search needs a positive numeric
		''' Id, and parameters of any other type return True.
		''' </summary>
		Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
			If parameter Is Nothing Then
				Return False
            ElseIf TypeOf parameter Is IEnumerable(Of Search) Then
				Dim searches As IEnumerable(Of Search) = CType(parameter, IEnumerable(Of Search))
                If Not searches.Any() Then
                    Return False
                End If
                For Each searchItem In searches
                    If searchItem.IsReadOnly.GetValueOrDefault Then
                        Return False
                    End If
                Next
            ElseIf TypeOf parameter Is Search Then
                If Convert.ToInt32(DirectCast(parameter, Search).Id) <= 0 Then
                Return False
                End If
			End If
			Return True
		End Function

		Public Overrides Async Sub Execute(ByVal parameter As Object)
			Dim searches As IEnumerable(Of Search)
			If parameter Is Nothing Then
				Return
			ElseIf TypeOf parameter Is Search Then
				searches = {CType(parameter, Search)}
			ElseIf TypeOf parameter Is IEnumerable(Of Search) Then
				searches = CType(parameter, IEnumerable(Of Search))
			Else
				Return
			End If
			If Not searches.Any() Then
				Return
			End If

			Try
				' The root has key 0, so choosing the root itself assigns folder id "0" to the
				' searches.
				Dim rootItem As New SearchableTreeItem(LocalizationService.GetString("Global","Searches", True), 0, True, False, Nothing, Nothing, False, False)
				rootItem.IsExpanded = True

				Dim allFolders = Await _restDal.GetAllSearchFoldersAsync()

				' Folders are keyed by numeric id, so a repeated id keeps only the last folder
				' read. Each folder becomes a direct child of the root in Header order; for
				' example, "Zeta" and "Alpha" appear as Alpha then Zeta.
				Dim allTreeFolders As New Dictionary(Of Integer, ISearchableTreeItem)
				For Each searchFolder In allFolders
					Dim searchFolderId = Convert.ToInt32(searchFolder.Id)
					Dim searchFolderParentKey = Convert.ToInt32(searchFolder.Id)
					allTreeFolders(searchFolderId) = New SearchableTreeItem(searchFolder.Name, searchFolderId, True, False, Nothing, Nothing, False, True) With { _
						.ParentKey = searchFolderParentKey _
					}
				Next
				For Each searchFolder In allTreeFolders.Values.OrderBy(Function(x) x.Header)
					rootItem.Children.Add(searchFolder, False)
				Next

				Dim selectionModel As New SearchTreeSelectorViewModel(new ScriptSearchableTreeViewModel(New ISearchableTreeItem() { rootItem }, _restDal), LocalizationService.GetString("Global","MoveSearchTitle", True), LocalizationService.GetString("frmMain","Send", True))
				' Any dialog result other than Ok leaves every search unchanged.
				If _windowService.ShowModal(selectionModel, LocalizationService.GetString("Global","MoveSearchCaption", True), True) <> IxbeDor.Services.WindowService.Enums.DialogResult.Ok Then
					Return
				End If

                For Each searchItem In searches
                    ' The caller's search object is changed before the update call, so it carries
                    ' the new folder id even if the save throws.
                    searchItem.SearchFolder.Id = selectionModel.SearchableTreeViewModel.SelectedItem.Key.ToString()
                    Dim updated = Await _restDal.UpdateSearchAsync(searchItem)

                    ' this is needed for now as the [EditMain] generates the actual grid dynamically based on the search used.
                    If Convert.ToInt32(updated.SearchFolder.Id) = selectionModel.SearchableTreeViewModel.SelectedItem.Key Then
                        ' Published only when the returned copy's folder id equals the selected
                        ' key, and the message carries the local searchItem rather than the
                        ' returned copy.
                        MessageService.Publish(New ObjectModifiedEventMessage(Of Search)(searchItem, Nothing))
                    End If

                Next

            Catch ex As Exception
                ' A failing update stops the remaining searches, and the error is logged, not
                ' rethrown.
                g_Logger.LogEvent("Error in SendToScriptFolder Execute: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try
        End Sub

		Private ReadOnly Property MessageService As IMessagingService
			Get
				Return _messageService
			End Get
		End Property
    End Class
End Namespace
