Namespace Access.ViewModels
    ''' <summary>
    ''' Counts over the rows a list source's criteria selects; the list sources' own summaries
    ''' (tickets, commands, scripts) add their counts by state.
    ''' </summary>
    Public Class ViewModelSummaryInformation
        Public Property RowCount As Integer
    End Class

    ''' <summary>
    ''' One row of a computer's event log (eventlogs). Md5Key identifies the row, which has no id.
    ''' </summary>
    Public Class EventLogViewModel
        Public Property Md5Key As String
        Public Property ComputerId As Integer
        Public Property BlackListId As Integer
        Public Property EventId As Integer
        Public Property EventType As Integer
        Public Property LogName As String
        Public Property Message As String
        Public Property EventSource As String
        Public Property TimeGen As DateTime?
        Public Property LastDate As DateTime?

        ''' <summary>
        ''' The name of EventType (Error, Information, Warning), which the log screens filter on.
        ''' </summary>
        Public ReadOnly Property EventTypeText As String
            Get
                Dim name As String = [Enum].GetName(GetType(EvvaLinCommon.ManagedEnums.EventLogType), EventType)
                Return If(name, EventType.ToString())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' One ticket row (tickets) with its client, status, priority and owner names.
    ''' </summary>
    Public Class TicketExtendedViewModel
        Public Property TicketId As Integer
        Public Property ComputerId As Integer
        Public Property ClientId As Integer
        Public Property ClientName As String
        Public Property LocationId As Integer
        Public Property Subject As String
        Public Property TicketStatusId As Integer
        Public Property TicketStatus As String
        Public Property TicketPriorityId As Integer
        Public Property TicketPriority As String
        Public Property TicketOwnerId As Integer
        Public Property TicketOwner As String
        Public Property TicketLevel As Integer
        Public Property TicketEmail As String
        Public Property ExternalId As Integer
        Public Property StartedDate As DateTimeOffset
        Public Property UpdateDate As DateTimeOffset
        Public Property TicketDueDate As DateTimeOffset?
    End Class

    ''' <summary>
    ''' Ticket counts by status: New (1), opened (Open 2, Stalled 3) and closed (Resolved 4).
    ''' </summary>
    Public Class TicketsSummaryInformation
        Inherits ViewModelSummaryInformation

        Public Property NewCount As Integer
        Public Property OpenedCount As Integer
        Public Property ClosedCount As Integer
    End Class

    ''' <summary>
    ''' Where a script of a computer stands: scheduled (scheduledscripts), queued to run
    ''' (pendingscripts) or running (runningscripts).
    ''' </summary>
    Public Enum ScriptStates
        Scheduled = 0
        Queued = 1
        Running = 2
    End Enum

    ''' <summary>
    ''' One script of a computer; RelevantIdentifier is the row id in the table of its state.
    ''' </summary>
    Public Class ScriptStateViewModel
        Public Property ScriptState As ScriptStates
        Public Property RelevantIdentifier As Integer
        Public Property ComputerId As Integer
        Public Property ScriptId As Integer
        Public Property ScriptName As String
        Public Property Parameters As String
        Public Property NextRun As DateTime?
        Public Property SupportText As String

        Public ReadOnly Property ScriptStateText As String
            Get
                Return ScriptState.ToString()
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A two-integer key (for scripts: state, row id).
    ''' </summary>
    Public Class KeyHolderViewModel
        Public Property IntA As Integer
        Public Property IntB As Integer
    End Class
End Namespace

Namespace Access.Interfaces
    ''' <summary>
    ''' One command sent to a computer (commands).
    ''' </summary>
    Public Class CommandViewModel
        Public Property CommandId As Integer
        Public Property ComputerId As Integer
        Public Property RemoteCommandId As Integer
        Public Property StatusId As Integer
        Public Property Output As String
        Public Property Parameters As String
        Public Property DateUpdated As DateTime
    End Class

    ''' <summary>
    ''' Command counts: failed (status 4 or -1) and still waiting or running (status 0 to 2).
    ''' </summary>
    Public Class CommandsSummaryInformation
        Inherits Global.EvvaLin.Data.Access.ViewModels.ViewModelSummaryInformation

        Public Property FailedCount As Integer
        Public Property RunningCount As Integer
    End Class

    ''' <summary>
    ''' Script counts of a computer: running now, and failed (script history rows of status 1,
    ''' which the script history screens show as Failed).
    ''' </summary>
    Public Class ScriptsSummaryInformation
        Inherits Global.EvvaLin.Data.Access.ViewModels.ViewModelSummaryInformation

        Public Property FailedCount As Integer
        Public Property RunningCount As Integer
    End Class
End Namespace

Namespace Access.Default
    ''' <summary>
    ''' A computer's event counts by log name: errors and warnings.
    ''' </summary>
    Public Class EventLogsSummaryViewModel
        Public Property ErrorCounts As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        Public Property WarningCounts As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
    End Class
End Namespace
