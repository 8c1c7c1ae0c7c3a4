Imports IxbeDor.Controls.SearchMenu.Interfaces

Namespace ComputerScreen.Interfaces
    ''' <summary>
    ''' A tile state that offers search menu entries of its own (e.g. the hardware tile's sections),
    ''' filled when its data loads.
    ''' </summary>
    Public Interface IExtendSearchables
        ReadOnly Property ExtendedSearchResults As List(Of ISearchableResult)
    End Interface
End Namespace
