Imports System.Windows.Controls
Imports MireVia.ViewModels

Public Class PatchFilterListItem
    Inherits UserControl

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Sends the list's laid-out height only at load; later resizes never reach the view model.
    ''' </summary>
    Private Sub UserControl_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim UC As PatchFilterListItem = DirectCast(sender, PatchFilterListItem)
        ' DataContext must already hold a PatchFilterCategoryViewModel here.
        Dim UCVM As PatchFilterCategoryViewModel = UC.DataContext
        ''anyways.... we have the filter object availalbe...
        UCVM.ListViewHeight = Me.FilterItemsListView.ActualHeight

    End Sub
End Class
