' Exposes one read-only text that a search engine can match against.
Namespace ComputerScreen.Interfaces
Public Interface ISearchEngineItem

#Region " Methods "
    ReadOnly Property SearchString As String

#End Region

End Interface
End Namespace
