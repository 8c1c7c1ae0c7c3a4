Namespace Classes.ClassUtility
    ''' <summary>
    ''' Audit action ids (h_users.AuditAction) of what the console's windows do: a change written
    ''' to the database, a window opened.
    ''' </summary>
    Public Enum EnumAuditType
        itGUI_Database = 16
        itGUI_Opened_Window = 17
    End Enum
End Namespace
