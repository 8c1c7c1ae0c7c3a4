Namespace EvvaLinCommon
    ''' <summary>
    ''' Icons of the grid header buttons, by the icon value the combo buttons take (with no icon
    ''' provider): the values the sibling grids (the HUD grid) pass for their Add and Delete buttons.
    ''' </summary>
    Public Enum FontAwesome
        Add = 0
        TrashO = 19
    End Enum
End Namespace
