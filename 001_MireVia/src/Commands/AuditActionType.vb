''' <summary>
''' The audit action ids (h_users.AuditAction) that the commands log their work under:
''' ControlCenter (3) is a command carried out from the console ("... Command Accomplished").
''' </summary>
Public Enum AuditActionType
    ControlCenter = 3
End Enum
