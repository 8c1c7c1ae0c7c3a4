' A searchable group that holds child searchables and carries its own filter term, expansion state
' and child-limit settings.
Imports System.Collections.Generic

Namespace Controls.SearchMenu.Interfaces
    Public Interface ISearchableFamily
        Inherits ISearchable
        ReadOnly Property Children() As IList(Of ISearchable)
        ReadOnly Property ChildrenCount() As Integer
        Property Limited() As Boolean
        Property LimitCount() As Integer
        Property FilterTerm() As String
        Property Expanded() As Boolean
    End Interface
End Namespace
