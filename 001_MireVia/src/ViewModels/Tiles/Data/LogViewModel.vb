' Declares an empty, non-inheritable class that holds no data and defines no members.
Namespace ViewModels.Tiles.Data
    Public NotInheritable Class LogViewModel
    End Class
End Namespace
