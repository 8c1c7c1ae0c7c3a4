' Common base for searchable items: display text, an untyped glyph and visibility.
Namespace Controls.SearchMenu.Interfaces
    Public Interface ISearchable
        ReadOnly Property DisplayText() As String
        ReadOnly Property Glyph() As Object
        Property Visible() As Boolean
    End Interface
End Namespace
