' Records one block of work time for a user against a project and a ticket. A slip may also name a
' client and a time category, and it holds a description, a done flag and a billed value. It has
' no Table attribute, so its table name comes from the mapping convention and is not set here.
' Time is kept as separate Hours and Mins integers. The optional category is linked through
' CategoryID, which maps to the Category column, and through the Category navigation property.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Models
    Public Class TimeSlip
        Private _TimeSlipID As Integer
        Private _UserID As Integer
        ''' <summary>
        ''' ClientID and CategoryID are nullable, so a slip may have no client or no category. The
        ''' other ID fields are plain Integers and hold 0 until they are set.
        ''' </summary>
        Private _ClientID As Integer?
        Private _ProjectID As Integer
        Private _TicketID As Integer
        ''' <summary>
        ''' Hours and Mins are stored independently, and nothing here carries minutes over into
        ''' hours. A slip set to 1 hour and 75 minutes stays as Hours 1, Mins 75 unless callers
        ''' normalise it.
        ''' </summary>
        Private _Hours As Integer
        Private _Mins As Integer
        Private _Done As Boolean
        Private _Date As Date
        Private _Description As String
        Private _Billed As Integer
        Private _CategoryID As Integer?
        Private _Category As TimeCategory

        <Key>
        Public Property TimeSlipID() As Integer
            Get
                Return _TimeSlipID
            End Get
            Set(ByVal value As Integer)
                _TimeSlipID = value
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

        Public Property ClientID() As Integer?
            Get
                Return _ClientID
            End Get
            Set(ByVal value As Integer?)
                _ClientID = value
            End Set
        End Property

        Public Property ProjectID() As Integer
            Get
                Return _ProjectID
            End Get
            Set(ByVal value As Integer)
                _ProjectID = value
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

        Public Property Hours() As Integer
            Get
                Return _Hours
            End Get
            Set(ByVal value As Integer)
                _Hours = value
            End Set
        End Property

        Public Property Mins() As Integer
            Get
                Return _Mins
            End Get
            Set(ByVal value As Integer)
                _Mins = value
            End Set
        End Property

        Public Property Done() As Boolean
            Get
                Return _Done
            End Get
            Set(ByVal value As Boolean)
                _Done = value
            End Set
        End Property

        ''' <summary>
        ''' Date is a Visual Basic keyword, so the property name is bracketed. Unlike the date
        ''' setters in TicketData and Timer, this setter keeps the value with whatever DateTimeKind
        ''' it arrives with.
        ''' </summary>
        Public Property [Date]() As Date
            Get
                Return _Date
            End Get
            Set(ByVal value As Date)
                _Date = value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return _Description
            End Get
            Set(ByVal value As String)
                _Description = value
            End Set
        End Property

        Public Property Billed() As Integer
            Get
                Return _Billed
            End Get
            Set(ByVal value As Integer)
                _Billed = value
            End Set
        End Property

        <Column("Category")>
        Public Property CategoryID() As Integer?
            Get
                Return _CategoryID
            End Get
            Set(ByVal value As Integer?)
                _CategoryID = value
            End Set
        End Property

        ''' <summary>
        ''' Because CategoryID is nullable, this relation is optional: a slip whose CategoryID is
        ''' null has no Category.
        ''' </summary>
        <ForeignKey("CategoryID")>
        Public Overridable Property Category() As TimeCategory
            Get
                Return _Category
            End Get
            Set(ByVal value As TimeCategory)
                _Category = value
            End Set
        End Property
    End Class
End Namespace
