''' <summary>
''' Audit action ids of h_users.AuditAction (levels in auditactions).
''' </summary>
Public Enum AuditActions
    ' A redirector or tunnel (a remote session) was run against an agent.
    RemoteControl = 7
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

''' <summary>
''' Audit action ids by what was changed: clients and groups (with their monitors), and tickets
''' (ActionTypes).
''' </summary>
Public NotInheritable Class AuditItems
    Private Sub New()
    End Sub

    ''' <summary>
    ''' A client or group, or a monitor of a group, was changed (the edit id, 15, as
    ''' PermissionsManager.AuditEnums.Edit).
    ''' </summary>
    Public Const Clients_and_Groups_Update As Integer = 15

    ''' <summary>
    ''' Ticket changes (audited as 6, as the ticket status changes are).
    ''' </summary>
    Public Enum ActionTypes
        TICKET_COMBINE = 6
    End Enum
End Class
