' Shows one client's computers, network devices and contacts in three list views, tracks documents
' opened from the client as watched temp files, and edits which computers a contact is tied to.
' Every list and query is scoped by m_ClientID. Each Load*MemberList configures its list view on
' the first call and only refreshes it on later calls. LoadContactsMemberList first rebuilds
' _basicComputerInfos, and the association handlers later search that snapshot with First, so it
' must hold the computers they act on. _contactComputers caches each contact's associated computer
' IDs, and the associate and de-associate paths keep that cache in step with the ContactComputers
' table.
Option Explicit On
Imports System.IO

Partial Public Class frmClients
    Inherits System.Windows.Forms.Form

#Region "Vars"
    ''' <summary>
    ''' Client key used in every list view's SQLWhere and, through ClientID, in the computer
    ''' snapshot query.
    ''' </summary>
    Private m_ClientID As Integer
    ''' <summary>
    ''' When Nothing, the three Load*MemberList methods return without touching their list views;
    ''' otherwise it is handed to each list view as m_objdb.
    ''' </summary>
    Private objDB As db
    ''' <summary>
    ''' Maps each temp file path returned by OpenFile to its Documents entry and watcher; when
    ''' Nothing, opened documents are shown but not tracked.
    ''' </summary>
    Private mTempFiles As Hashtable
#End Region

