' Code-behind for a modal with two computer lists bound to a MembershipModalViewModel, copying
' each list's selection into the view model.
Imports System.Windows
Imports MireVia.ViewModels

Public Class MembershipModal
    Public Sub New(context As MembershipModalViewModel)
        InitializeComponent()
        ' A close action already set by the caller is kept; otherwise the view model gets one that
        ' closes this window.
        If context.CloseAction Is Nothing Then context.CloseAction = Sub() Close()
        DataContext = context
    End Sub

    ' The lists' selections are what MoveRightCommand and MoveLeftCommand move.
    Private Sub ComputersToAddList_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        ' Each change replaces the view model's collection with a new snapshot; Cast is needed
        ' because SelectedItems is untyped.
        DirectCast(DataContext, MembershipModalViewModel).SelectedComputersToAddCollection =
            New System.Collections.ObjectModel.ObservableCollection(Of EvvaLin.Data.Access.ViewModels.ComputerViewModel)(ComputersToAddList.SelectedItems.Cast(Of EvvaLin.Data.Access.ViewModels.ComputerViewModel))
    End Sub

    Private Sub CurrentComputersList_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        DirectCast(DataContext, MembershipModalViewModel).SelectedCurrentComputersCollection =
            New System.Collections.ObjectModel.ObservableCollection(Of PatchManagerModels.ComputerItem)(CurrentComputersList.SelectedItems.Cast(Of PatchManagerModels.ComputerItem))
    End Sub
End Class
