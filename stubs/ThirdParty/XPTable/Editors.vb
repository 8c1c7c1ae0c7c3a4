' Stand-in for XPTable's combo box cell editor (XPTable.Editors.ComboBoxCellEditor): the program
' only declares one; cells are edited in the table's own grid.
Namespace XPTable.Editors
    Public Class ComboBoxCellEditor
    End Class
End Namespace
