''' <summary>
''' Abstract user control base: subclasses supply StartUP, CleanUP, RefreshHiddenItems and
''' DisplayData. This class holds a connection string, a record limit, filter flags and a ListFilter
''' of IDs. Setting ShowFilter or ShowStatus immediately calls the subclass's RefreshHiddenItems, so
''' that override must cope with being called whenever either flag is set.
''' </summary>
Public MustInherit Class LTItem : Inherits UserControl
    Private mShowFilter As Boolean = False
    Private mFilterOn As Boolean = False
    ''' <summary>
    ''' Stays Nothing until a caller assigns a ListFilter.
    ''' </summary>
    Private mFilter As ListFilter
    Private mShowStatus As Boolean = False
    Private mConnectionString As String
    Private mRecordsPerPage As Integer
    'all of the stuff below should be overridden by each inheriting class
    Public MustOverride Sub StartUP()
    Public MustOverride Sub CleanUP()
    Public MustOverride Sub RefreshHiddenItems()
    Public MustOverride Sub DisplayData()

    Public Property ConnectionString() As String
        Get
            Return mConnectionString
        End Get
        Set(ByVal value As String)
            mConnectionString = value
        End Set
    End Property

    Public Property Filter() As ListFilter
        Get
            Return mFilter
        End Get
        Set(ByVal value As ListFilter)
            mFilter = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by mRecordsPerPage; nothing here enforces a range, and it starts at 0.
    ''' </summary>
    Public Property RecordLimit() As Integer
        Get
            Return mRecordsPerPage
        End Get
        Set(ByVal value As Integer)
            mRecordsPerPage = value
        End Set
    End Property

    Public Property FilterOn() As Boolean
        Get
            Return mFilterOn
        End Get
        Set(ByVal value As Boolean)
            mFilterOn = value
        End Set
    End Property

    Public Property ShowFilter() As Boolean
        Get
            Return mShowFilter
        End Get
        Set(ByVal value As Boolean)
            mShowFilter = value
            ' Runs on every set, even when the value is unchanged.
            RefreshHiddenItems()
        End Set
    End Property

    Public Property ShowStatus() As Boolean
        Get
            Return mShowStatus
        End Get
        Set(ByVal value As Boolean)
            mShowStatus = value
            RefreshHiddenItems()
        End Set
    End Property

End Class
''' <summary>
''' Plain holder of ID fields. Each constructor argument is optional and defaults to 0, so New
''' ListFilter(Group_ID:=7) sets only GroupID.
''' </summary>
Public Class ListFilter
    Public ClientID As Integer
    Public ContactID As Integer
    Public LocationID As Integer
    Public ComputerID As Integer
    Public AgentID As Integer
    Public TicketID As Integer
    Public GroupID As Integer
    Public SearchID As Integer
    Public Sub New(Optional ByVal Client_ID As Integer = 0, Optional ByVal Contact_ID As Integer = 0,
                   Optional ByVal Location_ID As Integer = 0, Optional ByVal Computer_ID As Integer = 0,
                   Optional ByVal Agent_ID As Integer = 0, Optional ByVal Ticket_ID As Integer = 0,
                   Optional ByVal Group_ID As Integer = 0, Optional ByVal Search_ID As Integer = 0)
        ClientID = Client_ID
        ContactID = Contact_ID
        LocationID = Location_ID
        ComputerID = Computer_ID
        AgentID = Agent_ID
        TicketID = Ticket_ID
        GroupID = Group_ID
        SearchID = Search_ID
    End Sub
End Class
