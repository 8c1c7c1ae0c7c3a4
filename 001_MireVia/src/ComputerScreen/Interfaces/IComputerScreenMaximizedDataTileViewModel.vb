' Extends the tile state view model for the maximized view with pending-change tracking, save and
' cancel commands, and a pending-change notice that returns an IDialogService.DialogResult.
Imports IxbeDor.Services
Imports System.Windows.Input


Namespace ComputerScreen.Interfaces
    Public Interface IComputerScreenMaximizedDataTileViewModel
        Inherits IComputerScreenDataTileStateViewModel
#Region " Properties "
        ReadOnly Property HasPendingChanges As Boolean
        ReadOnly Property SaveChangesCommand As ICommand
        ReadOnly Property CancelChangesCommand As ICommand
#End Region

#Region " Methods "
        Function NotifyPendingChanges() As IDialogService.DialogResult
#End Region


    End Interface
End Namespace
