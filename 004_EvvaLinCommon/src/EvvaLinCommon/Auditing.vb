Namespace EvvaLinCommon
    ' Audit action ids, as written to h_users.AuditAction by clsAuditing. 16 (delete) and 17
    ' (window opened) are the ids MireVia.AuditActions gives them; the rest keep below 197, where
    ' MireVia.AuditActions goes on.

    Public NotInheritable Class AuditManager
        Private Sub New()
        End Sub

        Public Enum AuditsAction
            FormOpen = 17
        End Enum

        ''' <summary>
        ''' The kind of object a rename or change was made to.
        ''' </summary>
        Public Enum AuditType
            Client = 30
            Location = 31
            Group = 32
            Application = 33
            EmailTemplates = 34
            Schedules = 35
            Sensor = 36
            Monitor = 37
        End Enum
    End Class

    Public NotInheritable Class AuditAction
        Private Sub New()
        End Sub

        Public Enum ActionType
            Added = 14
            Edited = 15
            Deleted = 16
        End Enum

        Public Const TicketAssigned As Integer = 20
        Public Const TicketComment As Integer = 21
        Public Const ProductKeyDeleted As Integer = 23
        Public Const LicenseMgmtDeleted As Integer = 24
    End Class

    Public NotInheritable Class AuditRecord
        Private Sub New()
        End Sub

        Public Enum AuditItem
            Product = 14
            EditProductKey = 15
        End Enum
    End Class

    Public NotInheritable Class AuditConst
        Private Sub New()
        End Sub

        Public Enum _Action
            Add = 14
            Edit = 15
        End Enum
    End Class

    Public NotInheritable Class Auditing
        Private Sub New()
        End Sub

        Public Enum Actions
            Added = 14
            Modified = 15
        End Enum
    End Class
End Namespace

Namespace EvvaLin.Classes
    Public NotInheritable Class AuditManager
        Private Sub New()
        End Sub

        Public Enum AuditObjects
            Location_Delete = 16
        End Enum
    End Class
End Namespace

Namespace EvvaLin.Security
    Public Enum AuditTables
        AuditTickets = 22
    End Enum

    ''' <summary>
    ''' Kinds of ticket items (ticketdata.DataType, the ids of ticketdatatypes): 1 the request, 2 a
    ''' reply, 4 an assignment to a user (Forward), 5 a take (Assignment), 6 the finish.
    ''' </summary>
    Public Enum TicketItemTypes
        Response = 2
        Comment = 3
        Forward = 4
        Assignment = 5
        Finished = 6
        Appointment = 7
        WorkItem = 9
        EquipTake = 12
        EquipReturn = 13
        PartsOrder = 15
        Quote = 17
    End Enum
End Namespace

Namespace LTServiceBase
    Public Enum LTAuditType
        eAlertTemplate = 38
    End Enum

    ''' <summary>
    ''' Levels of an alert raised by the service.
    ''' </summary>
    Public Enum LTAlertLevels
        Informational = 1
        Warning = 2
        [Error] = 3
        CriticalError = 4
        Critical = 5
    End Enum
End Namespace

Namespace EvvaLin.Extensions
    ''' <summary>
    ''' Editors of a column filter.
    ''' </summary>
    Public Enum FilterTypes
        ListSelectableCombo = 0
        Numeric = 1
        DateTime = 2
        ImageSelect = 3
    End Enum
End Namespace

Namespace EvvaLin.Controls
    ''' <summary>
    ''' How a breakpoint of the script debugger overrides a step's result.
    ''' </summary>
    Public Enum ENUM_DEBUG_SETTING
        TYPE_NO_OVERRIDE = 0
        TYPE_OVERRIDE_SUCCESS = 1
        TYPE_OVERRIDE_FAILURE = 2
    End Enum
End Namespace

Namespace LTServiceCommon
    ''' <summary>
    ''' Audit action ids of the script debugger and the report runs (kept below 197, see above).
    ''' </summary>
    Public Enum AuditTypes
        ScriptDebugger = 111
    End Enum

    Public NotInheritable Class ConnectWiseConstants
        Private Sub New()
        End Sub

        Public Enum AuditAction
            ReportRun = 112
        End Enum
    End Class
End Namespace

''' <summary>
''' Audit action id of changes to maintenance windows and their frames.
''' </summary>
Public Enum LTAuditAreas
    MaintenanceWindow = 110
End Enum
