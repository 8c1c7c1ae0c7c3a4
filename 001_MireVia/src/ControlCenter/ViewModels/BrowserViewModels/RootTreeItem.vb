' A managed tree node for the top of a tree that returns the header passed to its constructor and
' always reports that its key is hidden.
Imports EvvaLin.Interfaces
Imports IxbeDor.Controls.SearchableTree.Classes
Imports IxbeDor.Interfaces

Namespace ControlCenter.ViewModels.BrowserViewModels
Public Class RootTreeItem
    Inherits ManagedTreeItem

    Private _header As String

    Sub New(ByVal header As String, ByVal type As ManagedType)
        MyBase.New(header, 0, type, True, False, Nothing, Nothing, False, True)
        _header = header
    End Sub

    Public Overrides ReadOnly Property Header As String
        Get
            Return _header
        End Get
    End Property

    ''' <summary>
    ''' Assignments to ShowKey are ignored, so the getter always returns False.
    ''' </summary>
    Public Overrides Property ShowKey As Boolean
        Get
            Return False
        End Get
        Set(value As Boolean)
        End Set
    End Property
End Class
End Namespace
