''' <summary>
''' The audit actions of the project window.
''' </summary>
Partial Public Class frmProjects

    ''' <summary>
    ''' A project added or changed (audited as records added and edited are).
    ''' </summary>
    Private Enum ModuleActionType
        ADD = PermissionsManager.AuditEnums.Add
        MODIFY = PermissionsManager.AuditEnums.Edit
    End Enum

End Class
