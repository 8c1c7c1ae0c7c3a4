' Holds the state behind two modal dialogs. The share-folder dialog exposes a folder name and
' path, enables OK only for acceptable input, and supplies localized OK and Cancel buttons for a
' predefined-buttons dialog. The selection dialog carries a prompt, a list of items and the chosen
' item.
Imports IxbeDor.Services.Interfaces
Imports System.Windows.Input
Imports MireVia.Localization

Namespace ComputerScreen.ViewModels
Public Class AddShareFolderModalViewModel
  Implements IPredefinedButtonsDialogViewModel

  Public Sub New()
  End Sub

  Private _FolderName As String = String.Empty
  Public Property FolderName As String
    Get
      Return Me._FolderName
    End Get
    Set(value As String)
      Me._FolderName = value
    End Set
  End Property

  Private _FolderPath As String = String.Empty
  Public Property FolderPath As String
    Get
      Return Me._FolderPath
    End Get
    Set(value As String)
      Me._FolderPath = value
    End Set
  End Property

  Private _okCommand As ICommand = New IxbeDor.RelayCommand(AddressOf OkAction, AddressOf CanOkExecute)

  Public ReadOnly Property OkCommand As ICommand
    Get
      Return Me._okCommand
    End Get
  End Property

  Private Sub OkAction(sender As Object)
  End Sub

  Private Function CanOkExecute(sender As Object) As Boolean
    ' OK is enabled only for a non-empty name without spaces and a non-empty path; for example,
    ' the name "My Share" is rejected, while "Share" with any non-empty path is accepted.
    Return (Not FolderName.Contains(" ") AndAlso Not String.IsNullOrEmpty(FolderName) AndAlso Not String.IsNullOrEmpty(FolderPath))
  End Function

  Private _cancelCommand As ICommand = New IxbeDor.RelayCommand(AddressOf CancelAction)

  Public ReadOnly Property CancelCommand As ICommand
    Get
      Return Me._cancelCommand
    End Get
  End Property

  Private Sub CancelAction(sender As Object)

  End Sub

  ''' <summary>
  ''' A new array is built on each read, with captions fetched from the localization service's
  ''' Global group at that time.
  ''' </summary>
  Public ReadOnly Property UICommands As IEnumerable(Of DevExpress.Mvvm.UICommand) Implements IPredefinedButtonsDialogViewModel.UICommands
    Get
      ' The OK command is marked as the default button and Cancel as the cancel button.
      Return New DevExpress.Mvvm.UICommand() _
            {New DevExpress.Mvvm.UICommand(Nothing, LocalizationService.Instance.GetString("Global", "OK"), OkCommand, True), _
             New DevExpress.Mvvm.UICommand(Nothing, LocalizationService.Instance.GetString("Global", "Cancel"), CancelCommand, False, True)}
    End Get
  End Property

End Class

Public Class ComboBoxSelectionModalViewModel

  Private _prompt As String

  Private _items As System.Collections.IEnumerable
  Public ReadOnly Property Prompt As String
    Get
      Return _prompt
    End Get
  End Property

  Public ReadOnly Property Items As System.Collections.IEnumerable
    Get
      Return _items
    End Get
  End Property

  ''' <summary>
  ''' The only writable member, holding whichever item the dialog's user picks.
  ''' </summary>
  Public Property SelectedItem As Object

  Public Sub New(prompt As String, items As System.Collections.IEnumerable)
    _prompt = prompt
    _items = items
  End Sub


End Class
End Namespace
