''' <summary>
''' The Computers tab of frmContacts: the computers whose ContactID is the contact, listed like
''' the computers tab of frmLocation, with the usual computer menus linked.
''' </summary>
Public Class tpComputersControl

    Private _contactId As Integer

    ''' <summary>
    ''' InitializeComponent creates LabListView, and _contactId must be set before
    ''' SetupListView writes it into the SQL.
    ''' </summary>
    Public Sub New(contactId As Integer)
        InitializeComponent()
        _contactId = contactId
        SetupListView()
    End Sub

    ''' <summary>
    ''' The list is queried once the control loads, so a tab that is never shown runs no query.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        LoadListView()
    End Sub

    Private Sub SetupListView()
        With LabListView
            .ColumnList = New ArrayList(New String() {"Computer Name", "Client", "Status", "OS", "Location", "User"})
            ' Commas between function arguments are written as ;; inside the field expressions.
            .FieldList = New ArrayList(New String() {
                                       "computers.computerid",
                                       "computers.clientid",
                                       "computers.locationid",
                                       "computers.name as `Computer Name`",
                                       "clients.name as `Client`",
                                       "CONVERT(IF(Computers.LastContact>DATE_ADD(NOW();;interval -7 Minute);;'Online';;'Offline') using utf8) as `Status`",
                                       "computers.os as `OS`",
                                       "locations.name as `Location`",
                                       "computers.lastusername as `User`"
                                       })
            .HiddenList = New ArrayList()
            .SQLBody = "FROM computers JOIN clients USING (clientid) JOIN locations USING (locationid)"
            ' The contact id is an Integer, so nothing but digits reaches the SQL.
            .SQLWhere = "computers.contactid = " & _contactId
            .IDColumn = "computers.computerid"
            .SettingsName = "frmContacts Computers"
            .SortField = "Computer Name"
            .SortOrder = 0
            .FormatControl = "Status,1,FFFFFF,EE0000,2,,0,,,1,Online,0,FFFFFF,11CC11,1|"
            .objDB = objdbfrm
            LabListview_LinkMenus(LabListView, "computers.computerid", "computers.clientid", "computers.locationid", 0, 0, "", "")
        End With
    End Sub

    Public Sub LoadListView()
        LabListView.RefreshList()
    End Sub
End Class
