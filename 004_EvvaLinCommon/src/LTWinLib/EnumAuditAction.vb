Namespace LTWinLib
    ''' <summary>
    ''' Audit action ids the console writes (auditactions), as MireVia's AuditActions numbers them.
    ''' </summary>
    Public Enum EnumAuditAction
        OpenWindow = 17
    End Enum
End Namespace
