' Stand-in for XPTable's combo box cell editor (XPTable.Editors.ComboBoxCellEditor): the program
' only declares one and handles its choice of item; cells are edited in the table's own grid.
Namespace XPTable.Editors
    Public Class ComboBoxCellEditor
        Public Event SelectedIndexChanged As EventHandler
    End Class
End Namespace
