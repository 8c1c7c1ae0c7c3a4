' Client/group tab control whose extra header content is an in-app help view model. When help is
' requested, the help model walks from this control's selected tab into a tree presenter, then
' into an inner tab control and its selected grid. It picks a help address by the grid's Guid and
' the tab's selection mode. TaggedGridControlTabItem supplies that mode.
Imports System.ComponentModel
Imports IxbeDor.Controls.TreePresenter.Interfaces
Imports IxbeDor.Controls.TabControl.Classes
Imports IxbeDor.Controls.TabControl.Interfaces
Imports IxbeDor.Controls.GridControl.Interfaces
Imports MireVia.ControlCenter.Controls.InAppDoc

Namespace ControlCenter.ViewModels.TabControls
    Public Class ClientGroupTabControlViewModel
        Inherits TabControlViewModel

        Private _helpViewModel As INotifyPropertyChanged

        Public Sub New()
            MyBase.New(Nothing, Nothing)
            ' Registers the InAppDoc view for HelpViewModel so the view finder can resolve the
            ' help content; this runs on each construction.
            ViewFinder.Register(Of Controls.InAppDoc.InAppDoc)(GetType(HelpViewModel))
        End Sub

        Protected Overrides ReadOnly Property ExtraHeaderContent As INotifyPropertyChanged
            Get
                ' Created lazily on first access and reused afterwards, so every later read
                ' returns the same help model.
                If _helpViewModel Is Nothing Then _helpViewModel = New HelpViewModel(Me)
                Return _helpViewModel
            End Get
        End Property

        Private Class HelpViewModel
            Inherits InAppDocViewModel

            Private ReadOnly _parent As ClientGroupTabControlViewModel
            ''' <summary>
            ''' Two-level table: grid control Guid, then selection mode, then help address. Each of
            ''' the four grids has an entry for both modes. A Guid or mode missing from this table
            ''' makes the lookup throw KeyNotFoundException.
            ''' </summary>
            Private Shared ReadOnly _urlLookup As Dictionary(Of Guid, Dictionary(Of TaggedGridControlTabItem.SelectionMode, String)) = New Dictionary(Of Guid, Dictionary(Of TaggedGridControlTabItem.SelectionMode, String)) From {
                {IxbeDor.Classes.Constants.ComputerGridControlGuid, New Dictionary(Of TaggedGridControlTabItem.SelectionMode, String) From {
                    {TaggedGridControlTabItem.SelectionMode.ClientsLocations, "https://help.example/?cid=CC_COMPUTERS&psa=1"},
                    {TaggedGridControlTabItem.SelectionMode.Groups, "https://help.example/?cid=CC_Groups_Computers&psa=1"}}
                },
                {IxbeDor.Classes.Constants.NetworkDeviceGridControlGuid, New Dictionary(Of TaggedGridControlTabItem.SelectionMode, String) From {
                    {TaggedGridControlTabItem.SelectionMode.ClientsLocations, "https://help.example/?cid=CC_Network_Devices&psa=1"},
                    {TaggedGridControlTabItem.SelectionMode.Groups, "https://help.example/?cid=CC_Groups_NetworkDevices&psa=1"}}
                },
                {IxbeDor.Classes.Constants.RetiredAssetGridControlGuid, New Dictionary(Of TaggedGridControlTabItem.SelectionMode, String) From {
                    {TaggedGridControlTabItem.SelectionMode.ClientsLocations, "https://help.example/?cid=CC_Retired_Assets&psa=1"},
                    {TaggedGridControlTabItem.SelectionMode.Groups, ""}}
                },
                {IxbeDor.Classes.Constants.ContactGridControlGuid, New Dictionary(Of TaggedGridControlTabItem.SelectionMode, String) From {
                    {TaggedGridControlTabItem.SelectionMode.ClientsLocations, "https://help.example/?cid=CC_Contacts&psa=1"},
                    {TaggedGridControlTabItem.SelectionMode.Groups, "https://help.example/?cid=CC_Groups_Contacts&psa=1"}}
                }
            }


            Public Sub New(parent As ClientGroupTabControlViewModel)
                _parent = parent
            End Sub

            Protected Overrides Function GetUrl() As String
                ' Requires the outer selected tab's content to be a tree presenter whose Content
                ' is a tab control. Any other shape throws InvalidCastException, and a Nothing
                ' selection throws NullReferenceException.
                Dim tabControlViewModel = DirectCast(DirectCast(_parent.SelectedItem.Content, ITreePresenterViewModel).Content, ITabControlViewModel)
                ' The inner tab's content is cast before the tab type is checked, so it must be a
                ' grid control view model even when no address is returned.
                Dim gridControlViewModel = DirectCast(tabControlViewModel.SelectedItem.Content, IGridControlViewModel)
                Dim tab = TryCast(tabControlViewModel.SelectedItem, TaggedGridControlTabItem)
                ' Plain tabs yield Nothing. For a tagged tab, for example the computer grid in
                ' Groups mode, the address is read from the Groups entry of the computer grid row.
                Return If(tab Is Nothing, Nothing, _urlLookup(gridControlViewModel.Guid)(tab.Mode))
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Grid tab that records whether it lists clients/locations or groups, for the help lookup to
    ''' use.
    ''' </summary>
    Public Class TaggedGridControlTabItem
        Inherits GridControlTabItem

        Public Sub New(header As String, content As IVolatileGridControlViewModel)
            MyBase.New(header, content)
        End Sub

        ''' <summary>
        ''' New tabs default to ClientsLocations unless a caller sets Mode.
        ''' </summary>
        Public Property Mode As SelectionMode = SelectionMode.ClientsLocations

        Public Enum SelectionMode
            ClientsLocations = 0
            Groups = 1
        End Enum
    End Class
End Namespace
