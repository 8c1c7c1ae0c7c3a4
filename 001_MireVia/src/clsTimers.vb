''' <summary>
''' The user's ticket timers (timers table) in the Timers menu of the main window: one item per
''' timer, a click opens the timer; TimersClick also takes the Tech Center's timer menu, FinishTimer
''' keeps a timer's time as a time slip of its ticket.
''' </summary>
Friend Class clsTimers
    Private ReadOnly m_Menu As MenuItem
    ''' <summary>Menu items before this index are the fixed ones (Add timer, divider).</summary>
    Private ReadOnly m_FixedItems As Integer
    Private Const StartTimerSql As String = "Update Timers Set TimerStart=Now(),Running=1 where Running=0 and TimerID=@tid"
    Private Const DeleteTimerSql As String = "Delete From Timers where TimerID=@tid"

    Public Sub New(menu As MenuItem)
        m_Menu = menu
        m_FixedItems = If(menu Is Nothing, 0, menu.MenuItems.Count)
    End Sub

    ''' <summary>
    ''' Lists the user's timers again under the fixed items.
    ''' </summary>
    Public Sub RefreshMenus(objdb As db)
        If m_Menu Is Nothing Then Return
        Do While m_Menu.MenuItems.Count > m_FixedItems
            m_Menu.MenuItems.RemoveAt(m_Menu.MenuItems.Count - 1)
        Loop
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "Select Timers.TimerID,Timers.TicketID,Tickets.Subject,Timers.Running,Timers.Minutes from Timers left join Tickets on Timers.TicketID=Tickets.TicketID Where Timers.UserID=@uid Order by Timers.TimerID"}
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@uid", g_Permissions.User.UserID.ToString()))
        Using ds As DataSet = objdb.ParameterizedQuery(query)
            If modDBaseHelper.IsDataSetEmpty(ds) Then Return
            For Each dr As DataRow In ds.Tables(0).Rows
                Dim text As String = String.Format("#{0} {1} ({2} min){3}", dr("TicketID"), dr("Subject"), dr("Minutes"), If(CInt(dr("Running")) = 1, " *", ""))
                Dim item As New MenuItem(text, AddressOf TimersClick)
                item.Tag = CInt(dr("TimerID"))
                m_Menu.MenuItems.Add(item)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Does what a timers menu item names. A timer's item of the Timers menu (its Tag is the timer
    ''' id) and Add Timer open the timer dialog; the Tech Center's timer menu acts on the timer chosen
    ''' in the list that shows it: Start, Stop and Delete at once, Timer Notes and Timer Properties
    ''' open it, Finish Timer finishes it (FinishTimer). The dialog's Start runs the timer; its Save
    ''' stores the ticket, start (on the work date), minutes and notes, a running timer going on.
    ''' </summary>
    Public Sub TimersClick(sender As Object, e As EventArgs)
        Dim timerId As Integer = 0
        Dim tag As Object = Nothing
        Dim text As String = ""
        If TypeOf sender Is MenuItem Then
            Dim item As MenuItem = DirectCast(sender, MenuItem)
            tag = item.Tag
            text = item.Text
            ' An item of a list's menu acts on the list's chosen row (its Tag is the timer id).
            If tag Is Nothing AndAlso item.GetContextMenu() IsNot Nothing AndAlso TypeOf item.GetContextMenu().SourceControl Is ListView Then
                Dim list As ListView = CType(item.GetContextMenu().SourceControl, ListView)
                If list.SelectedItems.Count > 0 Then tag = list.SelectedItems(0).Tag
            End If
        ElseIf TypeOf sender Is ToolStripItem Then
            tag = DirectCast(sender, ToolStripItem).Tag
        ElseIf TypeOf sender Is Control Then
            tag = DirectCast(sender, Control).Tag
        End If
        If tag IsNot Nothing Then Integer.TryParse(tag.ToString(), timerId)
        If text = MenuText("TimersMenu_AddTimer.Text") Then
            timerId = 0
        ElseIf timerId = 0 Then
            ' Start, Stop, Notes, Finish, Delete and Properties need a chosen timer.
            Return
        ElseIf text = MenuText("TimersMenu_FinishTimer.Text") Then
            FinishTimer(timerId, objdbfrm, Nothing)
            Return
        ElseIf text = MenuText("TimersMenu_StartTimer.Text") OrElse text = MenuText("TimersMenu_StopTimer.Text") OrElse text = MenuText("TimersMenu_DeleteTimer.Text") Then
            Dim action As New EvvaLin.Interfaces.ParameterizedQuery
            If text = MenuText("TimersMenu_StartTimer.Text") Then
                action.Query = StartTimerSql
            ElseIf text = MenuText("TimersMenu_StopTimer.Text") Then
                action.Query = "Update Timers Set Minutes=Minutes+(TIME_TO_SEC(TIMEDIFF(Now(),TimerStart))/60),Running=0 where Running=1 and TimerID=@tid"
            Else
                action.Query = DeleteTimerSql
            End If
            action.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@tid", timerId.ToString()))
            objdbfrm.ParameterizedNonQuery(action)
            RefreshMenus(objdbfrm)
            Return
        End If
        Dim dlg As New frmTimerDialog(timerId)
        Dim result As DialogResult = dlg.ShowDialog()
        If result = DialogResult.OK OrElse result = DialogResult.Yes Then
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery
            If result = DialogResult.OK AndAlso timerId > 0 Then
                query.Query = StartTimerSql
            ElseIf result = DialogResult.OK Then
                query.Query = "Insert Into Timers (UserID,TicketID,StartTime,Running,TimerStart,Minutes,Notes) Values(@uid,@ticket,NOW(),1,NOW(),@minutes,@notes)"
            ElseIf timerId > 0 Then
                ' The minutes shown hold a running timer's time so far: it goes on from now.
                query.Query = "Update Timers Set TicketID=@ticket,StartTime=@start,TimerStart=Now(),Minutes=@minutes,Notes=@notes where TimerID=@tid"
            Else
                query.Query = "Insert Into Timers (UserID,TicketID,StartTime,Running,TimerStart,Minutes,Notes) Values(@uid,@ticket,@start,0,@start,@minutes,@notes)"
            End If
            Dim ticket As String = TicketOf(dlg)
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@tid", timerId.ToString()))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@uid", g_Permissions.User.UserID.ToString()))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@ticket", ticket))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@start", WorkStart(dlg).ToString("yyyy-MM-dd HH:mm:ss")))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@minutes", CInt(Val(dlg.txtMinutes.Text)).ToString()))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@notes", dlg.txtNotes.Text))
            objdbfrm.ParameterizedNonQuery(query)
            ' Set Techs Location: starting or saving a timer puts the tech out at the ticket's client.
            If dlg.chkLocation.Checked Then SetTechLocation(objdbfrm, 3, TicketClient(objdbfrm, ticket))
            RefreshMenus(objdbfrm)
        End If
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' Finishes a timer: the timer dialog asks its time, category, notes and options, and Save
    ''' keeps the time as a work item of the ticket with its time slip (on the work date, in the
    ''' time category), finishes the ticket when Finish Ticket is checked, sets the tech's location
    ''' IN when Set Techs Location is checked, and removes the timer.
    ''' </summary>
    Public Sub FinishTimer(timerId As Integer, objdb As db, owner As Form)
        Dim dlg As New frmTimerDialog(timerId)
        dlg.pnlCategory.Visible = True
        dlg.chkFinishTicket.Visible = True
        dlg.chkSendResponse.Visible = True
        dlg.btnOK.Visible = False
        If dlg.ShowDialog(owner) = DialogResult.Yes Then
            Dim ticketId As Integer = CInt(Val(TicketOf(dlg)))
            Dim clientId As Integer = TicketClient(objdb, ticketId.ToString())
            modTicket.CreateTicketItem(ticketId, 9, dlg.txtNotes.Text, "", g_Permissions.User.UserID, clientId, CInt(Val(dlg.txtMinutes.Text)), objdb.Conn, Nothing, "", "",
                                       GetIDFromCombo(dlg.cbxTimeCategory), WorkStart(dlg).ToString("yyyy-MM-dd HH:mm:ss"), dlg.chkSendResponse.Checked, 0)
            If dlg.chkFinishTicket.Checked Then
                modTicket.CreateTicketItem(ticketId, 6, objConfig.Username, "", g_Permissions.User.UserID, clientId, 0, objdb.Conn, Nothing, "", "", 1, "NOW()", dlg.chkSendResponse.Checked, 0)
            End If
            If dlg.chkLocation.Checked Then SetTechLocation(objdb, 1, 0)
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = DeleteTimerSql}
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@tid", timerId.ToString()))
            objdb.ParameterizedNonQuery(query)
        End If
        dlg.Dispose()
        RefreshMenus(objdb)
    End Sub

    ''' <summary>The text of a Timers menu item, as the Tech Center's timer menu takes it.</summary>
    Private Shared Function MenuText(key As String) As String
        Return MireVia.Localization.LocalizationService.Instance.GetString("frmMain", key, True)
    End Function

    ''' <summary>The TicketID of the dialog's ticket (an item is its text, a NUL char and the TicketID).</summary>
    Private Shared Function TicketOf(dlg As frmTimerDialog) As String
        Dim ticket As String = CStr(dlg.cbxTicket.SelectedItem)
        Return ticket.Substring(ticket.IndexOf(vbNullChar) + 1)
    End Function

    ''' <summary>The dialog's start time on its work date.</summary>
    Private Shared Function WorkStart(dlg As frmTimerDialog) As Date
        Return dlg.dtpWorkDate.Value.Date.Add(dlg.dtpStartTime.Value.TimeOfDay)
    End Function

    Private Shared Function TicketClient(objdb As db, ticketId As String) As Integer
        Return CInt(Val(objdb.ParameterizedScalar(ComputerScreen.AsyncHelpers.FormattedStringToParameterizedQuery("Select ClientID From Tickets Where TicketID={0}", ticketId), "0")))
    End Function

    ''' <summary>The tech's location: 3 out at a client, 1 IN (as the Status menu sets it).</summary>
    Private Shared Sub SetTechLocation(objdb As db, status As Integer, clientId As Integer)
        objdb.ParameterizedNonQuery(ComputerScreen.AsyncHelpers.FormattedStringToParameterizedQuery("Update users_extend Set Status={0},ClientID={1},StatusMSG='' where UserID={2}", status, clientId, g_Permissions.User.UserID))
    End Sub
End Class
