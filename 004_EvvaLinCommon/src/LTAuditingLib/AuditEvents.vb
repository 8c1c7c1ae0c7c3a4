Namespace LTAuditingLib
    ''' <summary>
    ''' Audit action ids (h_users.AuditAction) the console writes when a window or a data view is
    ''' opened; the same numbers the other callers of g_Audit.AuditAction pass (17, 182).
    ''' </summary>
    Public Enum AUDIT_EVENTS
        Control_Center_Window_Opened = 17
        Dataview_Opened = 182
    End Enum

    ''' <summary>
    ''' The part of the console an audit row refers to, stored as its ID (0: none).
    ''' </summary>
    Public Enum AUDIT_SECTIONS
        NONE = 0
    End Enum
End Namespace
