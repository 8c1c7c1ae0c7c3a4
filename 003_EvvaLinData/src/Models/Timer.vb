' Represents a user's timer on a ticket, with its start time, creation time, accumulated minutes,
' a running value and notes. It is linked to its Ticket through TicketID. Both date setters turn
' their input into local time in the same way as TicketData.TicketDataDate. The class name matches
' the framework's timer types, so code that imports System.Threading or System.Timers alongside
' Models must qualify it to avoid an ambiguous name.
Imports System.ComponentModel.DataAnnotations.Schema
Namespace Models
    Public Class Timer
        Private _TimerID As Integer
        Private _UserID As Integer
        Private _timerStart As Date
        Private _createdOn As Date
        Private _Minutes As Integer
        Private _Running As Integer
        Private _TicketID As Integer
        Private _Notes As String
        Private _Ticket As Ticket

        Public Property TimerID() As Integer
            Get
                Return _TimerID
            End Get
            Set(ByVal value As Integer)
                _TimerID = value
            End Set
        End Property

        Public Property UserID() As Integer
            Get
                Return _UserID
            End Get
            Set(ByVal value As Integer)
                _UserID = value
            End Set
        End Property

        ''' <summary>
        ''' CreatedOn is stored in the StartTime column. TimerStart has no Column attribute and maps
        ''' to a column named after itself. As a result, the StartTime column holds the creation
        ''' time, not TimerStart.
        ''' </summary>
        <Column("StartTime")>
        Public Property CreatedOn() As Date
            Get
                Return _createdOn
            End Get
            Set(ByVal value As Date)
                ' An Unspecified value is relabelled Local without shifting. Any other value goes
                ' through ToLocalTime, so a Utc input moves by the machine's offset and every
                ' stored value has Kind Local.
                If value.Kind = DateTimeKind.Unspecified Then
                    value = DateTime.SpecifyKind(value, DateTimeKind.Local)
                Else
                    value = value.ToLocalTime()
                End If

                _createdOn = value
            End Set
        End Property

        Public Property Minutes() As Integer
            Get
                Return _Minutes
            End Get
            Set(ByVal value As Integer)
                _Minutes = value
            End Set
        End Property

        ''' <summary>
        ''' Running is an Integer rather than a Boolean, and this class places no limit on the
        ''' values it accepts.
        ''' </summary>
        Public Property Running() As Integer
            Get
                Return _Running
            End Get
            Set(ByVal value As Integer)
                _Running = value
            End Set
        End Property

        Public Property TimerStart() As Date
            Get
                Return _timerStart
            End Get
            Set(ByVal value As Date)
                ' Applies the same local-time rule as CreatedOn, so TimerStart and CreatedOn
                ' always share Kind Local and can be compared directly.
                If value.Kind = DateTimeKind.Unspecified Then
                    value = DateTime.SpecifyKind(value, DateTimeKind.Local)
                Else
                    value = value.ToLocalTime()
                End If
                _timerStart = value
            End Set
        End Property

        Public Property TicketID() As Integer
            Get
                Return _TicketID
            End Get
            Set(ByVal value As Integer)
                _TicketID = value
            End Set
        End Property

        Public Property Notes() As String
            Get
                Return _Notes
            End Get
            Set(ByVal value As String)
                _Notes = value
            End Set
        End Property

        <ForeignKey("TicketID")>
        Public Overridable Property Ticket() As Ticket
            Get
                Return _Ticket
            End Get
            Set(ByVal value As Ticket)
                _Ticket = value
            End Set
        End Property
    End Class
End Namespace
