' Empty marker attribute; only its presence on a member can carry meaning.
Namespace ComputerScreen.Attributes
    Public Class DataTileBackingFieldAttribute
        Inherits Attribute
    End Class
End Namespace
