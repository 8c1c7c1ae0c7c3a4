' A searchable leaf item with keywords, an untyped tag and an action that takes an Object.
Imports System
Imports System.Collections.Generic

Namespace Controls.SearchMenu.Interfaces
    Public Interface ISearchableResult
        Inherits ISearchable
        ReadOnly Property Keywords() As IList(Of String)
        ReadOnly Property Execute() As Action(Of Object)
        ReadOnly Property Tag() As Object
    End Interface
End Namespace
