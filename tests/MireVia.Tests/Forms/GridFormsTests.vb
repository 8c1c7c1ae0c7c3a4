Imports System.Runtime.Serialization
Imports System.Windows.Forms
Imports MireVia
Imports Xunit
Imports ManagedTypeFlags = EvvaLinCommon.ManagedConstants.ManagedTypeFlags

''' <summary>
''' A window with a grid: a client's Managed Services tab shows the services that reach the client
''' in its grid, and the row the user focuses decides whether Edit and Remove work; its Contacts tab
''' lists the contacts, and a selected contact can be linked to the client's computers.
''' </summary>
<Collection("Forms")>
Public Class GridFormsTests
    Public Sub New()
        SignInForForms()
        RemoveRows()
    End Sub

    Private Shared Sub RemoveRows()
        Run("DELETE x FROM managedservicexref x JOIN managedservicedefinitions d ON d.ServiceDefinitionID = x.ServiceDefinitionID WHERE d.Name LIKE 'gtest grid %'")
        Run("DELETE FROM managedservicedefinitions WHERE Name LIKE 'gtest grid %'")
        Run("DELETE sc FROM subgroupscontacts sc JOIN mastergroups g ON g.GroupID = sc.groupID WHERE g.Name = 'gtest grid group'")
        Run("DELETE FROM mastergroups WHERE Name = 'gtest grid group'")
        Run("DELETE FROM contacts WHERE LastName = 'gtest grid contact'")
        Run("DELETE FROM clients WHERE Name = 'gtest grid client'")
        Run("DELETE FROM contactcomputers WHERE ComputerId = 99411")
        Run("DELETE FROM usersec WHERE ComputerID = 99411")
        Run("DELETE FROM computers WHERE ComputerID = 99411")
        Run("DELETE FROM contacts WHERE LastName = 'rtest contacts'")
        Run("DELETE FROM locations WHERE Name = 'rtest contacts office'")
        Run("DELETE FROM clients WHERE Name = 'rtest contacts client'")
    End Sub

    <Fact>
    Public Sub ManagedServices_ShowsTheClientsServicesAndTheFocusedRowSetsEditAndRemove()
        Dim clientId As Integer = CInt(Run("INSERT INTO clients (Name) VALUES ('gtest grid client'); SELECT LAST_INSERT_ID()"))
        Dim contactId As Integer = CInt(Run("INSERT INTO contacts (FirstName, LastName, ClientID) VALUES ('Ann', 'gtest grid contact', @p0); SELECT LAST_INSERT_ID()", clientId))
        Dim groupId As Integer = CInt(Run("INSERT INTO mastergroups (Name, FullName) VALUES ('gtest grid group', 'gtest grid group'); SELECT LAST_INSERT_ID()"))
        Run("INSERT INTO subgroupscontacts (groupID, contactID) VALUES (@p0, @p1)", groupId, contactId)
        Dim backup As Integer = CInt(Run("INSERT INTO managedservicedefinitions (Name, SKU) VALUES ('gtest grid backup', 'GT-BK'); SELECT LAST_INSERT_ID()"))
        Dim helpdesk As Integer = CInt(Run("INSERT INTO managedservicedefinitions (Name, SKU) VALUES ('gtest grid helpdesk', 'GT-HD'); SELECT LAST_INSERT_ID()"))
        ' The backup is applied to the client itself, the help desk to a group its contact is in.
        Run("INSERT INTO managedservicexref (ServiceDefinitionID, TargetID, TargetTypeFlags, ApplyCount) VALUES (@p0, @p1, @p2, 3), (@p3, @p4, @p5, 1)",
            backup, clientId, CInt(ManagedTypeFlags.ST_Script), helpdesk, groupId, CInt(ManagedTypeFlags.Group))
        InClientWindow(clientId, "gtest grid client",
            Sub(frm)
                frm.tbMain.SelectedTab = frm.tpgManagedServices
                Dim services = frm.ClientManagedServicesView
                Dim deadline = DateTime.Now.AddSeconds(20)
                While services.MSGridView.GetRow(1) Is Nothing AndAlso DateTime.Now < deadline
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                End While
                Dim rows = {0, 1}.Select(Function(h) DirectCast(services.MSGridView.GetRow(h), MasterService)).ToList()
                Assert.Null(services.MSGridView.GetRow(2))
                Assert.Equal({"gtest grid backup", "gtest grid helpdesk"}, rows.Select(Function(r) r.Name).OrderBy(Function(n) n).ToArray())
                Dim grid = FindGrid(services.MSGridControl)
                Assert.Equal(2, grid.RowCount)

                Dim helpdeskRow = rows.FindIndex(Function(r) r.Name = "gtest grid helpdesk")
                grid.CurrentCell = grid.Rows(helpdeskRow).Cells(grid.ColumnCount - 1)
                Assert.True(services.OptionBar.EditButton.Enabled)
                Assert.True(services.OptionBar.RemoveButton.Enabled)
                grid.CurrentCell = grid.Rows(1 - helpdeskRow).Cells(grid.ColumnCount - 1)
                Assert.False(services.OptionBar.EditButton.Enabled)
                Assert.False(services.OptionBar.RemoveButton.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub Contacts_ListShowsEveryColumnAndSelectingAContactLetsItsComputersBeAssociated()
        Dim clientId As Integer = CInt(Run("INSERT INTO clients (Name) VALUES ('rtest contacts client'); SELECT LAST_INSERT_ID()"))
        Dim locationId As Integer = CInt(Run("INSERT INTO locations (Name, ClientID) VALUES ('rtest contacts office', @p0); SELECT LAST_INSERT_ID()", clientId))
        Dim contactId As Integer = CInt(Run("INSERT INTO contacts (FirstName, LastName, ClientID, LocationID, Email, Phone, Cell) VALUES ('Ann', 'rtest contacts', @p0, @p1, 'ann@rtest.example', '555-0101', '555-0199'); SELECT LAST_INSERT_ID()", clientId, locationId))
        ' A computer of the client that the signed-in user may see (UserSec): the one the popup offers.
        Run("INSERT INTO computers (ComputerID, ClientID, LocationID, Name) VALUES (99411, @p0, @p1, 'rtest-contacts-pc')", clientId, locationId)
        Run("INSERT INTO usersec (UserID, ClientID, ComputerID, Permission) VALUES (@p0, @p1, 99411, 0)", modMain.g_Permissions.User.UserID, clientId)
        InClientWindow(clientId, "rtest contacts client",
            Sub(frm)
                frm.tbMain.SelectedTab = frm.tpgContacts
                Dim contacts = frm.ContactsListView.lstMain
                Dim deadline = DateTime.Now.AddSeconds(20)
                While contacts.Items.Count = 0 AndAlso DateTime.Now < deadline
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                End While
                Dim contact = contacts.Items.Cast(Of ListViewItem)().Single()
                Assert.Equal({"rtest contacts, Ann", "rtest contacts client", "ann@rtest.example", "555-0101", "555-0199", "rtest contacts office"},
                             contact.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(c) c.Text).ToArray())
                Assert.Equal(contactId.ToString(), Convert.ToString(contact.Tag))

                Dim popupEdit = frm.Controls.Find("ComputersForAssociationPopupEdit", True).Single()
                Assert.False(popupEdit.Enabled)
                contact.Selected = True
                Application.DoEvents()
                Assert.True(popupEdit.Enabled)
                ' The drop-down lists the computer (its only row, so the selected one); Associate links it.
                Dim associate = DirectCast(frm.Controls.Find("AssociateComputerToContactButton", True).Single(), Button)
                Dim computers = DirectCast(DirectCast(frm.Controls.Find("ComputersForAssociationGridControl", True).Single(), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                RaiseClick(popupEdit.Controls.OfType(Of TextBox)().Single())
                Application.DoEvents()
                Assert.Equal("rtest-contacts-pc", DirectCast(computers.GetRow(0), BasicComputerInfo).Name)
                associate.PerformClick()
                Assert.Equal(1L, CLng(Run("SELECT COUNT(*) FROM contactcomputers WHERE ComputerId = 99411 AND ContactId = @p0", contactId)))
                Dim associated = DirectCast(frm.Controls.Find("AssociatedComputersListBox", True).Single(), ListBox)
                Assert.Equal({"rtest-contacts-pc (rtest contacts office)"}, associated.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToArray())
            End Sub)
    End Sub

    ''' <summary>
    ''' Opens the client's window and runs the checks on it, with what the main window sets up at
    ''' start-up and the client window reads: the client in the session's client list (the tree
    ''' lists it there), the custom ticket menus, and the add-ons (none: their loader, clsPlugin,
    ''' needs WPF, which Mono lacks).
    ''' </summary>
    Private Shared Sub InClientWindow(clientId As Integer, clientName As String, checks As Action(Of frmClients))
        modMain.objCache.Clients(clientId) = clientName
        Dim ticketMenus = modMain.objFrmMain.mnuCMenus.MenuItems
        Dim addedTicketMenu = ticketMenus.Count = 0
        If addedTicketMenu Then ticketMenus.Add("Tickets")
        Dim noAddOns = DirectCast(FormatterServices.GetUninitializedObject(GetType(clsPlugin)), clsPlugin)
        noAddOns.TabPlugin = New ArrayList
        modMain.objPlugin = noAddOns
        Dim errors As New List(Of Exception)
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(s, e) errors.Add(e.Exception)
        AddHandler Application.ThreadException, onError
        Try
            Using frm As New frmClients(clientId), closer As New DialogCloser()
                ShowWindow(frm)
                Assert.Empty(errors)
                Assert.StartsWith(clientName, frm.Text)
                checks(frm)
                Assert.Empty(errors)
                Assert.Equal(0, closer.Closed)
            End Using
        Finally
            RemoveHandler Application.ThreadException, onError
            modMain.objPlugin = Nothing
            modMain.objCache.Clients.Remove(clientId)
            If addedTicketMenu Then ticketMenus.Clear()
            RemoveRows()
        End Try
    End Sub

    ''' <summary>The grid the user sees rows in (the first one shown inside the control).</summary>
    Private Shared Function FindGrid(ctl As Control) As DataGridView
        For Each child As Control In ctl.Controls
            If Not child.Visible Then Continue For
            If TypeOf child Is DataGridView Then Return DirectCast(child, DataGridView)
            Dim found = FindGrid(child)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function
End Class
