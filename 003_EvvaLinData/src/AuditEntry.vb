''' <summary>
''' An entry of the audit (h_users), by the action it records.
''' </summary>
Public NotInheritable Class AuditEntry
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Audit action ids, as MireVia's AuditActions numbers them.
    ''' </summary>
    Public Enum ActionType
        ''' <summary>A record was deleted (kept with the SQL that restores it): 16, AuditActions.Delete.</summary>
        DELETED_SCHEDULE = 16
    End Enum
End Class
