Namespace Commands.Dataview
Partial Public Class DeleteDataviewCommand

    ''' <summary>
    ''' The dataviews below this id (1 to 499) ship with the system and cannot be deleted; the
    ''' console's own delete keeps the same bound (DataViewID > 499).
    ''' </summary>
    Private Const MAX_SYSTEM_DATAVIEW_ID As Integer = 500

End Class
End Namespace
