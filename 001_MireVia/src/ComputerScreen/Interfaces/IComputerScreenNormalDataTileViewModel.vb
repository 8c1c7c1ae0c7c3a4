' Extends the tile state view model for the normal view with QueryAppensions strings, an
' initial-load flag and a way to set a property by name from a DataTable.
Namespace ComputerScreen.Interfaces
    Public Interface IComputerScreenNormalDataTileViewModel
        Inherits IComputerScreenDataTileStateViewModel
#Region " Properties "
        ReadOnly Property QueryAppensions As IEnumerable(Of String)
        Property InitialLoad As Boolean
        Sub SetPropertyValueByName(PropertyName As String, DataTable As DataTable)
#End Region

    End Interface
End Namespace