#Region "Inner Classes"
    Friend WithEvents btnSaveDocs As System.Windows.Forms.Button
    ''' <summary>
    ''' Snapshot of this client's computers that the current user has a UserSec row for. It is
    ''' replaced whole on reload, and its ContactId values are changed in place when a primary
    ''' contact is set or cleared, so labels update without a new query.
    ''' </summary>
    Private _basicComputerInfos As List(Of BasicComputerInfo)
    ''' <summary>
    ''' Cache from contact ID to associated computer IDs. Only non-empty query results are stored,
    ''' so a contact with no associations is queried again on each lookup.
    ''' </summary>
    Private ReadOnly _contactComputers As Dictionary(Of Int32, List(Of Int32))

    Friend WithEvents AssociatedComputersListBox As ListBox
    Friend WithEvents SetContactAsPrimaryForThisComputerToolStripMenuItem As ToolStripMenuItem

    Private WithEvents ComputersForAssociationPopupEdit As DevExpress.XtraEditors.PopupContainerEdit
    Private WithEvents ComputersForAssociationGridControl As DevExpress.XtraGrid.GridControl
    Private WithEvents ComputersForAssociationGridView As DevExpress.XtraGrid.Views.Grid.GridView

    Friend WithEvents ComputersListView As LabListView
    Friend WithEvents NetworkDevicesListView As LabListView
    Friend WithEvents ContactsListView As LabListView

    Public Delegate Sub LoadData_Delgate(ByVal clientID As Integer)
#End Region

#Region "Client Functions"

    ''' <summary>
    ''' OpenFile gets the selected item's Tag, the document ID, and returns "" on failure. The first
    ''' time a path comes back, it is registered with a watcher on %temp%, so edits go to SaveFile
    ''' and deletion goes to DeleteFile.
    ''' </summary>
    Private Sub lvDocuments_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvDocuments.DoubleClick
        If lvDocuments.SelectedItems.Count > 0 Then
            Dim res As String = OpenFile(CInt(lvDocuments.SelectedItems(0).Tag), "Open", mTempFiles)
            If res = "" Then
                MsgBox("File could not be opened", MsgBoxStyle.Information)
            ElseIf mTempFiles IsNot Nothing Then
                ' Checking Contains prevents a duplicate-key exception from Hashtable.Add and a
                ' second watcher when the same document is opened again.
                If Not mTempFiles.Contains(res) Then
                    Dim t As New Documents
                    t.ID = CInt(lvDocuments.SelectedItems(0).Tag)
                    t.Changed = False
                    ' Records the document's LastEdit value from the database at open time,
                    ' alongside the unchanged flag.
                    t.FileDate = CDate(modMain.objdbfrm.GetValue("Select LastEdit from Documents where documentid=" & CInt(lvDocuments.SelectedItems(0).Tag), "-9999"))
                    Dim fw As New FileSystemWatcher(Environment.ExpandEnvironmentVariables("%temp%"))
                    AddHandler fw.Changed, AddressOf SaveFile
                    AddHandler fw.Deleted, AddressOf DeleteFile
                    ' Only size and last-write changes raise Changed, so renames and attribute
                    ' changes are ignored.
                    fw.NotifyFilter = IO.NotifyFilters.Size Or IO.NotifyFilters.LastWrite
                    fw.IncludeSubdirectories = False
                    ' Keeps the text after the last backslash as the filter. For example, a path
                    ' ending in "\Temp\report.docx" gives "report.docx", and with subdirectories
                    ' off only that file directly in %temp% is watched.
                    fw.Filter = res.Substring(res.LastIndexOf("\") + 1)
                    fw.EnableRaisingEvents = True
                    ' The watcher is stored on the tracked entry, so it stays reachable for as
                    ' long as the entry is in mTempFiles.
                    t.FW = fw
                    mTempFiles.Add(res, t)
                    ' Shown once any document is tracked; btnSaveDocs_Click hides it again after
                    ' SaveDocs(True) returns.
                    btnSaveDocs.Visible = True
                End If
            End If
        End If
    End Sub

    Public ReadOnly Property ClientID() As Integer
        Get
            Return m_ClientID
        End Get
    End Property

    Private Sub btnSaveDocs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveDocs.Click
        SaveDocs(True)
        btnSaveDocs.Visible = False
    End Sub

    ''' <summary>
    ''' Returns the lowest-numbered free key. For example, with "New Client 1" and "New Client 2"
    ''' open it returns "New Client\New Client 3"; if only 2 is open it returns 1, so gaps are
    ''' reused.
    ''' </summary>
    Public Shared Function GetNewClientNodeKey() As String
        Dim i As Integer = 1
        While modMain.g_OpenWindows.List.ContainsKey("New Client\New Client " & i.ToString)
            i += 1
        End While
        Return "New Client\New Client " & i.ToString
    End Function

    ' Sub & Functions for the member lists of the treenode selected
    Private Function PrepareSubItem(ByRef li As ListViewItem, ByVal name As String, ByVal Value As String, ByVal Shown As Boolean) As ListViewItem.ListViewSubItem
        ' Callback given to all three list views as PrepareListItemHandler. A shown value becomes
        ' the visible text; otherwise the text is the column name and the raw value is kept in
        ' Tag.
        If Shown Then
            Dim t As New ListViewItem.ListViewSubItem
            t.Text = Value
            Return t
        Else
            Dim t As New ListViewItem.ListViewSubItem
            t.Text = name
            t.Tag = Value
            Return t
        End If
    End Function

    ''' <summary>
    ''' A Nothing m_objdb marks a list view that has not been configured yet. Setting it inside the
    ''' With block sends every later call to the RefreshList-only branch, so changes to columns, SQL
    ''' or formatting take effect only on the first load.
    ''' </summary>
    Private Sub LoadComputersMemberList()
        If objDB Is Nothing Then
            Return
        End If
        If ComputersListView.m_objdb Is Nothing Then 'Can't be filled again
            With ComputersListView
                .SuspendLayout()
                .m_objdb = objDB
                .ColumnList = New ArrayList(New String() {"Computer Name", "Client", "Status", "OS", "Location", "User"})
                ' The first three fields are ID columns with no matching ColumnList entry. The
                ' Status expression reports Online when LastContact is within the last 7 minutes
                ' of the database server's NOW().
                .FieldList = New ArrayList(New String() {"computers.computerid", "computers.clientid", "computers.locationid", _
                                                        "computers.name as `Computer Name`", _
                                                        "clients.name as `Client`", _
                                                        "CONVERT(IF(Computers.LastContact>DATE_ADD(NOW();;interval -7 Minute);;'Online';;'Offline') using utf8) as `Status`", _
                                                        "computers.os as `OS`", _
                                                        "locations.name as `Location`", _
                                                        "computers.lastusername as `User`"})
                .SQLBody = "FROM computers JOIN clients USING (clientid) JOIN locations USING (locationid)"
                .IDColumn = "computers.computerid"
                ' Only this client's computers are listed; the inner JOINs also drop computers
                ' with no matching client or location row.
                .SQLWhere = "clients.clientid = " & m_ClientID
                .SettingsName = "frmClient Computers"
                .SortField = "Computer Name"
                .ImageList = frmMain.imgListNav
                .IconControl = "54|Status|1,Online,49"
                .SortOrder = 0
                .HiddenList = New ArrayList
                .FormatControl = "Status,1,FFFFFF,EE0000,2,,0,,,1,Online,0,FFFFFF,11CC11,1|"
                .PrepareListItemHandler = New  _
                  EvvaLin.Interfaces.ILabListView.PrepareSubItem(AddressOf PrepareSubItem)

                ' All properties are set before the first RefreshList, which is the only fill on
                ' this first-load path.
                .ClearList()
                LabListview_LinkMenus(ComputersListView, "computers.computerid", "computers.clientid", _
                        "computers.locationid", 0, 0, "", "")
                .RefreshList()
                .ResumeLayout()
            End With
        Else  'this has been used before, just update it
            ComputersListView.RefreshList()
        End If
    End Sub

    ''' <summary>
    ''' Set up once like the computers list, then only refreshed. The LEFT JOIN to computers keeps
    ''' devices with no probe computer, leaving Probe Name empty. The filter on clients.clientid
    ''' still drops devices whose location has no client.
    ''' </summary>
    Private Sub LoadNetworkDevicesMemberList()
        If objDB Is Nothing Then
            Return
        End If
        If NetworkDevicesListView.m_objdb Is Nothing Then 'Can't be filled again
            With NetworkDevicesListView
                .SuspendLayout()
                .m_objdb = objDB
                .ColumnList = New ArrayList(New String() {"Device Name", "Probe Name", "Device IP Address", "Device MAC", "Device Status", _
                                                            "Device Last Contact Attempt", "Device Uptime", "Device OS", "Location", "Device Type"})
                ' Uptime -1 shows "Shutdown", values below -1 show "Standby", and any other value
                ' shows "<n> mins". Device types 0 to 15 map to names, and any other value falls
                ' back to "Network Device", the same label as 0.
                .FieldList = New ArrayList(New String() {"networkdevices.IPAddress as `Device IP Address`", _
                                                        "networkdevices.name as `Device Name`", _
                                                        "IF(networkdevices.Status=1;;'Online';;'Offline')  as `Device Status`", _
                                                        "networkdevices.LastContact  as `Device Last Contact Attempt`", _
                                                        "Convert(IF(networkdevices.Uptime=-1;;'Shutdown';;IF(networkdevices.Uptime<-1;;'Standby';;CONCAT(networkdevices.Uptime;;' mins'))) using utf8)  as `Device Uptime`", _
                                                        "networkdevices.OS as `Device OS`", _
                                                        "locations.name as `Location`", _
                                                        "computers.name as `Probe Name`", _
                                                        "networkdevices.MAC  as `Device MAC`", "clients.clientid", "networkdevices.deviceid", "locations.locationid", _
                                                        "IF(networkdevices.Devicetype=0;;'Network Device';;IF(networkdevices.Devicetype=1;;'Terminal';;IF(networkdevices.Devicetype=2;;'Printer';;IF(networkdevices.Devicetype=3;;'Computer';;IF(networkdevices.Devicetype=4;;'NAS Disk';;IF(networkdevices.Devicetype=5;;'VoIP Device';;IF(networkdevices.Devicetype=6;;'Camera/Scanner';;IF(networkdevices.Devicetype=7;;'Router';;IF(networkdevices.Devicetype=8;;'Firewall';;IF(networkdevices.Devicetype=9;;'Bridge';;IF(networkdevices.Devicetype=10;;'Network Switch';;IF(networkdevices.Devicetype=11;;'Wi-Fi Access Point';;IF(networkdevices.Devicetype=12;;'Multimedia Device';;IF(networkdevices.Devicetype=13;;'Home Automation';;IF(networkdevices.Devicetype=14;;'Programmable Logic Controller';;IF(networkdevices.Devicetype=15;;'UPS';;'Network Device')))))))))))))))) as `Device Type`"})
                .SQLBody = "FROM networkdevices LEFT JOIN computers USING (computerid) LEFT JOIN locations ON locations.locationid=networkdevices.locationid LEFT JOIN clients ON locations.clientid=clients.clientid"
                .IDColumn = "networkdevices.deviceid"
                .SQLWhere = "clients.clientid = " & m_ClientID
                .SortField = "Device Name"
                .ImageList = frmMain.imgListNav
                ' The Device Type names used here must match the labels produced by the Device
                ' Type field expression above.
                .IconControl = "5|Device Type|1,Terminal,61|1,Printer,133|1,Computer,189|1,NAS Disk,137|1,VoIP Device,43|1,Camera/Scanner,47|1,Router,147|1,Firewall,177|1,Bridge,179|1,Network Switch,181|1,Wi-Fi Access Point,183|1,Multimedia Device,184|1,Home Automation,185|1,Programmable Logic Controller,186|1,UPS,189"
                .SortOrder = 0
                .HiddenList = New ArrayList
                .FormatControl = "Device Uptime,A,,,1,,0,,|Device Status,A,FFFFFF,11CC11,2,,0,,,1,Offline,1,FFFFFF,FF1111,1|Device IP Address,A,,,2,,0,,|"
                .PrepareListItemHandler = New  _
                  EvvaLin.Interfaces.ILabListView.PrepareSubItem(AddressOf PrepareSubItem)

                .ClearList()
                LabListview_LinkMenus(NetworkDevicesListView, "", "clients.clientid", _
                        "locations.locationid", 0, 0, "", "")
                .RefreshList()
                .ResumeLayout()
            End With
        Else  'this has been used before, just update it
            NetworkDevicesListView.RefreshList()
        End If
    End Sub

    ''' <summary>
    ''' The computer snapshot is rebuilt before the objDB check, so the association grid is reloaded
    ''' on every call, even when the contacts list itself is not filled.
    ''' </summary>
    Private Sub LoadContactsMemberList()
        UpdateBasicComputerInfoList()

        If objDB Is Nothing Then
            Return
        End If

        If ContactsListView.m_objdb Is Nothing Then 'Can't be filled again
            With ContactsListView
                .SuspendLayout()
                .m_objdb = objDB
                .ColumnList = New ArrayList(New String() {"Contact Name", "Client Name", "Contact Email", _
                                                        "Contact Phone", "Contact Cell", "Location"})
                .FieldList = New ArrayList(New String() {"contacts.contactid", "contacts.clientid", "locations.locationid", _
                                                        "CONCAT(contacts.LastName, ', ', contacts.FirstName) as `Contact Name`", _
                                                         "contacts.email as `Contact Email`", _
                                                         "contacts.phone as `Contact Phone`", _
                                                         "contacts.cell as `Contact Cell`", _
                                                        "clients.name as `Client Name`", _
                                                        "locations.name as `Location`"})
                .SQLBody = "FROM contacts  " & _
                "LEFT JOIN clients USING (clientid) " & _
                "LEFT JOIN locations USING (locationid)"
                .IDColumn = "contacts.contactid"
                ' Because the filter is on clients.clientid, contacts with no matching client row
                ' are excluded despite the LEFT JOIN.
                .SQLWhere = "clients.clientid = " & m_ClientID
                .SortField = "Contact Name"
                .ImageList = frmMain.imgListNav
                .IconControl = "28|"
                .SortOrder = 0
                .HiddenList = New ArrayList
                .PrepareListItemHandler = New  _
                  EvvaLin.Interfaces.ILabListView.PrepareSubItem(AddressOf PrepareSubItem)
                .ClearList()
                LabListview_LinkMenus(ContactsListView, "", "contacts.clientid", "locations.locationid", 0, 0, "", "")
                .RefreshList()
                .ResumeLayout()
            End With
        Else  'this has been used before, just update it
            ContactsListView.RefreshList()
        End If
    End Sub

    ''' <summary>
    ''' Associations are shown and editable only when exactly one contact is selected and its ID
    ''' parses. Otherwise 0 is passed, which clears the list box, and the association popup is
    ''' disabled.
    ''' </summary>
    Private Sub ContactsListView_SelectItemChanged(sender As EvvaLin.Interfaces.ILabListView) Handles ContactsListView.SelectItemChanged
        Dim contactId As Integer
        If sender.SelectedIDs.Count = 1 AndAlso Integer.TryParse(sender.SelectedID, contactId) Then
            UpdateAssociatedComputersList(contactId)
            ComputersForAssociationPopupEdit.Enabled = True
        Else
            UpdateAssociatedComputersList(0)
            ComputersForAssociationPopupEdit.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Loads the computers of ClientID that the current user has permission rows for. On a missing
    ''' DataSet or no tables it reports, logs and returns, leaving the previous snapshot and grid
    ''' source as they were. Each row needs a non-null ContactId, because Field(Of Int32) cannot
    ''' convert DBNull.
    ''' </summary>
    Private Sub UpdateBasicComputerInfoList()

        Dim listOfBasicComputerInfos As New List(Of BasicComputerInfo)

        Dim results As DataSet = modMain.objdbfrm.ExecuteDataTable(String.Format("SELECT Computers.Name AS ComputerName, Computers.ComputerID, Locations.Name AS LocationName, Computers.ContactId " & _
                "FROM Computers " & _
                "JOIN Locations ON Computers.LocationID = Locations.LocationID " & _
                "JOIN UserSec ON UserSec.ComputerID = Computers.ComputerID " & _
                "WHERE UserSec.UserID = {0} AND Computers.ClientID = {1}", g_Permissions.User.UserID, ClientID))

        If results Is Nothing OrElse results.Tables.Count = 0 Then
            MessageBox.Show("An error occurred while loading computer data.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogEvent("Error loading computers for contact associated computers list.")
            Return
        End If

        For Each res As DataRow In results.Tables(0).Rows
            listOfBasicComputerInfos.Add(New BasicComputerInfo With
                {.ComputerID = res.Field(Of Int32)("ComputerID"),
                .Name = res.Field(Of String)("ComputerName"),
                .Location = res.Field(Of String)("LocationName"),
                .ContactId = res.Field(Of Int32)("ContactId")})
        Next

        _basicComputerInfos = listOfBasicComputerInfos
        ' The grid is bound to the same list instance that SetPrimaryContactForComputer and
        ' ClearPrimaryContactForComputer change in place.
        ComputersForAssociationGridControl.DataSource = _basicComputerInfos
    End Sub

    ''' <summary>
    ''' Lists snapshot computers whose primary contact is this contact or that appear among its
    ''' associations. Associated computers outside the snapshot are not shown. Each label is "Name
    ''' (Location)", with " - Primary" added when the contact is primary; for example, PC1 at HQ
    ''' with ContactId 5, viewed for contact 5, shows "PC1 (HQ) - Primary".
    ''' </summary>
    Private Sub UpdateAssociatedComputersList(contactId As Int32)
        If contactId = 0 Then
            AssociatedComputersListBox.DataSource = Nothing
            Return
        End If

        Dim associatedComputerIds As List(Of Integer) = GetAssociatedComputersForContactId(contactId)
        ' Nothing means the association query failed, and its error has already been shown; the
        ' list box is emptied rather than showing primary-only rows.
        If associatedComputerIds Is Nothing Then
            AssociatedComputersListBox.DataSource = Nothing
            Return
        End If

        AssociatedComputersListBox.DataSource = (From comp In _basicComputerInfos
            Where comp.ContactId = contactId OrElse associatedComputerIds.Contains(comp.ComputerID)
            Select New SimpleDataHolder(comp.ComputerID, String.Format("{0} ({1}){2}", comp.Name, comp.Location, If(comp.ContactId = contactId, " - Primary", "")))).ToList()
    End Sub

    ''' <summary>
    ''' Returns the cached list on a hit. Otherwise it returns Nothing on a query failure, a new
    ''' uncached empty list on zero rows, or a freshly cached list. On a hit the caller gets the
    ''' cached instance itself, so adding to or removing from it changes the cache.
    ''' </summary>
    Private Function GetAssociatedComputersForContactId(contactId As Int32) As List(Of Int32)
        If _contactComputers.ContainsKey(contactId) Then Return _contactComputers(contactId)

        ' The WHERE on ContactComputers.ContactID keeps only computers that have an association
        ' row for this contact.
        Dim results As DataSet = modMain.objdbfrm.ExecuteDataTable(String.Format("SELECT Computers.ComputerID FROM Computers " & _
                "LEFT JOIN  ContactComputers ON contactcomputers.ComputerId = Computers.ComputerId " & _
                "WHERE ContactComputers.ContactID = {0}", contactId))

        If results Is Nothing OrElse results.Tables.Count = 0 Then
            MessageBox.Show("An error occurred while loading associated computers for the contact.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogEvent("Error loading computers associated to contact " & contactId)
            Return Nothing
        End If

        Dim listOfComputerIds As New List(Of Integer)

        If results.Tables(0).Rows.Count = 0 Then
            Return listOfComputerIds
        End If

        For Each res As DataRow In results.Tables(0).Rows
            listOfComputerIds.Add(res.Field(Of Int32)("ComputerID"))
        Next

        _contactComputers.Add(contactId, listOfComputerIds)
        Return listOfComputerIds
    End Function

    ''' <summary>
    ''' Builds one multi-row INSERT for the IDs not already associated. Each ID is added to the
    ''' existing list as it is queued, so repeats within computerIds are also skipped. For example,
    ''' existing {3} and input {3,7,7} for contact 5 insert only "(7,5)". The list is updated before
    ''' the INSERT runs.
    ''' </summary>
    Private Sub AssociateComputersToContact(computerIds As Integer(), contactId As Integer)
        Dim existingContactComputerIds As List(Of Integer) = GetAssociatedComputersForContactId(contactId)
        If existingContactComputerIds Is Nothing Then Return

        Dim inserts As New List(Of String)

        For Each computerId As Integer In computerIds
            If Not existingContactComputerIds.Contains(computerId) Then
                inserts.Add(String.Format("({0},{1})", computerId, contactId))
                existingContactComputerIds.Add(computerId)
            End If
        Next

        ' With nothing new to add, no statement is sent.
        If inserts.Count = 0 Then Return

        Dim query As String = "INSERT INTO ContactComputers (ComputerId, ContactId) VALUES " & String.Join(", ", inserts.ToArray)
        modMain.objdbfrm.Execute(query)
    End Sub

    ''' <summary>
    ''' Deletes the association row only when the cache shows one. In both branches it clears the
    ''' computer's primary contact, whichever contact that currently is.
    ''' </summary>
    Private Sub DeAssociateComputerFromContact(computerId As Integer, contactId As Integer)
        If _contactComputers.ContainsKey(contactId) AndAlso _contactComputers(contactId).Contains(computerId) Then
            modMain.objdbfrm.Execute(String.Format("DELETE FROM  ContactComputers " & _
                                                       "WHERE ComputerId = {0} AND ContactId = {1}", computerId, contactId))

            ClearPrimaryContactForComputer(computerId)
            ' Removing the ID from the cached list keeps the next UpdateAssociatedComputersList
            ' consistent with the table.
            _contactComputers(contactId).Remove(computerId)
        Else
            ClearPrimaryContactForComputer(computerId)
        End If
    End Sub

    ''' <summary>
    ''' First throws if the computer is not in the snapshot; that happens before the UPDATE, so
    ''' nothing is written in that case. Setting ContactId to 0 in memory drops the " - Primary" tag
    ''' on the next list refresh.
    ''' </summary>
    Private Sub ClearPrimaryContactForComputer(computerId As Integer)
        Dim comp As BasicComputerInfo = (From tempComp In _basicComputerInfos Where tempComp.ComputerID = computerId).First

        modMain.objdbfrm.Execute("UPDATE Computers SET ContactId = 0 WHERE ComputerId = " & computerId)

        comp.ContactId = 0
    End Sub

    ''' <summary>
    ''' Same lookup rule as the clear path: the snapshot must contain the computer, and the
    ''' in-memory ContactId is updated after the database write.
    ''' </summary>
    Private Sub SetPrimaryContactForComputer(computerId As Integer, contactId As Integer)
        Dim comp As BasicComputerInfo = (From tempComp In _basicComputerInfos Where tempComp.ComputerID = computerId).First
        modMain.objdbfrm.Execute(String.Format("UPDATE Computers SET ContactId = {0} WHERE ComputerId = {1}", contactId, computerId))
        comp.ContactId = contactId
    End Sub

    ''' <summary>
    ''' Does nothing unless grid rows are selected and the contacts list has a selected ID that
    ''' parses. The selected row handles are mapped back to their bound BasicComputerInfo objects to
    ''' get the computer IDs.
    ''' </summary>
    Private Sub AssociateComputerToContactButton_Click(sender As Object, e As EventArgs) Handles AssociateComputerToContactButton.Click

        Dim contactId As Integer
        Dim selectedComputerIds As IEnumerable(Of Integer)
        Dim selectedComputerRows As Integer() = ComputersForAssociationGridView.GetSelectedRows()

        If selectedComputerRows.Count = 0 Then Return

        If ContactsListView.SelectedIDs.Count = 0 Then Return

        If Not Integer.TryParse(ContactsListView.SelectedID, contactId) Then Return

        ' This query runs lazily; ToArray on the next line evaluates it once against the current
        ' grid rows.
        selectedComputerIds = From selectedRow In selectedComputerRows
                Select CType(ComputersForAssociationGridView.GetRow(selectedRow), BasicComputerInfo).ComputerID
        AssociateComputersToContact(selectedComputerIds.ToArray(), contactId)

        ' The list box is rebuilt from the updated cache, then the popup is closed.
        UpdateAssociatedComputersList(contactId)
        ComputersForAssociationPopupEdit.ClosePopup()
    End Sub

    ''' <summary>
    ''' The selected list box item's Id is a computer ID, because UpdateAssociatedComputersList
    ''' builds each SimpleDataHolder from ComputerID.
    ''' </summary>
    Private Sub RemoveAssociatedComputerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveAssociatedComputerToolStripMenuItem.Click
        Dim selectedComputer As SimpleDataHolder = TryCast(AssociatedComputersListBox.SelectedItem, SimpleDataHolder)

        If selectedComputer Is Nothing Then Return

        If ContactsListView.SelectedIDs.Count = 0 Then Return

        Dim contactId As Integer
        If Not Integer.TryParse(ContactsListView.SelectedID, contactId) Then Return

        DeAssociateComputerFromContact(selectedComputer.Id, contactId)

        UpdateAssociatedComputersList(contactId)
    End Sub

    ''' <summary>
    ''' Cancels the menu when there is no computer or contact to act on. The single toggle item is
    ''' labeled to clear or set depending on whether the selected contact is currently the
    ''' computer's primary.
    ''' </summary>
    Private Sub AssociatedComputersContextMenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles AssociatedComputersContextMenu.Opening
        Dim selectedComputer As SimpleDataHolder = TryCast(AssociatedComputersListBox.SelectedItem, SimpleDataHolder)

        If selectedComputer Is Nothing OrElse ContactsListView.SelectedIDs.Count = 0 Then
            e.Cancel = True
            Return
        End If

        Dim contactId As Integer
        If Not Integer.TryParse(ContactsListView.SelectedID, contactId) Then
            e.Cancel = True
            Return
        End If

        Dim comp As BasicComputerInfo = (From tempComp In _basicComputerInfos Where tempComp.ComputerID = selectedComputer.Id).First()

        If comp.ContactId = contactId Then
            SetContactAsPrimaryForThisComputerToolStripMenuItem.Text = "Clear Contact As Primary For This Computer"
        Else
            SetContactAsPrimaryForThisComputerToolStripMenuItem.Text = "Set Contact As Primary For This Computer"
        End If
    End Sub

    ''' <summary>
    ''' Uses the same test as the Opening handler, so the action taken matches the label the menu
    ''' showed.
    ''' </summary>
    Private Sub SetContactAsPrimaryForThisComputerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetContactAsPrimaryForThisComputerToolStripMenuItem.Click
        Dim selectedComputer As SimpleDataHolder = TryCast(AssociatedComputersListBox.SelectedItem, SimpleDataHolder)
        If selectedComputer Is Nothing Then Return
        If ContactsListView.SelectedIDs.Count = 0 Then Return

        Dim contactId As Integer
        If Not Integer.TryParse(ContactsListView.SelectedID, contactId) Then Return

        Dim comp As BasicComputerInfo = (From tempComp In _basicComputerInfos Where tempComp.ComputerID = selectedComputer.Id).First()
        If comp.ContactId = contactId Then
            ClearPrimaryContactForComputer(comp.ComputerID)
        Else
            SetPrimaryContactForComputer(comp.ComputerID, contactId)
        End If

        ' Rebuilding the list updates the " - Primary" tag from the changed snapshot.
        UpdateAssociatedComputersList(contactId)
    End Sub
#End Region

End Class

''' <summary>
''' Row type for the association grid and the snapshot. ContactId is the primary contact, and 0
''' means none. ToString returns Name for controls that display the object directly.
''' </summary>
Public Class BasicComputerInfo
    Public Property ComputerID As Int32
    Public Property Name As String
    Public Property Location As String
    Public Property ContactId As Int32
    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class
