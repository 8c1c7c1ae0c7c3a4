''' <summary>
''' Audit action ids of h_users.AuditAction (levels in auditactions).
''' </summary>
Public Enum AuditActions
    Delete = 16
    OpenWindow = 17
    EnableSso = 197
    DisableSso = 198
    EnableFolders = 199
    DisableFolders = 200
    EnableUsers = 201
    DisableUsers = 202
    SetMaintenance = 203
    ClearMaintenance = 204
    SetPatchName = 205
    AddAppWhiteListing = 206
    AddAppBlackListing = 207
    EventBlacklist = 208
    AddLicense = 209
    UpdatedLicense = 210
    AddAgent = 211
End Enum

''' <summary>
''' Audit action ids that the windows hand to g_Audit.AuditAction for record changes.
''' </summary>
Public Enum AuditActionTypes
    RecordDeleted = AuditActions.Delete
End Enum

''' <summary>
''' SNMP protocol versions of a probe's SNMP access (SnmpAccess.SnmpVersion).
''' </summary>
Public Enum SnmpVersion
    V1 = 1
    V2 = 2
    V3 = 3
End Enum
