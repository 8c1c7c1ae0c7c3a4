' Shows a paged list of either part orders or quote requests linked to tickets, read from a MySQL
' database through the shared db object. The constructor flag picks the mode once. Load,
' DisplayData, the paging controls, the key handler and the menus all branch on that mode. Each
' display routine counts matching rows when on page 1, fetches one page with LIMIT, and fills
' lstPartQuotes, storing the record id in each item's Tag. The menu actions and the inline editor
' use that Tag to change a status or field, and then reload the list. PageNo, PageCount and
' QuoteLevel are shared by every query.
Option Explicit On

Imports Interfaces.Types
Imports EvvaLinCommon

Public Class frmQuoteParts

    ''' <summary>
    ''' Database object taken from the global objdbfrm in Load; every query and update in the form
    ''' goes through it.
    ''' </summary>
    Private objDB As db

    ''' <summary>
    ''' True in parts mode and False in quotes mode. It is set once in the constructor and read by
    ''' the loaders, MouseUp, DisplayData and the key handler.
    ''' </summary>
    Private mParts As Boolean

    ''' <summary>
    ''' Created in refreshToolTips and disposed in the Closing handler.
    ''' </summary>
    Private tTip As ToolTip

    ''' <summary>
    ''' Converts a list image into a form icon. GetHicon creates an unmanaged icon handle, and
    ''' Icon.FromHandle does not take ownership of it. The icon is therefore cloned before
    ''' LibWrap.DestroyIcon releases the handle. The Using block disposes the temporary bitmap.
    ''' </summary>
    Private Function IconFromImage(ByVal img As System.Drawing.Image) As System.Drawing.Icon
        Using bmp As New System.Drawing.Bitmap(img)
            Dim hIcon As IntPtr = bmp.GetHicon
            IconFromImage = CType(System.Drawing.Icon.FromHandle(hIcon).Clone, System.Drawing.Icon)
            LibWrap.DestroyIcon(hIcon)
        End Using
    End Function

    Public Sub New(Parts As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' mParts holds the negation of the argument, so New(False) opens the parts list and
        ' New(True) opens the quotes list.
        mParts = Not Parts

    End Sub

    Private Sub refreshToolTips()

        ' A new ToolTip is made on every call. Only the one made last is disposed on closing.
        tTip = New ToolTip

        'display tooltips?
        If modMain.objConfig.Windows("ShowToolTips") Then

            tTip.RemoveAll()
            SetupToolTip(tTip, Me.Text, ToolTipType.Default)

            If mParts Then
                'support pages

            End If

        End If

    End Sub

    ''' <summary>
    ''' Saves the window bounds, removes the form from the open-window list and disposes the
    ''' tooltip. The tooltip must exist, because refreshToolTips runs in Load.
    ''' </summary>
    Private Sub frmConfig_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        'save size settings
        Call Settings.setObjectBounds(Me)

        'update window list
        Call g_OpenWindows.Close(sender, e)

        'destroy tooltips
        Call tTip.Dispose()

    End Sub

    Private Sub frmConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Must be set before any display routine runs, because those routines and every menu
        ' action call objDB.
        objDB = objdbfrm

        ' Lets the form's KeyUp handler see F-keys and Enter before the focused control does.
        Me.KeyPreview = True

        'Restore saved location
        Call Settings.getObjectBounds(Me)

        'Set the language for the tooltip
        Call refreshToolTips()

        ' The default From date is two weeks back. It only filters the queries once completed
        ' items are included (QuoteLevel > 3).
        txtFromDate.Value = Now.AddDays(-14)

        ' Any query failure during the first fill is reported in a message box, and the form stays
        ' open with whatever the list holds.
        Try
            If mParts Then
                Call displayDataParts()
                lstPartQuotes.ContextMenu = PartsMenu
                Me.Text = "Parts On Order"
                ' Image 0 of ImageList1 is used as the parts icon and image 4 as the quotes icon.
                ' The same list also supplies the status images set in the loaders.
                Me.Icon = IconFromImage(ImageList1.Images(0))
            Else
                Call displayDataQuotes()
                lstPartQuotes.ContextMenu = QuotesMenu
                Me.Text = "Quotes"
                Me.Icon = IconFromImage(ImageList1.Images(4))
            End If
        Catch ex As Exception
            MsgBox("Error in your SQL Statement. " & ex.Message, MsgBoxStyle.Critical)
        End Try


    End Sub

    ''' <summary>
    ''' Fills the list with part orders whose status is below QuoteLevel. The column order set here
    ''' matters, because MouseUp edits columns 5 to 7 by index and uses their header text as
    ''' database column names.
    ''' </summary>
    Private Sub displayDataParts()

        Dim lState As ListViewState = PrepareListView(lstPartQuotes)

        With lstPartQuotes.Columns
            .Clear()
            .Add("Ticket", 50, HorizontalAlignment.Left)
            .Add("Client", 50, HorizontalAlignment.Left)
            .Add("Part Request", 50, HorizontalAlignment.Left)
            .Add("Request By", 50, HorizontalAlignment.Left)
            .Add("Status", 50, HorizontalAlignment.Left)
            .Add("OrderNo", 100, HorizontalAlignment.Left)
            .Add("TrackingNo", 100, HorizontalAlignment.Left)
            .Add("Distributor", 100, HorizontalAlignment.Left)
            .Add("Date", 50, HorizontalAlignment.Left)
        End With

        ' The total is counted only when on page 1. Moving forward or back reuses PageCount, so
        ' any change to the filter must also reset PageNo to 1.
        If PageNo = 1 Then

            ' The WHERE clause must match the SELECT below, or the page count will not agree with
            ' the rows that are fetched.
            PageCount = CInt(objDB.GetValue("Select Count(*) From (((OrderParts Left Join TicketData on Orderparts.OrderPartID=TicketData.TicketDataID) Left Join Users on Users.userid=Ticketdata.userid) LEFT Join Tickets on Tickets.TicketID=Ticketdata.TicketID) Left Join Clients on Clients.ClientID=Tickets.ClientID Where OrderParts.Status<" & CStr(QuoteLevel) & CStr(IIf(IsDate(txtFromDate.Text) And QuoteLevel > 3, " AND TicketData.TicketDataDate>'" & txtFromDate.Value.ToString("yyyy-MM-dd") & "'", "")), "-9999"))

            ' Rounds the row count up to whole pages. For example, with 45 rows and 20 per page
            ' this gives 2 + Min(5, 1) = 3 pages. With exactly 40 rows it gives 2 + 0 = 2 pages,
            ' and with 0 rows it gives 0 pages.
            PageCount = CInt(PageCount \ RecordsPerPage) + Math.Min((PageCount Mod RecordsPerPage), 1)

        End If

        lblPageCount.Text = PageCount.ToString
        txtCurPage.Text = PageNo.ToString

        ' The date filter is applied only when completed orders are shown. The date is formatted
        ' yyyy-MM-dd and compared as a string literal.
        If IsDate(txtFromDate.Text) And QuoteLevel > 3 Then

            ' LIMIT offset,count picks one page. For example, PageNo 3 with 20 per page gives
            ' LIMIT 40,20. OrderParts.OrderPartID equals TicketData.TicketDataID through the join,
            ' so one id serves both tables.
            objDB.SQLString = "Select Ticketdata.Data,Users.Name as usersname,OrderParts.OrderNo,OrderParts.TrackingNo,OrderParts.Status,OrderParts.Distributor,OrderParts.OrderPartID,Tickets.TicketID,clients.name as clientname,TicketData.TicketDataDate" & " from (((OrderParts Left Join TicketData on Orderparts.OrderPartID=TicketData.TicketDataID) Left Join Users on Users.userid=Ticketdata.userid) LEFT Join Tickets on Tickets.TicketID=Ticketdata.TicketID) Left Join Clients on Clients.ClientID=Tickets.ClientID" & " Where OrderParts.Status<" & QuoteLevel & " AND TicketData.TicketDataDate>'" & txtFromDate.Value.ToString("yyyy-MM-dd") & "' LIMIT " & CStr((PageNo - 1) * RecordsPerPage) & "," & CStr(RecordsPerPage)

        Else

            objDB.SQLString = "Select Ticketdata.Data,Users.Name as usersname,OrderParts.OrderNo,OrderParts.TrackingNo,OrderParts.Status,OrderParts.Distributor,OrderParts.OrderPartID,Tickets.TicketID,clients.name as clientname,TicketData.TicketDataDate" & " from (((OrderParts Left Join TicketData on Orderparts.OrderPartID=TicketData.TicketDataID) Left Join Users on Users.userid=Ticketdata.userid) LEFT Join Tickets on Tickets.TicketID=Ticketdata.TicketID) Left Join Clients on Clients.ClientID=Tickets.ClientID" & " Where OrderParts.Status<" & QuoteLevel & " LIMIT " & CStr((PageNo - 1) * RecordsPerPage) & "," & CStr(RecordsPerPage)

        End If

        Dim dataset As DataSet = objDB.ExecuteDataTable(objDB.SQLString)

        If dataset IsNot Nothing AndAlso dataset.Tables(0).Rows.Count > 0 Then

            Dim datarow As DataRow
            Dim lstitem As ListViewItem
            Dim data As String

            ' Column indexes follow the SELECT list: 0 Data, 1 user name, 2 OrderNo, 3 TrackingNo,
            ' 4 Status, 5 Distributor, 6 OrderPartID, 7 TicketID, 8 client name, 9 date.
            For Each datarow In dataset.Tables(0).Rows

                data = ""
                If Not datarow.IsNull(0) Then
                    data = datarow(0).ToString
                End If

                ' Drops everything from the header marker onward, so only the request text is
                ' shown.
                If data.IndexOf("<-Message Headers->") > -1 Then
                    data = data.Substring(0, data.IndexOf("<-Message Headers->"))
                End If

                ' The item text is the TicketID, which MenuItem7 and "Open Ticket" read back as an
                ' integer.
                lstitem = lstPartQuotes.Items.Add(datarow(7).ToString)
                ' Tag holds the OrderPartID as a string, or Integer 0 when it is null. CStr in the
                ' update statements handles both forms.
                If datarow.IsNull(6) Then
                    lstitem.Tag = CInt(0)
                Else
                    lstitem.Tag = datarow(6).ToString
                End If

                If datarow.IsNull(8) Then
                    lstitem.SubItems.Add("")
                Else
                    lstitem.SubItems.Add(datarow(8).ToString)
                End If

                ' Line feeds become " _ " and carriage returns are dropped, keeping the cell on
                ' one line. The DoubleClick handler turns " _ " back into line breaks.
                lstitem.SubItems.Add(data.Replace(Chr(10), " _ ").Replace(Chr(13), ""))
                If datarow.IsNull(1) Then
                    lstitem.SubItems.Add("")
                Else
                    lstitem.SubItems.Add(datarow(1).ToString)
                End If

                ' Statuses 1 to 3 map to a caption, a list image and a state image. Only the
                ' values covered by the QuoteLevel bound reach this code.
                Select Case CInt(datarow(4))
                    Case 1
                        lstitem.SubItems.Add("New")
                        lstitem.ImageIndex = 1
                        lstitem.StateImageIndex = 1
                    Case 2
                        lstitem.SubItems.Add("Placed")
                        lstitem.ImageIndex = 2
                        lstitem.StateImageIndex = 3
                    Case 3
                        lstitem.SubItems.Add("Finished")
                        lstitem.ImageIndex = 3
                        lstitem.StateImageIndex = 3
                End Select

                If datarow.IsNull(2) Then
                    lstitem.SubItems.Add("")
                Else
                    lstitem.SubItems.Add(datarow(2).ToString)
                End If

                If datarow.IsNull(3) Then
                    lstitem.SubItems.Add("")
                Else
                    lstitem.SubItems.Add(datarow(3).ToString)
                End If

                If datarow.IsNull(5) Then
                    lstitem.SubItems.Add("")
                Else
                    lstitem.SubItems.Add(datarow(5).ToString)
                End If

                If datarow.IsNull(9) Then
                    lstitem.SubItems.Add("")
                Else
                    lstitem.SubItems.Add(datarow(9).ToString)
                End If

            Next

            dataset.Dispose()

        End If

        Try
            dataset.Dispose()
        Catch
        End Try

        ' Restores the list through FinishListView with the ListViewState captured by
        ' PrepareListView at the start.
        Call FinishListView(lState, True)

        dataset = Nothing

    End Sub

    ''' <summary>
    ''' Fills the list with quote requests whose status is below QuoteLevel, following the same
    ''' count, page and fill steps as displayDataParts. There are six columns and no inline editing.
    ''' </summary>
    Private Sub displayDataQuotes()

        Dim lState As ListViewState = PrepareListView(lstPartQuotes)

        With lstPartQuotes.Columns
            .Clear()
            .Add("Ticket", 50, HorizontalAlignment.Left)
            .Add("Client", 50, HorizontalAlignment.Left)
            .Add("Quote Request", 50, HorizontalAlignment.Left)
            .Add("Request By", 50, HorizontalAlignment.Left)
            .Add("Status", 50, HorizontalAlignment.Left)
            .Add("Date", 50, HorizontalAlignment.Left)
        End With

        If PageNo = 1 Then

            ' This must keep the same WHERE clause as the two SELECTs below so that PageCount
            ' matches the pages fetched.
            PageCount = CInt(objDB.GetValue("Select Count(*) From (((Quotes Left Join TicketData on Quotes.QuoteID=TicketData.TicketDataID) Left Join Users on Users.userid=Ticketdata.userid) LEFT Join Tickets on Tickets.TicketID=Ticketdata.TicketID) Left Join Clients on Clients.ClientID=Tickets.ClientID  Where Quotes.Status<" & QuoteLevel & CStr(IIf(IsDate(txtFromDate.Text) And QuoteLevel > 3, " AND TicketData.TicketDataDate>'" & txtFromDate.Value.ToString("yyyy-MM-dd") & "'", "")), "-9999"))

            ' Same ceiling division as in displayDataParts. For example, 21 rows at 20 per page
            ' gives 1 + 1 = 2 pages.
            PageCount = CInt(PageCount \ RecordsPerPage) + Math.Min((PageCount Mod RecordsPerPage), 1)

        End If

        lblPageCount.Text = PageCount.ToString
        txtCurPage.Text = PageNo.ToString

        If IsDate(txtFromDate.Text) And QuoteLevel > 3 Then

            ' Quotes.QuoteID joins on TicketData.TicketDataID. The TicketdataID selected here is
            ' therefore also the QuoteID that the menu updates use.
            objDB.SQLString = "Select Ticketdata.Data,Users.Name as Usersname,Ticketdata.TicketdataID,Quotes.Status,Quotes.DocumentID,Tickets.TicketID,clients.name as clientname,TicketData.TicketDataDate" & " from (((Quotes Left Join TicketData on Quotes.QuoteID=TicketData.TicketDataID) Left Join Users on Users.userid=Ticketdata.userid) LEFT Join Tickets on Tickets.TicketID=Ticketdata.TicketID) Left Join Clients on Clients.ClientID=Tickets.ClientID" & "  Where Quotes.Status<" & QuoteLevel & " AND TicketData.TicketDataDate>'" & txtFromDate.Value.ToString("yyyy-MM-dd") & "' LIMIT " & CStr((PageNo - 1) * RecordsPerPage) & "," & CStr(RecordsPerPage)

        Else

            objDB.SQLString = "Select Ticketdata.Data,Users.Name as Usersname,Ticketdata.TicketdataID,Quotes.Status,Quotes.DocumentID,Tickets.TicketID,clients.name as clientname,TicketData.TicketDataDate" & " from (((Quotes Left Join TicketData on Quotes.QuoteID=TicketData.TicketDataID) Left Join Users on Users.userid=Ticketdata.userid) LEFT Join Tickets on Tickets.TicketID=Ticketdata.TicketID) Left Join Clients on Clients.ClientID=Tickets.ClientID" & "  Where Quotes.Status<" & QuoteLevel & " LIMIT " & CStr((PageNo - 1) * RecordsPerPage) & "," & CStr(RecordsPerPage)

        End If

        Dim dataset As DataSet = objDB.ExecuteDataTable(objDB.SQLString)

        If dataset IsNot Nothing AndAlso dataset.Tables(0).Rows.Count > 0 Then

            Dim datarow As DataRow
            Dim lstitem As ListViewItem
            Dim data As String

            ' Column indexes follow the SELECT list: 0 Data, 1 user name, 2 TicketdataID, 3
            ' Status, 4 DocumentID, 5 TicketID, 6 client name, 7 date.
            For Each datarow In dataset.Tables(0).Rows

                data = datarow(0).ToString

                If data.IndexOf("<-Message Headers->") > -1 Then
                    data = data.Substring(0, data.IndexOf("<-Message Headers->"))
                End If

                ' As in parts mode, the item text is the TicketID and the Tag is the id used in
                ' the status updates.
                lstitem = lstPartQuotes.Items.Add(datarow(5).ToString)
                If datarow.IsNull(2) Then
                    lstitem.Tag = CInt(0)
                Else
                    lstitem.Tag = datarow(2).ToString
                End If

                If datarow.IsNull(6) Then
                    lstitem.SubItems.Add("")
                Else
                    lstitem.SubItems.Add(datarow(6).ToString)
                End If

                lstitem.SubItems.Add(data.Replace(Chr(10), " _ ").Replace(Chr(13), ""))
                If datarow.IsNull(1) Then
                    lstitem.SubItems.Add("")
                Else
                    lstitem.SubItems.Add(datarow(1).ToString)
                End If

                ' Quote statuses 1 to 3 use images 5 to 7. Status 4 is set by "Quote Declined",
                ' and the Status < QuoteLevel bound (at most 4) keeps it out of the list.
                Select Case CInt(datarow(3))
                    Case 1
                        lstitem.SubItems.Add("New")
                        lstitem.ImageIndex = 5
                        lstitem.StateImageIndex = 5
                    Case 2
                        lstitem.SubItems.Add("Waiting on Approval")
                        lstitem.ImageIndex = 6
                        lstitem.StateImageIndex = 6
                    Case 3
                        lstitem.SubItems.Add("Approved")
                        lstitem.ImageIndex = 7
                        lstitem.StateImageIndex = 7
                End Select

                If datarow.IsNull(7) Then
                    lstitem.SubItems.Add("")
                Else
                    lstitem.SubItems.Add(datarow(7).ToString)
                End If

            Next

            dataset.Dispose()

        End If

        Try
            dataset.Dispose()
        Catch
        End Try

        Call FinishListView(lState, True)

        dataset = Nothing

    End Sub

    ''' <summary>
    ''' Sorting is done by the shared SetListViewSorter helper.
    ''' </summary>
    Private Sub lstPartQuotes_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstPartQuotes.ColumnClick

        Call SetListViewSorter(sender, e)

    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs)

        Select Case e.Button.Text

            Case "Refresh"

                Try
                    displayDataParts()
                Catch ex As Exception
                    MsgBox("Error in your SQL Statement. " & ex.Message, MsgBoxStyle.Critical)
                End Try

        End Select

    End Sub

    ''' <summary>
    ''' Opens the inline editor over the clicked cell, in parts mode only. The clicked column is
    ''' found by adding column widths, offset by the horizontal scroll position read from the list's
    ''' scroll bar.
    ''' </summary>
    Private Sub lstPartQuotes_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstPartQuotes.MouseUp

        If Not mParts Then Exit Sub

        Dim col As System.Windows.Forms.ColumnHeader
        Dim bounds As New ScrollInfoStruct
        Dim totalSize As Integer
        Dim colIndex As Integer

        'use minimal calls to the Windows API
        bounds.fMask = ScrollInfoMask.SIF_ALL
        bounds.cbSize = Runtime.InteropServices.Marshal.SizeOf(bounds)
        ' nPos is the horizontal scroll offset in pixels. Adding it to e.X converts the click
        ' position into content coordinates.
        LibWrap.GetScrollInfo(lstPartQuotes.Handle, ScrollBarDirection.SB_HORZ, bounds)

        'walk through the columns and find out where the right size side is
        totalSize = 0
        ' Stops at the first column whose right edge passes the click. For example, with 50-pixel
        ' columns, e.X 110 and nPos 30 give 140, so the loop stops at column 2 with totalSize 150.
        For Each col In lstPartQuotes.Columns
            totalSize += col.Width
            If e.X + bounds.nPos < totalSize Then Exit For
        Next

        'see if the user clicked the list but not a subitem
        If e.X + bounds.nPos > totalSize Then
            bounds = Nothing
            Exit Sub
        End If
        colIndex = col.Index

        'subtract the current item
        totalSize -= col.Width + bounds.nPos

        bounds = Nothing

        'make sure we have the right column
        If lstPartQuotes.SelectedItems.Count > 0 AndAlso colIndex > 4 And colIndex < 8 Then

            txtEditField.Text = lstPartQuotes.SelectedItems(0).SubItems(colIndex).Text
            txtEditField.Width = lstPartQuotes.Columns(colIndex).Width
            txtEditField.Height = lstPartQuotes.SelectedItems(0).Bounds.Height

            With txtEditField
                .Location = New System.Drawing.Point(totalSize + 8, lstPartQuotes.GetItemRect(lstPartQuotes.SelectedIndices(0)).Y + 2)
                .Visible = True
                ' The header text with spaces removed is used as the column name, so these headers
                ' must match the orderparts column names. %VALUE% is filled in by
                ' txtEditField_KeyUp.
                .Tag = "Update orderparts Set " & col.Text.Replace(" ", "") & "='%VALUE%' Where OrderPartID=" & CStr(lstPartQuotes.SelectedItems(0).Tag)
                .BringToFront()
                .Focus()
            End With

        End If

    End Sub

    ''' <summary>
    ''' Enter commits the edit. The typed text is escaped with MySqlHelper.EscapeString and placed
    ''' into the statement held in Tag, which is then run. The list is reloaded afterwards. Errors
    ''' are ignored, and the box stays hidden.
    ''' </summary>
    Private Sub txtEditField_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditField.KeyUp

        Try

            If txtEditField.Visible AndAlso _
              (e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return) Then

                txtEditField.Visible = False
                objDB.Execute(CStr(txtEditField.Tag).Replace("%VALUE%", MySql.Data.MySqlClient.MySqlHelper.EscapeString(txtEditField.Text)))

                'refresh (reload) the form
                displayDataParts()

            End If

        Catch
            'do nothing, we dont care

        End Try

    End Sub

    ''' <summary>
    ''' MouseDown runs before MouseUp. A click therefore abandons any open edit without saving, and
    ''' MouseUp may reopen the editor on the new cell.
    ''' </summary>
    Private Sub lstPartQuotes_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lstPartQuotes.MouseDown

        'make the textbox disappear
        txtEditField.Visible = False

    End Sub

    ''' <summary>
    ''' One handler serves every context-menu action and chooses the action by the menu item's
    ''' caption, so renaming a caption disables its action. Every action, including Refresh, needs a
    ''' selected item. The list is reloaded afterwards.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click, MenuItem1.Click, MenuItem11.Click, MenuItem9.Click, MenuItem8.Click, MenuItem6.Click, MenuItem5.Click, MenuItem4.Click, MenuItem3.Click


        Try

            Dim menuItem As System.Windows.Forms.MenuItem = CType(sender, System.Windows.Forms.MenuItem)

            If lstPartQuotes.SelectedItems.Count > 0 Then

                Select Case menuItem.Text

                    Case "Refresh"

                        PageNo = 1

                    Case "Open Ticket"

                        objFrmMain.OpenWindow_Ticket(Nothing, Nothing, CInt(lstPartQuotes.SelectedItems(0).SubItems(0).Text))

                    Case "Parts on Order"

                        objDB.Execute("Update orderparts Set Status=2 where OrderPartID=" & CStr(lstPartQuotes.SelectedItems(0).Tag))

                    ' Marks the part order finished and copies its ticket data row into a new
                    ' entry of DataType 16 under the current user. The action is audited against
                    ' the value returned by ExecuteSQLL, which is then looked up as the new row's
                    ' TicketDataID to find its ticket and touch that ticket's ContactDate.
                    Case "Parts Arrived"

                        Dim insert, tickets As Integer

                        objDB.Execute("Update orderparts Set Status=3 where OrderPartID=" & CStr(lstPartQuotes.SelectedItems(0).Tag))

                        insert = objDB.ExecuteSQLL("Insert Into TicketData (TicketID,DataType,Data,UserID) (Select TicketData.TicketID,16,TicketData.Data," & g_Permissions.User.UserID & " From TicketData Where TicketData.TicketDataID=" & CStr(lstPartQuotes.SelectedItems(0).Tag) & ");")
                        g_Audit.AuditAction("Parts Arrived", 6, insert, objDB, "")

                        tickets = CInt(objDB.GetValue("Select TicketID from TicketData where Ticketdataid=" & CStr(insert), "-9999"))

                        objDB.Execute("Update tickets Set ContactDate=now() where TicketID=" & CStr(tickets))

                    ' Sets the quote to status 2 and adds a DataType 18 copy of the request.
                    ' Unlike the other quote actions, it does not update the ticket's ContactDate.
                    Case "Quote Sent"

                        Dim insert As Integer

                        objDB.Execute("Update Quotes Set Status=2 where QuoteID=" & CStr(lstPartQuotes.SelectedItems(0).Tag))

                        insert = objDB.ExecuteSQLL("Insert Into TicketData (TicketID,DataType,Data,UserID) (Select TicketData.TicketID,18,TicketData.Data," & g_Permissions.User.UserID & " From TicketData Where TicketData.TicketDataID=" & CStr(lstPartQuotes.SelectedItems(0).Tag) & ");")
                        g_Audit.AuditAction("Quote Sent", 6, insert, objDB, "")

                    Case "Quote Approved"

                        Dim insert, tickets As Integer

                        objDB.Execute("Update Quotes Set Status=3 where QuoteID=" & CStr(lstPartQuotes.SelectedItems(0).Tag))

                        insert = objDB.ExecuteSQLL("Insert Into TicketData (TicketID,DataType,Data,UserID) (Select TicketData.TicketID,19,TicketData.Data," & g_Permissions.User.UserID & " From TicketData Where TicketData.TicketDataID=" & CStr(lstPartQuotes.SelectedItems(0).Tag) & ");")
                        g_Audit.AuditAction("Quote Approved", 6, insert, objDB, "")

                        tickets = CInt(objDB.GetValue("Select TicketID from TicketData where Ticketdataid=" & CStr(insert), "-9999"))

                        objDB.Execute("Update tickets Set ContactDate=now() where TicketID=" & CStr(tickets))

                    ' Status 4 takes the quote out of both filters, since QuoteLevel is at most 4,
                    ' so it leaves the list on reload.
                    Case "Quote Declined"

                        Dim insert, tickets As Integer

                        objDB.Execute("Update Quotes Set Status=4 where QuoteID=" & CStr(lstPartQuotes.SelectedItems(0).Tag))

                        insert = objDB.ExecuteSQLL("Insert Into TicketData (TicketID,DataType,Data,UserID) (Select TicketData.TicketID,20,TicketData.Data," & g_Permissions.User.UserID & " From TicketData Where TicketData.TicketDataID=" & CStr(lstPartQuotes.SelectedItems(0).Tag) & ");")
                        g_Audit.AuditAction("Quote Declined", 6, insert, objDB, "")

                        tickets = CInt(objDB.GetValue("Select TicketID from TicketData where Ticketdataid=" & CStr(insert), "-9999"))

                        objDB.Execute("Update tickets Set ContactDate=now() where TicketID=" & CStr(tickets))

                    Case Else

                        'nothing to do, there is no other menu item.

                End Select

                ' Reloads in the current mode. Refresh only reset PageNo above, and this call then
                ' recounts the pages.
                Try
                    DisplayData()
                Catch
                End Try

            End If

        Catch ex As Exception
            MsgBox("Error in your SQL Statement. " & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Opens frmTicketData as a modal dialog to add a comment to the selected item's ticket. The
    ''' ticket id comes from the item text, and the ticket subject is queried for the dialog
    ''' caption.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem7.Click, MenuItem10.Click

        Try

            If lstPartQuotes.SelectedItems.Count > 0 Then

                Dim f As New frmTicketData("", "Add Comment For #" & lstPartQuotes.SelectedItems(0).SubItems(0).Text & " - " & objDB.GetSQL("Select Subject from Tickets where TicketID=" & lstPartQuotes.SelectedItems(0).SubItems(0).Text, "-9999"), CInt(lstPartQuotes.SelectedItems(0).SubItems(0).Text), 3, g_Permissions.User.UserID, True, "", "", False, Nothing)

                f.ShowDialog(Me)

            End If
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Shows the full request text with its line breaks restored. The caption uses the client and
    ''' requester cells, which sit at indexes 1 and 3 in both modes.
    ''' </summary>
    Private Sub lstPartQuotes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstPartQuotes.DoubleClick

        Try

            If lstPartQuotes.SelectedItems.Count > 0 Then

                MsgBox(lstPartQuotes.SelectedItems(0).SubItems(2).Text.Replace(" _ ", vbCrLf), MsgBoxStyle.Information, "Request for " & lstPartQuotes.SelectedItems(0).SubItems(1).Text & " by " & lstPartQuotes.SelectedItems(0).SubItems(3).Text)

            End If
        Catch
        End Try

    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click

        Try

            ' PageCount is not recomputed here because PageNo stays above 1.
            If PageNo > 1 Then

                PageNo -= 1
                DisplayData()
            End If
        Catch
        End Try

    End Sub

    Private Sub btnForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnForward.Click

        Try

            If PageNo < PageCount Then

                PageNo += 1
                DisplayData()
            End If

        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Going back to page 1 makes the display routine recount pages with the current From date.
    ''' </summary>
    Private Sub bntFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntFilter.Click

        Try


            PageNo = 1
            DisplayData()
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Blocks keys other than digits and control keys. KeyPress fires before the text changes, so
    ''' PageNo is read from the text as it was before this key, and an empty box fails CInt
    ''' silently.
    ''' </summary>
    Private Sub txtCurPage_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCurPage.KeyPress

        Try

            If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then e.Handled = True

            PageNo = CInt(txtCurPage.Text)
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Enter reads the whole typed number and shows that page.
    ''' </summary>
    Private Sub txtCurPage_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCurPage.KeyDown

        Try

            If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then

                PageNo = CInt(txtCurPage.Text)
                DisplayData()
            End If

        Catch

        End Try

    End Sub

    Public Sub DisplayData()

        If mParts Then
            displayDataParts()
        Else
            displayDataQuotes()
        End If

    End Sub

    ''' <summary>
    ''' PageNo is 1-based and sets the LIMIT offset. PageCount is recounted only on page 1.
    ''' QuoteLevel is a strict upper bound on Status: 3 shows statuses 1 and 2, and 4 also shows
    ''' status 3 and turns on the date filter.
    ''' </summary>
    Dim PageNo As Integer = 1
    Dim PageCount As Integer = 1
    Dim QuoteLevel As Integer = 3

    Private Sub chkComplete_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkComplete.CheckedChanged

        ' The list is requeried from page 1, so the page count is recomputed.
        PageNo = 1
        If chkComplete.Checked Then
            QuoteLevel = 4
        Else
            QuoteLevel = 3
        End If

        DisplayData()

    End Sub

    ''' <summary>
    ''' Receives keys from every control through KeyPreview. F3 and F4 call the paging handlers
    ''' directly, since those handlers ignore their arguments. Exceptions are ignored.
    ''' </summary>
    Private Sub frmQuoteParts_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        Try

            Select Case e.KeyCode

                Case Keys.F5 'refresh page
                    DisplayData()

                Case Keys.F8 'close
                    Me.Close()

                Case Keys.F6 'close
                    Me.Close()

                Case Keys.F3 'back a page
                    btnBack_Click(Nothing, Nothing)

                Case Keys.F11 'goto HelpDesk treenode

                    If mParts Then
                        ' Highlights a node in the main window's tree, using child 3 of node 1 for
                        ' parts and child 2 for quotes.
                        FlashNode(objFrmMain.treeMain.Nodes(1).Nodes(3))
                    Else
                        FlashNode(objFrmMain.treeMain.Nodes(1).Nodes(2))
                    End If

                Case Keys.F1 'show help
                    OpenHelp(Me.Name)

                Case Keys.F4 'forward a page
                    btnForward_Click(Nothing, Nothing)

                Case Keys.Enter, Keys.Return
                    'select Ticket

                    If Not mParts Then
                        ' Enter is forwarded to MenuItem9 only in quotes mode, so it runs whatever
                        ' action that item's caption selects in MenuItem2_Click.
                        MenuItem9.PerformClick()
                    End If

            End Select

        Catch

        End Try

    End Sub
End Class
