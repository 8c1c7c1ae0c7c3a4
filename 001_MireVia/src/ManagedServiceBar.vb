Imports System.ComponentModel

Public Class ManagedServiceBar
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' None marks that no view has been selected yet.
    ''' </summary>
    Public Enum ListType
        None
        ManagedService
        UserCentric
        Locations
    End Enum

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Event sent to the owner to refresh all items in the list
    ''' </summary>
    Public Event RefreshList(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Event sent to the owner to indicate that an item should be added to the list
    ''' </summary>
    Public Event AddItem(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Event sent to the owner to indicate that a item is be edited instead of added
    ''' </summary>
    Public Event EditItem(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Event sent to the owner to remove an item from the list
    ''' </summary>
    Public Event RemoveItem(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Event sent to the owner to export the current view
    ''' </summary>
    Public Event ExportView(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Event used to indicate that the user selected a different view
    ''' </summary>
    Public Event ViewChanged(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Stays None until a view edit raises CheckedChanged while checked.
    ''' </summary>
    Private Property _view As ListType = ListType.None
    ''' <summary>
    ''' Active view enumerated value
    ''' </summary>
    Public Property View() As ListType
        Get
            Return _view
        End Get
        Set(ByVal value As ListType)
            _view = value
            ' Raised on every set, even when the value is unchanged.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("View"))
        End Set
    End Property

    Private Sub RefreshButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshButton.Click
        ' The bar, not the button, is passed as sender, so handlers can read View from it.
        RaiseEvent RefreshList(Me, e)
    End Sub

    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        RaiseEvent AddItem(Me, e)
    End Sub

    Private Sub EditButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditButton.Click
        RaiseEvent EditItem(Me, e)
    End Sub

    Private Sub RemoveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveButton.Click
        RaiseEvent RemoveItem(Me, e)
    End Sub

    Private Sub ExportButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportButton.Click
        RaiseEvent ExportView(Me, e)
    End Sub

#Region "View Changed Events"
    ''' <summary>
    ''' The three view edits share radio group 1, so checking one unchecks the others, and those
    ''' also raise CheckedChanged. Only the edit that became checked acts, so one switch sets View
    ''' and raises ViewChanged once.
    ''' </summary>
    Private Sub ManagedServiceEdit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManagedServiceEdit.CheckedChanged
        If (ManagedServiceEdit.Checked) Then
            ' View is set before ViewChanged is raised, so handlers read the new view;
            ' PropertyChanged fires first.
            Me.View = ListType.ManagedService
            RaiseEvent ViewChanged(Me, e)
        End If
    End Sub

    Private Sub UserCentricEdit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserCentricEdit.CheckedChanged
        If (UserCentricEdit.Checked) Then
            Me.View = ListType.UserCentric
            RaiseEvent ViewChanged(Me, e)
        End If
    End Sub

    Private Sub LocationEdit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LocationEdit.CheckedChanged
        If (LocationEdit.Checked) Then
            Me.View = ListType.Locations
            RaiseEvent ViewChanged(Me, e)
        End If
    End Sub
#End Region

End Class
