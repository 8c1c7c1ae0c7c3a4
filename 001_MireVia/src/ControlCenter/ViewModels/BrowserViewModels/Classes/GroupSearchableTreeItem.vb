' Defines a tree item for groups in a searchable browser tree, with its managed type fixed to
' Locations. Its icon follows whatever object is assigned to Tag. A Group or GroupPartial turns
' the icon on and selects an icon value. Any other tag turns the icon off but keeps the previous
' icon value.
Imports EvvaLin.Interfaces
Imports EvvaLin.Models
Imports IxbeDor
Imports IxbeDor.Controls.SearchableTree.Classes
Imports IxbeDor.Interfaces

Namespace ControlCenter.ViewModels.BrowserViewModels.Classes
Public Class GroupSearchableTreeItem
    Inherits ManagedTreeItem

    Private _hasIcon As Boolean
    Private _iconValue As Integer

    Protected Overrides ReadOnly Property HasIcon As Boolean
        Get
            return _hasIcon
        End Get
    End Property

    Protected Overrides ReadOnly Property IconProviderGuid As Guid
        Get
            'You can Use the icon provider guid to use a different icon that the default TreeIconGuid (Browser)
            Return MyBase.IconProviderGuid
        End Get
    End Property

    Protected Overrides ReadOnly Property IconValue As Integer
        Get
            Return _iconValue
        End Get
    End Property


    Public Overrides Property Tag As Object
        Get
            Return MyBase.Tag
        End Get
        Set
            MyBase.Tag = Value
            If TypeOf Value Is Group OrElse TypeOf Value Is GroupPartial Then

                ' The icon is 303 when the item is not selectable, 302 when a Group has
                ' ComputersAutoJoinSearch set, and 301 otherwise. A GroupPartial never gets 302,
                ' because this cast gives Nothing for it.
                Dim group = TryCast(Me.Tag, Group)

                'We can set the HasIcon here
                _hasIcon = True

                'You can specifically set the IconValue for the TreeIconGuid (Browser)
                If Not IsSelectable Then _iconValue = 303 Else If group?.ComputersAutoJoinSearch IsNot Nothing Then _iconValue = 302 Else _iconValue = 301
            Else
                _hasIcon = False
            End If
            ' HasIcon is raised after every assignment, even when it is unchanged. IconValue gets
            ' no notification of its own here.
            NotifyPropertyChanged(NameOf(HasIcon))

        End Set
    End Property

    Public Sub New(header As String, key As Integer, Optional isEnabled As Boolean = True,
                   Optional isEditable As Boolean = False, Optional command As IPermissionCommand = Nothing,
                   Optional doubleClickCommand As IPermissionCommand = Nothing, Optional showKey As Boolean = False, Optional isSelectable As Boolean = True)
        ' The Tag setter reads IsSelectable, so the icon choice depends on the selectability in
        ' effect when Tag is assigned.
        MyBase.New(header, key, ManagedType.Locations, isEnabled, isEditable, command, doubleClickCommand, showKey, isSelectable)
    End Sub
End Class
End Namespace
