Namespace Controls.SearchMenu.Interfaces
    ''' <summary>
    ''' A search menu entry that is always listed, whatever the search text.
    ''' </summary>
    Public Interface ISearchableStatic
        Inherits ISearchable
    End Interface
End Namespace
