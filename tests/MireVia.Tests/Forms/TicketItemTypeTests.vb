Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' The ticket window (frmTicket) writes its items with the kinds of ticketdatatypes: Take gives
''' the ticket to the user (a take, 5), Respond saves a reply (2).
''' </summary>
<Collection("Forms")>
Public Class TicketItemTypeTests
    Implements IDisposable

    Public Sub New()
        SignInForForms()
        Run("DELETE d FROM ticketdata d JOIN tickets t ON t.TicketID = d.TicketID WHERE t.Subject = 'itemtype toner low'")
        Run("DELETE FROM tickets WHERE Subject = 'itemtype toner low'")
        Run("DELETE FROM clients WHERE Name = 'itemtype client t'")
    End Sub

    ''' <summary>Gives back to the pool the connections the ticket window and CreateTicket keep open.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        modMain.objdbfrm.Close()
        modMain.objdbTik.Close()
    End Sub

    <Fact>
    Public Sub TicketWindow_TakeGivesTheTicketItsOwnerAndRespondSavesAReply()
        Dim clientId As Integer = CInt(Run("INSERT INTO clients (Name) VALUES ('itemtype client t'); SELECT LAST_INSERT_ID()"))
        Dim ticketId As Integer = modTicket.CreateTicket(clientId, 0, 0, "bob@itemtype.example", "", "itemtype toner low", 10, modMain.objdbTik.Conn)
        modTicket.CreateTicketItem(ticketId, 1, "The toner is low.", "", modMain.g_Permissions.User.UserID, clientId, 0, modMain.objdbTik.Conn)
        Dim userId As Integer = modMain.g_Permissions.User.UserID
        Dim clientEntry As String = "itemtype client t" & Chr(0) & clientId
        modMain.objCache.ClientList.Add(clientEntry)
        Try
            Using frm As New frmTicket(ticketId, userId), closer As New DialogCloser()
                ShowWindow(frm)
                ToolBarClick(frm.ToolBar1, frm.tbbTake.Text)
                Assert.Equal(New Object() {userId, 2, True}, New Object() {CInt(Run("SELECT UserID FROM tickets WHERE TicketID = @p0", ticketId)), CInt(Run("SELECT Status FROM tickets WHERE TicketID = @p0", ticketId)), frm.tbbTimer.Enabled})

                ToolBarClick(frm.ToolBar1, "Respond")
                frm.txtData.Text = "itemtype new cartridge ordered"
                ToolBarClick(frm.ToolBar1, "Save")
            End Using
        Finally
            modMain.objCache.ClientList.Remove(clientEntry)
        End Try
        Assert.Equal("Request,Take,Reply", CStr(Run("SELECT GROUP_CONCAT(y.TicketDataType ORDER BY d.TicketDataID) FROM ticketdata d JOIN ticketdatatypes y ON y.TicketDataID = d.DataType WHERE d.TicketID = @p0", ticketId)))
    End Sub

    ''' <summary>
    ''' An item whose Attachment is NULL (no length) is listed, and choosing it after an item with
    ''' a file clears the file's label and leaves Save off.
    ''' </summary>
    <Fact>
    Public Sub TicketWindow_ItemWithNullAttachmentClearsTheFileOfTheItemBefore()
        Dim ticketId As Integer = modTicket.CreateTicket(0, 0, 0, "cy@rvb.example", "", "rvb scanner offline", 10, modMain.objdbTik.Conn)
        Try
            Run("INSERT INTO ticketdata (TicketID, DataType, Data, Attachment) VALUES (@p0, 1, @p1, 'log')", ticketId, "The log is attached.<-Message Headers-><-Attachment->" & vbCrLf & "scan.log" & vbCrLf)
            Dim bareItem As Integer = CInt(Run("INSERT INTO ticketdata (TicketID, DataType, Data, Attachment) VALUES (@p0, 3, 'rvb restarted', NULL); SELECT LAST_INSERT_ID()", ticketId))
            Using frm As New frmTicket(ticketId, modMain.g_Permissions.User.UserID), closer As New DialogCloser()
                ShowWindow(frm)
                Assert.Equal("scan.log", frm.lblAttach.Text)
                frm.lstTicketData.Items.Cast(Of ListViewItem)().Single(Function(i) CStr(i.Tag) = CStr(bareItem)).Selected = True
                Application.DoEvents()
                Assert.Equal(New Object() {"", False}, New Object() {frm.lblAttach.Text, frm.tbbSave.Enabled})
            End Using
        Finally
            Run("DELETE FROM ticketdata WHERE TicketID = @p0", ticketId)
            Run("DELETE FROM tickets WHERE TicketID = @p0", ticketId)
        End Try
    End Sub
End Class
