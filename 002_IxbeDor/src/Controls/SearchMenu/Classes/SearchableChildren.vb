Imports System.Runtime.CompilerServices
Imports IxbeDor.Interfaces
Imports IxbeDor.Controls.SearchMenu.Interfaces

Namespace Controls.SearchMenu.Classes
    ''' <summary>
    ''' Children.Add(item, silent) on a family's children: a bindable list is told whether to
    ''' notify, a plain list (which notifies nobody) just takes the item.
    ''' </summary>
    Public Module SearchableChildren
        <Extension>
        Public Sub Add(children As IList(Of ISearchable), item As ISearchable, silent As Boolean)
            Dim bindable = TryCast(children, IBindableCollection(Of ISearchable))
            If bindable IsNot Nothing Then
                bindable.Add(item, silent)
            Else
                children.Add(item)
            End If
        End Sub
    End Module
End Namespace
