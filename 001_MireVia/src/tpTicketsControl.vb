''' <summary>
''' Builds a list view of the open tickets tied to one contact and shows them with their client,
''' computer, location, project and category details. The constructor stores the contact ID and then
''' sets up the list view from the query and layout strings below. The contact ID is written into
''' the FROM and WHERE text once, at setup. The query first runs in OnLoad, and LoadListView runs it
''' again on request.
''' </summary>
Public Class tpTicketsControl

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' InitializeComponent must run first because it creates LabListView, and _contactId must be
    ''' set before SetupListView because SetupListView formats the ID into the SQL.
    ''' </summary>
    Public Sub New(contactId As Integer)
        InitializeComponent()
        _contactId = contactId
        SetupListView()
    End Sub


    ''' <summary>
    ''' The base OnLoad runs first, and the query runs only once the control loads, after the
    ''' constructor has set up the list view.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        LoadListView()
    End Sub

#End Region

    ''' <summary>
    ''' Each backticked alias names a column, and the other lists below refer to columns by that
    ''' name. The subqueries return three things: the newest action type, the text before
    ''' '&lt;-Message Headers-&gt;' from the oldest DataType 1 entry, and the same text from the
    ''' newest DataType 6 entry. For a ticket started 3 days ago, Ticket Age is 3 and Ticket Age in
    ''' Hours is about 72. The string is split on every comma, so a comma inside an expression would
    ''' split it into two entries.
    ''' </summary>
    Private Const _FieldList As String = "Computers.ComputerID as `Agent ID`,Computers.Version as `Agent OS Version`,Computers.ServiceVersion as `Agent Version`,computers.Comment as `Agent Comment`,Computers.LastContact as `Agent Last Contact Date`,Computers.LastInventory as `Agent Last Inventory Date`,Computers.CPUUsage as `Agent CPU Usage`,Computers.TotalMemory as `Agent Memory Total`,Computers.MemoryAvail as `Agent Memory Avail`,Computers.RouterAddress as `Agent Router Address`,Computers.Uptime as `Agent Uptime`,Computers.DataIn as `Agent Bytes IN`,Computers.DataOut as `Agent Bytes Out`,Computers.MAC as `Agent MAC`,Computers.DateAdded as `Agent Install Date`,Computers.BiosName as `Agent Mainboard`,Computers.BiosVer as `Agent Serial Number`, Computers.BiosFlash as `Agent Bios`,Computers.Name as `Agent Name`,Convert(IF(INSTR(Computers.Username;;';;')>0;;LEFT(Computers.Username;;Instr(Computers.UserName;;';;')-1);;Computers.Username) using utf8) as `Agent User`,Computers.OS as `Agent Operating System`,Computers.Domain as `Agent Windows Domain`,Computers.BiosMFG as `Agent Manufacturer`,Computers.LocalAddress as `Agent IP Address`,Computers.AssetTag as `Agent Asset Tag`,Computers.AssetDate as `Agent Asset Date`,Clients.ClientID,Clients.Name as `Client Name`,Clients.Address1 as `Client Address`,Clients.City as `Client City`,Clients.State as `Client State`,Clients.Zip as `Client Zipcode`,Clients.Address2 as `Client Address2`,CONVERT(IF(Clients.SupportMins>0;;Clients.SupportMins;;IF(Clients.SupportMins=0;;'None';;'Unlimited')) using UTF8) as `Client SupportMins`,Clients.Phone as `Clients Phone`,Clients.Fax as `Clients Fax`,Clients.Country as `Clients Country`,Locations.LocationID,CONCAT(Clients.Name;;'/';;Locations.Name) as `Client Location`,Locations.Name as `Location Name`,Locations.Address as `Location Address`,Locations.City as `Location City`,Locations.State as `Location State`,Locations.Zip as `Location Zipcode`,Locations.Phone as `Location Phone`,Locations.Fax as `Location Fax`,Locations.Country as `Location Country`,Locations.Router as `Location Router`,Locations.RouterPort as `Location Router Port`,tickets.TicketID as `Ticket ID`,tickets.Subject as `Ticket Subject`,ticketpriority.name as `Ticket Priority`,tickets.requestoremail as `Ticket Email`,tickets.StartedDate as `Ticket Started Date`,users.Name as `Ticket Owner`,Convert(IF(Tickets.DueDate>Tickets.StartedDate;;tickets.DueDate;;'') using UTF8) as `Ticket Due Date`,tickets.ContactDate as `Ticket Last Contact Date`,tickets.UpdateDate as `Ticket Last Update Date`,tickets.UserID, tickets.Status as `Ticket Status #`,(Select Ticketdatatypes.Ticketdatatype From TicketData Straight_Join TicketDataTypes on TicketData.DataType=TicketDataTypes.TicketDataID Where TicketData.ticketid=tickets.ticketid Order by TicketData.TicketDataID DESC limit 1) as `Ticket Last Action`,(Select Substring_Index(ticketdata.data;;'<-Message Headers->';;1) From TicketData Where TicketData.DataType=1 and TicketData.ticketid=tickets.ticketid Order by TicketData.TicketDataID ASC limit 1) as `Ticket Request`,(Select Substring_Index(Ticketdata.data;;'<-Message Headers->';;1) From TicketData Where TicketData.DataType=6 and TicketData.ticketid=tickets.ticketid Order by TicketData.TicketDataID DESC limit 1) as `Ticket Finish`,Tickets.Priority as `Ticket Priority #`,Tickets.CCEmail as `Ticket CC Email`,Tickets.Level as `Ticket Level`,DateDiff(NOW();;Tickets.StartedDate) as `Ticket Age`,DateDiff(NOW();;Tickets.UpdateDate) as `Ticket Days Since Last`,TimeStampDiff(Hour;;Tickets.startedDate;;NOW()) as `Ticket Age in Hours`,TimeStampDiff(Hour;;Tickets.UpdateDate;;NOW()) as `Ticket Hours Since Last`,TicketStatus.TicketStatus as `Ticket Status`,Projects.Name as `Project Name`, Projects.Description as `Project Description`, Projects.Started as `Project Started Date`, Projects.Finished as `Project Finished Date`, (Select Name From Users Where USerID=Projects.Leader) as `Project Leader`, Projects.DateDue as `Project Due Date`,infocategory.CategoryName as `Infobase Category`, infocategory.Keywords as `Infobase Keywords`, infocategory.Description as `Infobase Description`"
    ''' <summary>
    ''' Each name must match an alias in _FieldList exactly, including case and spacing.
    ''' </summary>
    Private Const _ColumnList As String = "Ticket ID,Client Name,Ticket Subject,Ticket Age,Ticket Status,Ticket Priority,Ticket Email,Ticket Started Date,Ticket Owner,Ticket Due Date"
    Private Const _HiddenList As String = "Ticket Priority #,Ticket Status #"
    ''' <summary>
    ''' The contact is joined either by RequestorEmail or by the ticket's computer belonging to the
    ''' contact. For contact 42, the subquery becomes computers.ContactID = 42, written as an
    ''' unquoted integer.
    ''' </summary>
    Private Const _SQLBody As String = " FROM ((((((( Tickets Straight_JOIN Ticketpriority on TicketPriority.Priority=Tickets.Priority) Straight_JOIN TicketStatus on TicketStatus.TicketStatusID=Tickets.Status) LEFT JOIN clients ON Clients.ClientID=Tickets.clientid) LEFT JOIN Projects ON Projects.ProjectID=Tickets.Projectid) LEFT JOIN Computers ON Computers.ComputerID=Tickets.ComputerID)  LEFT JOIN Locations ON Computers.LocationID=Locations.LocationID) LEFT JOIN infocategory ON infocategory.ID=Tickets.Category) LEFT JOIN Users ON Users.UserID=Tickets.UserID LEFT JOIN contacts ON tickets.RequestorEmail = contacts.Email OR tickets.ComputerID IN (SELECT computers.ComputerID FROM computers WHERE computers.ContactID = {0})"
    Private Const _IDColumn As String = "Tickets.TicketID"
    Private Const _ClientLink As String = "Tickets.ClientID"
    Private Const _ComputerLink As String = "Tickets.ComputerID"
    Private Const _SortField As String = "Age"
    Private Const _GroupField As String = "Computer"
    Private Const _SortOrder As Integer = 1
    Private Const _LocationLink As String = "Computers.LocationID"
    ''' <summary>
    ''' Status&gt;0 leaves out tickets whose status is zero, and the empty-email check leaves out
    ''' tickets with no requestor address. This string gets the same contact ID as _SQLBody.
    ''' </summary>
    Private Const _SQLWhere As String = "Tickets.Status>0 AND contacts.ContactID = {0} AND RequestorEmail <> ''"
    ''' <summary>
    ''' Entries are separated by "|", and each one starts with a column alias followed by
    ''' comma-separated settings.
    ''' </summary>
    Private Const _FormatControl As String = "Ticket ID,A,,,1,,0,#,|Ticket Age,A,,,1,,0,, days|Ticket Age in Hours,A,,,1,,0,, hrs|Ticket Status,A,,,2,,0,,,|Ticket Days Since Last,A,,,1,,0,, days|Ticket Hours Since Last,A,,,1,,0,, hrs|Ticket Priority,A,,,2,,0,,|Ticket Priority #,A,,,2,,0,,,3,15,0,FFFFFF,CC0000,2,3,18,1,FFFFFF,CC0000,2|Ticket Status #,A,,,2,,0,,,1,1,1,,,2|Ticket Due Date,A,,,2,Not Set,0,,|CPU Usage,A,,,2,,0,,%,3,90,1,FF0000,,1|MAC,A,,,2,,0,,|Memory Total,A,,,1,,0,,mb|Memory Avail,A,,,1,,0,,mb|Project Finished Date,A,,,1,In Progress,0,,|Project Due Date,A,,,1,Not Set,0,,|"
    ''' <summary>
    ''' The Infobase Category and Ticket Priority # entries carry a lookup query. Each row of that
    ''' query joins a name and an ID with CHAR(0) between them.
    ''' </summary>
    Private Const _FilterControl As String = "Project Total Time,0,0,,1|Infobase Category,4,0,Select Convert(CONCAT(CategoryName;;CHAR(0);;ID) using utf8) as Value1 From infocategory Order by CategoryName,1|Ticket Last Action,0,0,,1|Ticket Request,0,0,,1|Ticket Finish,0,0,,1|Ticket Priority #,4,0,Select Convert(CONCAT(Name;;CHAR(0);;Priority) using utf8) as Value1 From TicketPriority Order by Name,1|Time Spent,0,0,,1|Time Finish Time,0,0,,1|"


    ''' <summary>
    ''' Set only in the constructor, so a control instance always lists tickets for one contact.
    ''' </summary>
    Private _contactId As Integer

    Private _mode As Integer

    ''' <summary>
    ''' Copies the constants into LabListView. Only SQLBody and SQLWhere depend on this instance,
    ''' through the contact ID.
    ''' </summary>
    Private Sub SetupListView()
        With LabListView
            .FieldList = New ArrayList(_FieldList.Split(","c))
            .ColumnList = New ArrayList(_ColumnList.Split(","c))
            .HiddenList = New ArrayList(_HiddenList.Split(","c))
            .SQLBody = String.Format(_SQLBody, _contactId)
            .SQLWhere = String.Format(_SQLWhere, _contactId)
            .IDColumn = _IDColumn
            .SortField = _SortField
            .GroupField = _GroupField
            .SortOrder = _SortOrder
            .FormatControl = _FormatControl
            .FilterControl = _FilterControl
            .objDB = objdbfrm
            ' The link names are columns from the joined tables in _SQLBody, given here together
            ' with zeros and empty strings for the remaining arguments.
            LabListview_LinkMenus(LabListView, _ComputerLink, _ClientLink, _LocationLink, 0, 0, "", "")
        End With
    End Sub

    ''' <summary>
    ''' Runs the configured query again; the constructor has already set up the list view, so this
    ''' can be called any time after construction.
    ''' </summary>
    Public Sub LoadListView()
        LabListView.RefreshList()
    End Sub
End Class
