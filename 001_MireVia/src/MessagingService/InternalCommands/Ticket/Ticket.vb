' Defines ticket command messages in two families. Messages that derive directly from
' TicketInternalCommandMessageBase carry a TicketId, and CreateMessage and CombineMessage add
' their own fields. The legacy messages derive from LegacyTicketInternalCommandMessageBase, which
' adds a full snapshot of the ticket: its computer, client, location, status, priority, owner,
' dates and ages. Each legacy subclass forwards its twenty constructor arguments unchanged to that
' base and returns its own fixed InternalCommandId. All constructors in the file reach
' InternalCommandMessage with Nothing as the tags argument.
Imports MireVia.MessagingService.InternalCommands
Imports EvvaLinCommon.ManagedEnums

Namespace MessagingService.InternalCommands.Ticket

    ''' <summary>
    ''' Abstract, so it is built only through the legacy subclasses below. It derives from
    ''' TicketInternalCommandMessageBase, which is declared further down; VB does not require a base
    ''' to be declared first.
    ''' </summary>
    Public MustInherit Class LegacyTicketInternalCommandMessageBase
        Inherits TicketInternalCommandMessageBase

        Public Property ComputerId As Integer
        Public Property ComputerName As String
        Public Property ClientId As Integer
        Public Property ClientName As String
        Public Property LocationId As Integer
        Public Property LocationName As String
        Public Property Subject As String
        ''' <summary>
        ''' Status and Priority hold text, while StatusId and PriorityId hold the numbers. The
        ''' constructor sets each member of a pair independently, so nothing keeps the two
        ''' consistent.
        ''' </summary>
        Public Property StatusId As Integer
        Public Property [Status] As String
        Public Property PriorityId As Integer
        Public Property Priority As String
        Public Property Owner As String
        Public Property Email As String
        Public Property StartDate As DateTime
        ''' <summary>
        ''' DueDate is nullable here, so a ticket without a due date holds Nothing. This differs
        ''' from CreateMessage.DueDate, which is a plain DateTime and cannot be Nothing.
        ''' </summary>
        Public Property DueDate As DateTime?
        Public Property Updated As DateTime
        ''' <summary>
        ''' AgeInDays and AgeInHours are stored as given and are not computed from StartDate, so
        ''' callers must supply values that agree with it.
        ''' </summary>
        Public Property AgeInDays As Integer
        Public Property AgeInHours As Integer
        Public Property UserId As Integer

        ''' <summary>
        ''' Copies each argument into its matching property; updatedDate is the only parameter whose
        ''' name differs from its property, Updated. The ticket id goes to the base constructor,
        ''' which stores it in TicketId.
        ''' </summary>
        Public Sub New(
            ticketId As Integer,
            computerId As Integer,
            computerName As String,
            clientId As Integer,
            clientName As String,
            locationId As Integer,
            locationName As String,
            subject As String,
            statusId As Integer,
            status As String,
            priorityId As Integer,
            priority As String,
            owner As String,
            email As String,
            startDate As DateTime,
            dueDate As DateTime?,
            updatedDate As DateTime,
            ageInDays As Integer,
            ageInHours As Integer,
            userId As Integer)

            MyBase.New(ticketId)

            Me.ComputerId = computerId
            Me.ComputerName = computerName
            Me.ClientId = clientId
            Me.ClientName = clientName
            Me.LocationId = locationId
            Me.LocationName = locationName
            Me.Subject = subject
            Me.StatusId = statusId
            Me.Status = status
            Me.PriorityId = priorityId
            Me.Priority = priority
            Me.Owner = owner
            Me.Email = email
            Me.StartDate = startDate
            Me.DueDate = dueDate
            Me.Updated = updatedDate
            Me.AgeInDays = ageInDays
            Me.AgeInHours = ageInHours
            Me.UserId = userId
        End Sub
    End Class

    ''' <summary>
    ''' Root of all ticket messages; it keeps only TicketId. The parameterless constructor leaves
    ''' TicketId at 0, which is what CreateMessage gets. The other constructor serves every message
    ''' that names an existing ticket.
    ''' </summary>
    Public MustInherit Class TicketInternalCommandMessageBase
        Inherits InternalCommandMessage

        Public Sub New()
            MyBase.New(Nothing)
        End Sub

        Public Sub New(TicketId As Integer)
            MyBase.New(Nothing)

            Me.TicketId = TicketId
        End Sub

        Public Property TicketId As Integer

    End Class

    Public Class CreateMessage
        Inherits TicketInternalCommandMessageBase

        ''' <summary>
        ''' The empty body still calls the parameterless base constructor implicitly, so TicketId is
        ''' 0. Every field below must be assigned through its setter after construction.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As InternalCommandIDs
            Get
                Return 25
            End Get
        End Property

        ''' <summary>
        ''' No constructor sets these fields. Unset Integer fields read 0, and unset DateTime fields
        ''' read DateTime.MinValue.
        ''' </summary>
        Public Property ClientId As Integer
        Public Property LocationId As Integer
        Public Property ComputerId As Integer
        Public Property ProjectId As Integer
        ''' <summary>
        ''' Status and Priority here are Integer codes, unlike the String Status and Priority on the
        ''' legacy base.
        ''' </summary>
        Public Property Status As Integer
        Public Property Subject As String
        Public Property Time As Integer
        Public Property Priority As Integer
        Public Property UserId As Integer
        Public Property DueDate As DateTime
        Public Property StartedDate As DateTime
        Public Property ContactDate As DateTime
        Public Property UpdateDate As DateTime
        Public Property RequesterEmail As String
        Public Property CCEmail As String
        Public Property Level As Integer
        Public Property Category As Integer
        Public Property ExternalId As Integer
        Public Property MonitorId As Integer
        ''' <summary>
        ''' GroupdId keeps the spelling it is declared with, so any code that refers to it must use
        ''' that spelling.
        ''' </summary>
        Public Property GroupdId As Integer
        Public Property MobileDeviceId As Integer
        Public Property DeviceId As Integer

    End Class

    ''' <summary>
    ''' DeleteMessage is also declared in the Monitor and RemoteCommand namespaces, so code that
    ''' imports more than one of them must qualify the name.
    ''' </summary>
    Public Class DeleteMessage
        Inherits TicketInternalCommandMessageBase

        Public Sub New(ticketId As Integer)
            MyBase.New(ticketId)

        End Sub

        Public Overrides ReadOnly Property InternalCommandId As InternalCommandIDs
            Get
                Return 26
            End Get
        End Property
    End Class

    ''' <summary>
    ''' ElevateMessage, DeleteMessage and FinishMessage have the same shape: each carries only a
    ''' ticket id and differs only in the id it returns.
    ''' </summary>
    Public Class ElevateMessage
        Inherits TicketInternalCommandMessageBase

        Public Sub New(ticketId As Integer)
            MyBase.New(ticketId)

        End Sub

        Public Overrides ReadOnly Property InternalCommandId As InternalCommandIDs
            Get
                Return 27
            End Get
        End Property
    End Class

    Public Class FinishMessage
        Inherits TicketInternalCommandMessageBase

        Public Sub New(ticketId As Integer)
            MyBase.New(ticketId)

        End Sub

        Public Overrides ReadOnly Property InternalCommandId As InternalCommandIDs
            Get
                Return 28
            End Get
        End Property
    End Class

    Public Class CombineMessage
        Inherits TicketInternalCommandMessageBase

        ''' <summary>
        ''' ParentTicketId is stored as the base TicketId. ChildTicketIds keeps the very list
        ''' reference passed in, so later changes to the caller's list show through this message. A
        ''' Nothing list is stored as is.
        ''' </summary>
        Public Sub New(ParentTicketId As Integer, ChildTicketIds As IList(Of Integer))
            MyBase.New(ParentTicketId)
            Me.ChildTicketIds = ChildTicketIds
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As InternalCommandIDs
            Get
                Return 30
            End Get
        End Property
        Public Property ChildTicketIds As IList(Of Integer)
    End Class

    ''' <summary>
    ''' Differs from the other legacy messages only in its InternalCommandId.
    ''' </summary>
    Public Class LegacyActiveTimeSlipMessage
        Inherits LegacyTicketInternalCommandMessageBase

        ''' <summary>
        ''' The id is a constant, so every instance of this class reports the same value whatever
        ''' its fields hold.
        ''' </summary>
        Public Overrides ReadOnly Property InternalCommandId As InternalCommandIDs
            Get
                Return 42
            End Get
        End Property

        Public Sub New(
            ticketId As Integer,
            computerId As Integer,
            computerName As String,
            clientId As Integer,
            clientName As String,
            locationId As Integer,
            locationName As String,
            subject As String,
            statusId As Integer,
            status As String,
            priorityId As Integer,
            priority As String,
            owner As String,
            email As String,
            startDate As DateTime,
            dueDate As DateTime?,
            updatedDate As DateTime,
            ageInDays As Integer,
            ageInHours As Integer,
            userId As Integer)

            ' Arguments are passed by position in the base constructor's order. Many neighbouring
            ' parameters share a type, Integer or String, so a swap such as clientName for
            ' locationName would still compile.
            MyBase.New(
                ticketId,
                computerId,
                computerName,
                clientId,
                clientName,
                locationId,
                locationName,
                subject,
                statusId,
                [status],
                priorityId,
                priority,
                owner,
                email,
                startDate,
                dueDate,
                updatedDate,
                ageInDays,
                ageInHours,
                userId)
        End Sub
    End Class

    ''' <summary>
    ''' Adds no fields of its own; its constructor only passes its arguments through.
    ''' </summary>
    Public Class LegacyAssignMessage
        Inherits LegacyTicketInternalCommandMessageBase

        Public Overrides ReadOnly Property InternalCommandId As InternalCommandIDs
            Get
                Return 44
            End Get
        End Property

        Public Sub New(
           ticketId As Integer,
           computerId As Integer,
           computerName As String,
           clientId As Integer,
           clientName As String,
           locationId As Integer,
           locationName As String,
           subject As String,
           statusId As Integer,
           status As String,
           priorityId As Integer,
           priority As String,
           owner As String,
           email As String,
           startDate As DateTime,
           dueDate As DateTime?,
           updatedDate As DateTime,
           ageInDays As Integer,
           ageInHours As Integer,
           userId As Integer)

            ' Uses the same positional forwarding as LegacyActiveTimeSlipMessage. If the base
            ' signature changes, this order must change with it.
            MyBase.New(
                ticketId,
                computerId,
                computerName,
                clientId,
                clientName,
                locationId,
                locationName,
                subject,
                statusId,
                [status],
                priorityId,
                priority,
                owner,
                email,
                startDate,
                dueDate,
                updatedDate,
                ageInDays,
                ageInHours,
                userId)
        End Sub
    End Class

    ''' <summary>
    ''' Unlike CombineMessage, this carries no list of child tickets, only the single ticket
    ''' snapshot.
    ''' </summary>
    Public Class LegacyCombineMessage
        Inherits LegacyTicketInternalCommandMessageBase

        Public Overrides ReadOnly Property InternalCommandId As InternalCommandIDs
            Get
                Return 45
            End Get
        End Property


        Public Sub New(
           ticketId As Integer,
           computerId As Integer,
           computerName As String,
           clientId As Integer,
           clientName As String,
           locationId As Integer,
           locationName As String,
           subject As String,
           statusId As Integer,
           status As String,
           priorityId As Integer,
           priority As String,
           owner As String,
           email As String,
           startDate As DateTime,
           dueDate As DateTime?,
           updatedDate As DateTime,
           ageInDays As Integer,
           ageInHours As Integer,
           userId As Integer)

            MyBase.New(
                ticketId,
                computerId,
                computerName,
                clientId,
                clientName,
                locationId,
                locationName,
                subject,
                statusId,
                [status],
                priorityId,
                priority,
                owner,
                email,
                startDate,
                dueDate,
                updatedDate,
                ageInDays,
                ageInHours,
                userId)
        End Sub
    End Class

    ''' <summary>
    ''' Built from the same twenty-argument snapshot as the other legacy messages; only its
    ''' InternalCommandId sets it apart.
    ''' </summary>
    Public Class LegacyCommentMessage
        Inherits LegacyTicketInternalCommandMessageBase

        Public Overrides ReadOnly Property InternalCommandId As InternalCommandIDs
            Get
                Return 35
            End Get
        End Property


        Public Sub New(
           ticketId As Integer,
           computerId As Integer,
           computerName As String,
           clientId As Integer,
           clientName As String,
           locationId As Integer,
           locationName As String,
           subject As String,
           statusId As Integer,
           status As String,
           priorityId As Integer,
           priority As String,
           owner As String,
           email As String,
           startDate As DateTime,
           dueDate As DateTime?,
           updatedDate As DateTime,
           ageInDays As Integer,
           ageInHours As Integer,
           userId As Integer)

            MyBase.New(
                ticketId,
                computerId,
                computerName,
                clientId,
                clientName,
                locationId,
                locationName,
                subject,
                statusId,
                [status],
                priorityId,
                priority,
                owner,
                email,
                startDate,
                dueDate,
                updatedDate,
                ageInDays,
                ageInHours,
                userId)
        End Sub
    End Class

    ''' <summary>
    ''' Unlike DeleteMessage, which sends only a ticket id, this sends the whole ticket snapshot
    ''' along with it.
    ''' </summary>
    Public Class LegacyDeleteMessage
        Inherits LegacyTicketInternalCommandMessageBase

        Public Overrides ReadOnly Property InternalCommandId As InternalCommandIDs
            Get
                Return 39
            End Get
        End Property


        Public Sub New(
           ticketId As Integer,
           computerId As Integer,
           computerName As String,
           clientId As Integer,
           clientName As String,
           locationId As Integer,
           locationName As String,
           subject As String,
           statusId As Integer,
           status As String,
           priorityId As Integer,
           priority As String,
           owner As String,
           email As String,
           startDate As DateTime,
           dueDate As DateTime?,
           updatedDate As DateTime,
           ageInDays As Integer,
           ageInHours As Integer,
           userId As Integer)

            ' The argument is written [status] in these calls. The brackets only escape the
            ' identifier, and it names the same status parameter.
            MyBase.New(
                ticketId,
                computerId,
                computerName,
                clientId,
                clientName,
                locationId,
                locationName,
                subject,
                statusId,
                [status],
                priorityId,
                priority,
                owner,
                email,
                startDate,
                dueDate,
                updatedDate,
                ageInDays,
                ageInHours,
                userId)
        End Sub
    End Class
End Namespace
