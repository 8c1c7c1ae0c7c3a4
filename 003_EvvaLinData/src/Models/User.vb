Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Models
    ''' <summary>
    ''' A technician account. There are no Table or Column attributes, so table and column names
    ''' come from the class and property names. Renaming a property changes the column EF expects.
    ''' </summary>
    Public Class User
        ''' <summary>
        ''' A new User holds 0 here until a value is assigned or loaded, because Integer fields
        ''' start at their default.
        ''' </summary>
        Private _UserID As Integer
        ''' <summary>
        ''' A string, unlike the integer ClientID on tickets and time slips. No relation to Client
        ''' is declared.
        ''' </summary>
        Private _ClientID As String
        ''' <summary>
        ''' Name has no Required or length attribute, so the setter accepts Nothing and strings of
        ''' any length.
        ''' </summary>
        Private _Name As String
        ''' <summary>
        ''' Email is stored as given; nothing in this class checks its format or trims it.
        ''' </summary>
        Private _Email As String
        ''' <summary>
        ''' Text here, whereas Userclass and UserSecEntry hold permissions as Long.
        ''' </summary>
        Private _Permissions As String
        ''' <summary>
        ''' Flags is a plain Integer with no enum or masks defined here, so callers must know which
        ''' values are meaningful.
        ''' </summary>
        Private _Flags As Integer
        Private _TicketLevel As Integer
        ''' <summary>
        ''' OpenTickets and NewTickets are stored counts; nothing here recalculates them from
        ''' tickets, so they change only when a caller assigns them.
        ''' </summary>
        Private _OpenTickets As Integer
        Private _NewTickets As Integer
        Private _Secondary As String
        Private _MapiProfile As String
        Private _CommandLevel As Integer
        Private _Manager As Integer
        Private _LoginReport As Integer
        Private _LogoutReport As Integer
        Private _AuditLevel As Integer
        Private _TicketRouter As Integer
        ''' <summary>
        ''' Date is not nullable, so an unset _Last_date holds the Date type's default value rather
        ''' than Nothing, unlike _LoginLockTime.
        ''' </summary>
        Private _Last_date As Date
        ''' <summary>
        ''' Last_User is text rather than an Integer UserID, so no link to another User row is
        ''' declared or enforced.
        ''' </summary>
        Private _Last_User As String
        Private _RegionID As Integer
        Private _GroupSecurity As Integer
        Private _FolderID As Integer
        Private _LimitAddress As String
        Private _ImageId As Integer
        ''' <summary>
        ''' Starts at 0 on a new instance; any increments or resets are done by callers.
        ''' </summary>
        Private _LoginFailCount As Integer
        ''' <summary>
        ''' Nullable: Nothing means no lock time is recorded.
        ''' </summary>
        Private _LoginLockTime As Date?
        ''' <summary>
        ''' Rows of UserSec for this user. Never initialised here, so Nothing until loaded or
        ''' assigned.
        ''' </summary>
        Private _UserSecs As ICollection(Of UserSecEntry)


        ''' <summary>
        ''' Referenced by Ticket, TicketData and UserSecEntry through their UserID, so changing its
        ''' type affects all three.
        ''' </summary>
        <Key>
        Public Property UserID() As Integer
            Get
                ' Each getter in this class returns its backing field directly, with no
                ' computation or caching, so reading a property has no side effects.
                Return _UserID
            End Get
            Set(ByVal value As Integer)
                ' Each setter stores the value without validation, so a zero or negative key is
                ' not rejected here.
                _UserID = value
            End Set
        End Property

        ''' <summary>
        ''' ClientID has no ForeignKey attribute and no navigation property, so loading a User never
        ''' brings in client data.
        ''' </summary>
        Public Property ClientID() As String
            Get
                Return _ClientID
            End Get
            Set(ByVal value As String)
                _ClientID = value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property

        Public Property Email() As String
            Get
                Return _Email
            End Get
            Set(ByVal value As String)
                _Email = value
            End Set
        End Property

        ''' <summary>
        ''' The string is stored unparsed; code comparing it with the Long permissions elsewhere
        ''' must convert it first.
        ''' </summary>
        Public Property Permissions() As String
            Get
                Return _Permissions
            End Get
            Set(ByVal value As String)
                _Permissions = value
            End Set
        End Property

        Public Property Flags() As Integer
            Get
                Return _Flags
            End Get
            Set(ByVal value As Integer)
                _Flags = value
            End Set
        End Property

        Public Property TicketLevel() As Integer
            Get
                Return _TicketLevel
            End Get
            Set(ByVal value As Integer)
                _TicketLevel = value
            End Set
        End Property

        Public Property OpenTickets() As Integer
            Get
                Return _OpenTickets
            End Get
            Set(ByVal value As Integer)
                _OpenTickets = value
            End Set
        End Property

        Public Property NewTickets() As Integer
            Get
                Return _NewTickets
            End Get
            Set(ByVal value As Integer)
                _NewTickets = value
            End Set
        End Property

        ''' <summary>
        ''' Secondary has no attribute linking it to another record, so its contents are not
        ''' interpreted by this class.
        ''' </summary>
        Public Property Secondary() As String
            Get
                Return _Secondary
            End Get
            Set(ByVal value As String)
                _Secondary = value
            End Set
        End Property

        Public Property MapiProfile() As String
            Get
                Return _MapiProfile
            End Get
            Set(ByVal value As String)
                _MapiProfile = value
            End Set
        End Property

        Public Property CommandLevel() As Integer
            Get
                Return _CommandLevel
            End Get
            Set(ByVal value As Integer)
                _CommandLevel = value
            End Set
        End Property

        ''' <summary>
        ''' Manager is an Integer with no navigation property, so resolving it to another record is
        ''' left to callers.
        ''' </summary>
        Public Property Manager() As Integer
            Get
                Return _Manager
            End Get
            Set(ByVal value As Integer)
                _Manager = value
            End Set
        End Property

        Public Property LoginReport() As Integer
            Get
                Return _LoginReport
            End Get
            Set(ByVal value As Integer)
                _LoginReport = value
            End Set
        End Property

        Public Property LogoutReport() As Integer
            Get
                Return _LogoutReport
            End Get
            Set(ByVal value As Integer)
                _LogoutReport = value
            End Set
        End Property

        Public Property AuditLevel() As Integer
            Get
                Return _AuditLevel
            End Get
            Set(ByVal value As Integer)
                _AuditLevel = value
            End Set
        End Property

        Public Property TicketRouter() As Integer
            Get
                Return _TicketRouter
            End Get
            Set(ByVal value As Integer)
                _TicketRouter = value
            End Set
        End Property

        ''' <summary>
        ''' Last_date and Last_User are not updated automatically when other properties change;
        ''' whoever saves the record must set them.
        ''' </summary>
        Public Property Last_date() As Date
            Get
                Return _Last_date
            End Get
            Set(ByVal value As Date)
                _Last_date = value
            End Set
        End Property

        Public Property Last_User() As String
            Get
                Return _Last_User
            End Get
            Set(ByVal value As String)
                _Last_User = value
            End Set
        End Property

        Public Property RegionID() As Integer
            Get
                Return _RegionID
            End Get
            Set(ByVal value As Integer)
                _RegionID = value
            End Set
        End Property

        ''' <summary>
        ''' GroupSecurity is kept as a separate Integer from Permissions; this class does not
        ''' combine or check them against each other.
        ''' </summary>
        Public Property GroupSecurity() As Integer
            Get
                Return _GroupSecurity
            End Get
            Set(ByVal value As Integer)
                _GroupSecurity = value
            End Set
        End Property

        Public Property FolderID() As Integer
            Get
                Return _FolderID
            End Get
            Set(ByVal value As Integer)
                _FolderID = value
            End Set
        End Property

        ''' <summary>
        ''' LimitAddress is free text with no format rule here; an empty string and Nothing are both
        ''' accepted.
        ''' </summary>
        Public Property LimitAddress() As String
            Get
                Return _LimitAddress
            End Get
            Set(ByVal value As String)
                _LimitAddress = value
            End Set
        End Property

        Public Property ImageId() As Integer
            Get
                Return _ImageId
            End Get
            Set(ByVal value As Integer)
                _ImageId = value
            End Set
        End Property

        ''' <summary>
        ''' Any integer is accepted. Nothing here caps or resets the count.
        ''' </summary>
        Public Property LoginFailCount() As Integer
            Get
                ' Returns whatever was last stored, so a count loaded from the database reflects
                ' the last saved value, not attempts made since.
                Return _LoginFailCount
            End Get
            Set(ByVal value As Integer)
                _LoginFailCount = value
            End Set
        End Property

        ''' <summary>
        ''' Callers should test HasValue before reading Value, because reading Value while it is
        ''' Nothing throws InvalidOperationException.
        ''' </summary>
        Public Property LoginLockTime() As Date?
            Get
                Return _LoginLockTime
            End Get
            Set(ByVal value As Date?)
                ' Assigning Nothing clears the lock time, which is how a lock can be removed
                ' through this property.
                _LoginLockTime = value
            End Set
        End Property

        ''' <summary>
        ''' Linked through UserSecEntry.User and its UserID.
        ''' </summary>
        Public Overridable Property UserSecs() As ICollection(Of UserSecEntry)
            Get
                ' Overridable lets Entity Framework override this property in a proxy subclass for
                ' lazy loading; without proxies or an explicit load, a For Each over it fails
                ' while it is Nothing.
                Return _UserSecs
            End Get
            Set(ByVal value As ICollection(Of UserSecEntry))
                ' The setter keeps the reference it is given, so later changes to that collection
                ' show up through this property.
                _UserSecs = value
            End Set
        End Property

    End Class
End Namespace
