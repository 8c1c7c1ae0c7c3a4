Namespace ControlCenter.ViewModels.Dataviews
Partial Public Class CustomCommandGridControlViewModel
    ' The localization section and keys of the grid's Add and Delete buttons.
    Private Const SECTION_TEXT_GLOBAL As String = "Global"
    Private Const BUTTON_ADD As String = "Add"
    Private Const BUTTON_DELETE As String = "Delete"
End Class
End Namespace
