' Shows the user's folders as a checked list and reports the checked set to listeners through
' StateChanged. Init fills the list, pre-checking enabled folders, and subscribes to ItemCheck
' only afterwards, so the initial load raises no event. User toggles and the select all/none
' buttons then raise StateChanged carrying every folder with its current check state.
' TunnelChanges pushes an outside folder list back into the check boxes.
Imports MireVia.SSO.DomainModels
Imports MireVia.SSO.Helpers

Namespace SSO.Controls
Public Class FolderSelector
    Implements ISsoControl

    Sub New()
        InitializeComponent()

        FolderListBox.Padding = New Padding(8, 0, 0, 0)
    End Sub

    Public Event StateChanged As EventHandler(Of StateChangedEventArgs) Implements ISsoControl.StateChanged

    Public ReadOnly Property SelectedItems As IEnumerable(Of UserFolder)
        Get
            Return FolderListBox.CheckedItems.Cast(Of UserFolder)()
        End Get
    End Property

    Private ReadOnly Property CurrentItems As IEnumerable(Of UserFolder)
        Get
            ' Builds fresh UserFolder copies whose third argument comes from the check box, so the
            ' enabled flag reflects the list rather than the value given to Init.
            Return FolderListBox.Items.Cast(Of UserFolder)().Select(Function(f) New UserFolder(f.Id, f.Name, FolderListBox.GetItemChecked(FolderListBox.Items.IndexOf(f))))
        End Get
    End Property

    Public Sub Init(folders As IEnumerable(Of UserFolder))
        For Each f In folders
            FolderListBox.Items.Add(f, f.IsEnabled)
        Next

        AddHandler FolderListBox.ItemCheck, AddressOf FolderListBox_ItemCheck
    End Sub

    Private Sub ISsoControl_Init(config As SsoConfig) Implements ISsoControl.Init
        Init(config.UserFolders)
    End Sub

    Private Sub IDisposable_Dispose() Implements IDisposable.Dispose
        RemoveHandler FolderListBox.ItemCheck, AddressOf FolderListBox_ItemCheck
        MyBase.Dispose()
    End Sub

    Private Sub ISsoControl_TunnelChanges(Of T)(propertyName As String, propertyValue As T) Implements ISsoControl.TunnelChanges
        If propertyName = NameOf(SsoConfig.UserFolders) Then
            SuspendLayout()

            ' Keeps only the Ids of enabled folders. For example, if the list holds Ids 1, 2 and 3
            ' and only Id 3 arrives enabled, then 3 ends checked and 1 and 2 unchecked.
            Dim checkedFolders = DirectCast(CObj(propertyValue), IEnumerable(Of UserFolder)).Where(Function(f) f.IsEnabled).Select(Function(f) f.Id)

            For i = 0 To FolderListBox.Items.Count - 1
                FolderListBox.SetItemChecked(i, checkedFolders.Contains(DirectCast(FolderListBox.Items(i), UserFolder).Id))
            Next

            ResumeLayout()
        End If
    End Sub

    Private Sub SelectAll_Click(sender As Object, e As EventArgs) Handles SelectAllButton.Click
        SetCheckStateForAll(True)
    End Sub

    Private Sub SelectNone_Click(sender As Object, e As EventArgs) Handles SelectNoneButton.Click
        SetCheckStateForAll(False)
    End Sub

    ''' <summary>
    ''' Sets every item, then raises StateChanged once with the full list.
    ''' </summary>
    Private Sub SetCheckStateForAll(state As Boolean)
        SuspendLayout()

        For i = 0 To FolderListBox.Items.Count - 1
            FolderListBox.SetItemChecked(i, state)
        Next

        ResumeLayout(True)

        OnSelectedItemsChanged()
    End Sub

    Private Sub OnSelectedItemsChanged()
        RaiseEvent StateChanged(Me, New StateChangedEventArgs(NameOf(SsoConfig.UserFolders), Me.CurrentItems))
    End Sub

    Private Async Sub FolderListBox_ItemCheck(sender As Object, e As ItemCheckEventArgs)
        ' ItemCheck fires before the check state changes, so yielding lets CurrentItems read the
        ' new state.
        Await Task.Yield()

        OnSelectedItemsChanged()
    End Sub

End Class
End Namespace
