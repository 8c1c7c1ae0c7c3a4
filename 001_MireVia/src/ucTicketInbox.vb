' A user control that lists support tickets in a tree grouped by status and acts on the selected
' ticket through a right-click menu. The constructor stores the user id and builds the menu. Load
' appends that user's name to the root node and calls Initialize, which empties every group node,
' queries up to 300 tickets and files each under a group by its Status. Ticket nodes carry their
' TicketID in Tag, and TicketClick relies on that to tell tickets from group nodes.
' Double-clicking a ticket raises OpenTicket for the host, and a menu action that passes the node
' checks ends with Initialize so the tree shows the change.
Imports EvvaLinCommon
Imports MySql.Data.MySqlClient
Public Class ucTicketInbox
    Private m_Tickets As ArrayList = New ArrayList
    ''' <summary>
    ''' Set by the constructor (0 when omitted) and passed to the ticket forms; Initialize filters
    ''' by g_Permissions.User.UserID instead.
    ''' </summary>
    Private m_UserID As Integer
    Private Sub ucTicketInbox_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        m_UserID = Nothing
        m_Tickets = Nothing
    End Sub

    ''' <summary>
    ''' Raised with the tree's sender and the click arguments unchanged, so a handler reads the
    ''' ticket id from e.Node.Tag.
    ''' </summary>
    Event OpenTicket(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs)

    Private Sub ucTicketInbox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim tmpNode As TreeNode = treeMain.Nodes("node_Tickets")
        ' Initialize rewrites only group node texts, so this suffix on the root node survives each
        ' refresh.
        tmpNode.Text &= " - " & modDBaseHelper.getUserName(m_UserID)
        Me.Initialize()
    End Sub
    Public Sub New(Optional userID As Integer = 0)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_UserID = userID
        ' Add context menu
        Dim cm As New ContextMenu
        ' All eleven items share TicketClick, which chooses the action by the item's Text, so a
        ' caption must match its Case label exactly.
        cm.Name = "mnuTickets"

        'set the menu up

        Dim NewMenuItem As New MenuItem("Reply", New EventHandler(AddressOf TicketClick))
        Dim NewMenuItem2 As New MenuItem("Comment", New EventHandler(AddressOf TicketClick))
        Dim NewMenuItem3 As New MenuItem("View Ticket", New EventHandler(AddressOf TicketClick))
        Dim NewMenuItem4 As New MenuItem("Open\Take", New EventHandler(AddressOf TicketClick))
        Dim NewMenuItem5 As New MenuItem("Elevate", New EventHandler(AddressOf TicketClick))
        Dim NewMenuItem6 As New MenuItem("Stall", New EventHandler(AddressOf TicketClick))
        Dim NewMenuItem7 As New MenuItem("Finish", New EventHandler(AddressOf TicketClick))
        Dim NewMenuItem8 As New MenuItem("Delete", New EventHandler(AddressOf TicketClick))
        Dim NewMenuItem9 As New MenuItem("Print", New EventHandler(AddressOf TicketClick))
        Dim NewMenuItem10 As New MenuItem("Assign", New EventHandler(AddressOf TicketClick))
        Dim NewMenuItem11 As New MenuItem("Active Timeslip", New EventHandler(AddressOf TicketClick))

        cm.MenuItems.Add(NewMenuItem)
        cm.MenuItems.Add(NewMenuItem2)
        cm.MenuItems.Add(NewMenuItem3)
        cm.MenuItems.Add(NewMenuItem4)
        cm.MenuItems.Add(NewMenuItem5)
        cm.MenuItems.Add(NewMenuItem6)
        cm.MenuItems.Add(NewMenuItem7)
        cm.MenuItems.Add(NewMenuItem8)
        cm.MenuItems.Add(NewMenuItem9)
        cm.MenuItems.Add(NewMenuItem10)
        cm.MenuItems.Add(NewMenuItem11)

        'Menu Is Done
        treeMain.ContextMenu = cm
    End Sub

    ''' <summary>
    ''' Friend so the containing form can refresh the tree; it rebuilds every group from a fresh
    ''' query.
    ''' </summary>
    Friend Sub Initialize()
        Dim tickets As DataSet
        Dim mnuParent As TreeNode
        Dim bSkip As Boolean


        With treeMain.Nodes("node_Tickets")
            .Expand()

            ' The New node is not cleared itself because its children are the three sub-groups,
            ' which must stay in place.
            ClearGroup(.Nodes("node_Tickets_New").Nodes("node_Tickets_New_My"))
            ClearGroup(.Nodes("node_Tickets_New").Nodes("node_Tickets_New_Unassigned"))
            ClearGroup(.Nodes("node_Tickets_New").Nodes("node_Tickets_New_Other"))
            .Nodes("node_Tickets_New").Expand()
            ClearGroup(.Nodes("node_Tickets_Open"))
            ClearGroup(.Nodes("node_Tickets_Stalled"))
            ClearGroup(.Nodes("node_Tickets_Complete"))
        End With

        ' Without a connection or permissions the groups stay empty and read "[0]".
        If Not objdbfrm Is Nothing AndAlso g_Permissions IsNot Nothing Then


            ' Returns tickets assigned to the current user or belonging to one of their preferred
            ' clients, capped at 300 rows.
            tickets = objdbfrm.ExecuteDataTable("select * from tickets where UserID='" & g_Permissions.User.UserID & "' or ClientID in (" & SqlHelper.IntegerListToCSV(g_Permissions.User.PreferredClients) & ") limit 300")
            If tickets IsNot Nothing Then

                If tickets.Tables(0).Rows.Count > 0 Then
                    mnuParent = Nothing
                    bSkip = False
                    ' Two days; completed tickets older than this are left out of the tree.
                    Dim compareDate As TimeSpan = New TimeSpan(2, 0, 0, 0)
                    For Each r As DataRow In tickets.Tables(0).Rows
                        Select Case CType(r("Status"), Integer)
                            Case 1 'new ticket here
                                ' New tickets split by assignee: the current user goes to My,
                                ' UserID 0 to Unassigned, anyone else to Other.
                                If CType(r("UserID"), Integer) = g_Permissions.User.UserID Then
                                    mnuParent = treeMain.Nodes("node_Tickets").Nodes("node_Tickets_New").Nodes("node_Tickets_New_My")
                                ElseIf CType(r("UserID"), Integer) = 0 Then
                                    mnuParent = treeMain.Nodes("node_Tickets").Nodes("node_Tickets_New").Nodes("node_Tickets_New_Unassigned")
                                Else
                                    mnuParent = treeMain.Nodes("node_Tickets").Nodes("node_Tickets_New").Nodes("node_Tickets_New_Other")
                                End If

                            Case 2 'open
                                mnuParent = treeMain.Nodes("node_Tickets").Nodes("node_Tickets_Open")
                            Case 3 'Stalled
                                mnuParent = treeMain.Nodes("node_Tickets").Nodes("node_Tickets_Stalled")
                            Case 4
                                ' Example: at noon Wednesday the cutoff is noon Monday, so a
                                ' ticket finished Sunday is skipped.
                                If CType(r("UpdateDate"), DateTime) > (Now.Subtract(compareDate)) Then
                                    mnuParent = treeMain.Nodes("node_Tickets").Nodes("node_Tickets_Complete")
                                Else
                                    bSkip = True

                                End If

                            Case Else
                                bSkip = True

                        End Select

                        ' bSkip is reset below for every row, so one skipped row does not hide the
                        ' next.
                        If bSkip = False Then

                            ' The Tag holds the integer TicketID; group nodes have no Tag, which
                            ' TicketClick uses to ignore them.
                            mnuParent.Nodes.Add("node_" & r("Subject"), "#" & r("TicketID") & " - " & r("Subject"), 0, 0).Tag = CType(r("TicketID"), Integer)

                            ' Label is the text after the last underscore of the group's name plus
                            ' its child count, e.g. node_Tickets_Open with 3 tickets reads "Open
                            ' [3]".
                            mnuParent.Text = mnuParent.Name.Substring(mnuParent.Name.LastIndexOf("_"c) + 1) _
                                & " [" & mnuParent.Nodes.Count & "]"
                        End If
                        bSkip = False
                    Next
                    compareDate = Nothing
                    bSkip = Nothing
                    mnuParent = Nothing
                    ' Turns "My [2]" into the configured user name with "'s [2]"; when the query
                    ' returns no rows the label stays "My [0]".
                    treeMain.Nodes("node_Tickets").Nodes("node_Tickets_New").Nodes("node_Tickets_New_My").Text = treeMain.Nodes("node_Tickets").Nodes("node_Tickets_New").Nodes("node_Tickets_New_My").Text.Replace("My", objConfig.Username & "'s")


                End If
                tickets.Dispose()

            End If
            tickets = Nothing

        End If


    End Sub

    ''' <summary>
    ''' Uses the same naming rule as Initialize, so group node names must keep their label after the
    ''' last underscore.
    ''' </summary>
    Private Sub ClearGroup(ByVal group As TreeNode)
        group.Nodes.Clear()
        group.Text = group.Name.Substring(group.Name.LastIndexOf("_"c) + 1) & " [0]"
    End Sub

    ''' <summary>
    ''' Right-click selects the node because TicketClick acts on the tree's SelectedNode; without
    ''' this the menu would act on whichever node was selected before.
    ''' </summary>
    Private Sub treeMain_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles treeMain.NodeMouseClick
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                treeMain.SelectedNode = e.Node
        End Select

    End Sub

    Private Sub treeMain_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles treeMain.NodeMouseDoubleClick
        ' Tickets under Open, Stalled and Complete sit at level 2 and those under the New
        ' sub-groups at level 3, but the sub-groups are level 2 too, so the named group nodes
        ' below are matched and do nothing.
        If e.Node.Level > 1 Then 'ignore core nodes
            Select Case e.Node.Name
                Case "node_Tickets_New_My"
                Case "node_Tickets_New_Unassigned"
                Case "node_Tickets_New_Other"
                Case "node_Tickets_Open"
                Case "node_Tickets_Stalled"
                Case "node_Tickets_Complete"
                Case "node_Tickets_New"
                Case "node_Tickets"

                Case Else
                    RaiseEvent OpenTicket(sender, e)
            End Select


        End If
    End Sub
    ''' <summary>
    ''' Resolves the ticket from the tree's selected node, then runs the action named by the menu
    ''' caption.
    ''' </summary>
    Private Sub TicketClick(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            Dim tmpMenu As MenuItem = Nothing

            If TypeOf Sender Is MenuItem Then
                tmpMenu = CType(Sender, MenuItem)
            End If
            Dim tmpNode As TreeNode = Nothing
            If TypeOf tmpMenu.GetContextMenu.SourceControl Is TreeView Then
                tmpNode = CType(tmpMenu.GetContextMenu.SourceControl(), TreeView).SelectedNode
                ' A group node has no Tag, so the menu does nothing there; this exit also skips
                ' the refresh at the end.
                If tmpNode.Tag Is Nothing Then Exit Sub
            End If
            If tmpNode Is Nothing Then Exit Sub
            objdbTik.Ping()
            Select Case tmpMenu.Text
                Case "Reply"
                    ' Windows are tracked by action plus ticket id, e.g. "Respond42", so each
                    ' ticket has at most one reply window and a second click brings it forward.
                    If g_OpenWindows.List.ContainsKey("Respond" & CType(tmpNode.Tag, String)) Then
                        BringFormToFront(CType(g_OpenWindows.List("Respond" & CType(tmpNode.Tag, String)), frmTicketData))
                    Else


                        ' The body quotes the newest TicketData entry of type 1 or 2, cut before
                        ' any "<-Message" marker, with "->" at the start of each line: "Hi" and
                        ' "thanks" become two blank lines, "->Hi", "->thanks" and a final line
                        ' break.
                        Dim frmTemp As New frmTicketData("" & vbNewLine & vbNewLine & "->" & objdbfrm.GetSQL("Select if(instr(data,'<-Message')>0,SUBSTRING(data,1,instr(data,'<-Message')-1),data) from TicketData where (DataType=1 or DataType=2) and TicketID=" & CType(tmpNode.Tag, String) & " ORDER BY TicketDataDate DESC Limit 1;", "-9999").Replace(vbNewLine, vbNewLine & "->") & vbNewLine, "Ticket #" & CType(tmpNode.Tag, String) & " - Reply to " & objdbfrm.GetSQL("Select RequestorEmail from Tickets where TicketID=" & CType(tmpNode.Tag, String), "-9999"), CType(tmpNode.Tag, Integer), 2, m_UserID, True, objdbfrm.GetSQL("Select RequestorEmail from Tickets where TicketID=" & CType(tmpNode.Tag, String), "-9999"), "", False)
                        g_OpenWindows.List.Add("Respond" & CType(tmpNode.Tag, String), frmTemp)
                        frmTemp.Show()
                        SetupWindow(frmTemp, "Respond" & CType(tmpNode.Tag, String))
                    End If
                Case "Comment"
                    If g_OpenWindows.List.ContainsKey("Comment" & CType(tmpNode.Tag, String)) Then
                        BringFormToFront(CType(g_OpenWindows.List("Comment" & CType(tmpNode.Tag, String)), frmTicketData))
                    Else
                        Dim newData As New frmTicketData("", "Add Comment For #" & CType(tmpNode.Tag, String) & " - " & objdbfrm.GetSQL("Select Subject from Tickets where TicketID=" & CType(tmpNode.Tag, String), "-9999"), CType(tmpNode.Tag, Integer), 3, m_UserID, True)
                        g_OpenWindows.List.Add("Comment" & CType(tmpNode.Tag, String), newData)
                        newData.Show()
                        SetupWindow(newData, "Comment" & CType(tmpNode.Tag, String))
                    End If

                Case "View Ticket"
                    Dim newtckt As New frmTicket(CType(tmpNode.Tag, Integer), m_UserID)
                    newtckt.Show()
                Case "Open\Take"
                    Dim assignID As String = objdbfrm.GetValue("Select UserID From Tickets Where TicketID=" & CType(CType(tmpNode.Tag, Integer), String), "-9999")
                    ' An unassigned ticket ("0") or one already held by this user is taken at once
                    ' with item type 5; any other holder needs the confirmation below.
                    If assignID = "0" Or CType(assignID, Integer) = m_UserID Then
                        Dim iReturnValue As Integer = CreateTicketItem(CType(tmpNode.Tag, Integer), 5, objConfig.Username, "", g_Permissions.User.UserID, 0, 0, objdbTik.Conn, Nothing, "", "", 1, "NOW()", True, 0)
                        g_Audit.AuditAction(CType(tmpNode.Tag, String), 4, iReturnValue, objdbfrm)
                        If CBool(objConfig.Outlook(4)) Then
                            ' The message file is made only when that config flag is set and the
                            ' ticket's Priority is above 15.
                            If CType(objdbfrm.GetValue("Select Priority From tickets Where TicketID=" & tmpNode.Tag.ToString, "-9999"), Integer) > 15 Then
                                Dim msgFile As String
                                msgFile = CreateTicketMSG(CType(tmpNode.Tag, Integer), "", objdbfrm)
                            End If
                        End If
                    Else
                        ' Taking a ticket from another user asks first and records item type 4
                        ' instead of 5.
                        If MsgBox("Steal Ticket #" & CType(CType(tmpNode.Tag, Integer), String) & "?", vbYesNo, "Steal Ticket?") = MsgBoxResult.Yes Then
                            Dim iReturnValue As Integer = CreateTicketItem(CType(tmpNode.Tag, Integer), 4, objConfig.Username, "", g_Permissions.User.UserID, 0, 0, objdbTik.Conn, Nothing, "", "", 1, "NOW()", True, 0)
                            g_Audit.AuditAction(CType(tmpNode.Tag, String), 4, iReturnValue, objdbfrm)
                            If CBool(objConfig.Outlook(3)) Then
                                Dim msgFile As String = CreateTicketMSG(CType(tmpNode.Tag, Integer), "", objdbfrm)
                            End If
                        End If
                    End If
                Case "Finish"
                    If g_OpenWindows.List.ContainsKey("Finish" & CType(tmpNode.Tag, String)) Then
                        BringFormToFront(CType(g_OpenWindows.List("Finish" & CType(tmpNode.Tag, String)), frmTicketData))
                    Else


                        ' Same one-window-per-ticket rule as Reply, keyed "Finish" plus the id,
                        ' with form type 6 and the requestor's email.
                        Dim newData As New frmTicketData("", "Complete Ticket #" & CType(tmpNode.Tag, String) & " - " & objdbfrm.GetSQL("Select Subject from Tickets where TicketID=" & CType(tmpNode.Tag, String), "-9999"), CType(tmpNode.Tag, Integer), 6, m_UserID, True, objdbfrm.GetSQL("Select RequestorEmail from Tickets where TicketID=" & CType(tmpNode.Tag, String), "-9999"), , False)
                        g_OpenWindows.List.Add("Finish" & CType(tmpNode.Tag, String), newData)
                        newData.Show()
                        SetupWindow(newData, "Finish" & CType(tmpNode.Tag, String))
                    End If


                Case "Delete"
                    DeleteTicket(CType(tmpNode.Tag, String))

                Case "Print"
                    ' The record filter selects just this ticket, e.g. "{tickets.ticketid} in
                    ' [42]".
                    RunReport("\Reports\Ticket.rpt", "{tickets.ticketid} in [" & CType(tmpNode.Tag, String) & "]", "", objFrmMain)

                Case "Elevate"
                    Dim iReturnValue As Integer = CreateTicketItem(CType(tmpNode.Tag, Integer), 10, objConfig.Username, "", g_Permissions.User.UserID, 0, 0, objdbTik.Conn, Nothing, "", "", 1, "NOW()", True, 0)
                    g_Audit.AuditAction(CType(tmpNode.Tag, String), 6, iReturnValue, objdbfrm)

                Case "Active Timeslip"
                    ' Adds a running timer for the current user on this ticket, starting now at
                    ' zero minutes.
                    objdbfrm.Execute("Insert Into Timers (UserID,TicketID,StartTime,Running,TimerStart,Minutes,Notes) Values(" & g_Permissions.User.UserID & "," & CType(tmpNode.Tag, String) & ",NOW(),1,NOW(),0,'');")
                    RefreshTimers()
                Case "Stall"
                    Dim dlgStall As New frmStallUntil()

                    If dlgStall.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' Both stall modes set Status 3 so the ticket moves to Stalled on refresh;
                        ' a normal stall sets DueDate to one day before StartedDate, the other
                        ' mode uses the date picked in the calendar.
                        If dlgStall.chkNormalStall.Checked Then
                            ' The stall comment is added only when the dialog's comment box is
                            ' checked.
                            If dlgStall.chkComment.Checked Then
                                Dim iReturnValue As Integer = CreateTicketItem(CType(tmpNode.Tag, Integer), 3, "Stalled Ticket On " & CType(Now, String) & " By " & objConfig.Username & " Till " & dlgStall.mcStallDate.SelectionRange.Start.ToString, " ", g_Permissions.User.UserID, 0, 0, objdbTik.Conn)
                            End If
                            objdbfrm.Execute("Update Tickets Set Status=3,UpdateDate=Now(),DueDate=DATE_ADD(StartedDate,interval -1 Day) where TicketID=" & CType(tmpNode.Tag, Integer))
                            g_Audit.AuditAction(CType(tmpNode.Tag, String), 6, 0, objdbfrm)
                        Else
                            If dlgStall.chkComment.Checked Then
                                Dim iReturnValue As Integer = CreateTicketItem(CType(tmpNode.Tag, Integer), 3, "Stalled Ticket On " & CType(Now, String) & " By " & objConfig.Username & " Till " & dlgStall.mcStallDate.SelectionRange.Start.ToString, " ", g_Permissions.User.UserID, 0, 0, objdbTik.Conn)
                            End If
                            objdbfrm.Execute("Update Tickets Set Status=3,UpdateDate=Now(),DueDate='" & dlgStall.mcStallDate.SelectionRange.Start.ToString("yyyy-MM-dd HH:mm:ss") & "' where TicketID=" & CType(tmpNode.Tag, Integer))
                            g_Audit.AuditAction(CType(tmpNode.Tag, String), 6, 0, objdbfrm)
                        End If
                    End If
                    ' The dialog is disposed whether it was confirmed or cancelled.
                    dlgStall.Dispose()
                    dlgStall = Nothing

                Case "Assign"
                    Dim Users As New frmTicketDialog(CType(tmpNode.Tag, String))
                    Users.ShowDialog()
                    Users.Dispose()
                    Users = Nothing
                Case "Combine"

            End Select
        Catch ex As Exception
            ' Errors from any action are logged and not rethrown, so the refresh below still runs.
            g_Logger.LogEventHandler("TicketItemClick ", ex)
        End Try
        ' Reply, Comment and Finish open their forms without waiting, so this refresh runs before
        ' anything is entered in them.
        Me.Initialize()
    End Sub
End Class
