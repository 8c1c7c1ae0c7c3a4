''' <summary>
''' Audit actions of the session (auditactions.ActionID) written at sign-in and sign-out.
''' </summary>
Public Enum LogType
    LOGIN_LOGOUT = 1
    LOGOUT = 2
End Enum
