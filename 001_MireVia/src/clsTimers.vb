''' <summary>
''' The user's ticket timers (timers table) in the Timers menu of the main window: one item per
''' timer, a click opens the timer; FinishTimer stops a running timer and keeps its minutes.
''' </summary>
Friend Class clsTimers
    Private ReadOnly m_Menu As MenuItem
    ''' <summary>Menu items before this index are the fixed ones (Add timer, divider).</summary>
    Private ReadOnly m_FixedItems As Integer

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
    ''' Opens the timer of a timers menu item (or of any control whose Tag is the timer id; none,
    ''' as Add Timer, is a new timer) and keeps what the dialog asks: Start runs the timer, Save
    ''' stores its ticket, start, minutes and notes and stops it.
    ''' </summary>
    Public Sub TimersClick(sender As Object, e As EventArgs)
        Dim timerId As Integer = 0
        Dim tag As Object = Nothing
        If TypeOf sender Is MenuItem Then
            tag = DirectCast(sender, MenuItem).Tag
        ElseIf TypeOf sender Is ToolStripItem Then
            tag = DirectCast(sender, ToolStripItem).Tag
        ElseIf TypeOf sender Is Control Then
            tag = DirectCast(sender, Control).Tag
        End If
        If tag IsNot Nothing Then Integer.TryParse(tag.ToString(), timerId)
        Dim dlg As New frmTimerDialog(timerId)
        Dim result As DialogResult = dlg.ShowDialog()
        If result = DialogResult.OK OrElse result = DialogResult.Yes Then
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery
            If result = DialogResult.OK AndAlso timerId > 0 Then
                query.Query = "Update Timers Set TimerStart=Now(),Running=1 where Running=0 and TimerID=@tid"
            ElseIf result = DialogResult.OK Then
                query.Query = "Insert Into Timers (UserID,TicketID,StartTime,Running,TimerStart,Minutes,Notes) Values(@uid,@ticket,NOW(),1,NOW(),@minutes,@notes)"
            ElseIf timerId > 0 Then
                query.Query = "Update Timers Set TicketID=@ticket,StartTime=@start,Running=0,Minutes=@minutes,Notes=@notes where TimerID=@tid"
            Else
                query.Query = "Insert Into Timers (UserID,TicketID,StartTime,Running,TimerStart,Minutes,Notes) Values(@uid,@ticket,@start,0,@start,@minutes,@notes)"
            End If
            ' A ticket item is its text, a NUL char and the TicketID.
            Dim ticket As String = CStr(dlg.cbxTicket.SelectedItem)
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@tid", timerId.ToString()))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@uid", g_Permissions.User.UserID.ToString()))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@ticket", ticket.Substring(ticket.IndexOf(vbNullChar) + 1)))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@start", dlg.dtpStartTime.Value.ToString("yyyy-MM-dd HH:mm:ss")))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@minutes", CInt(Val(dlg.txtMinutes.Text)).ToString()))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@notes", dlg.txtNotes.Text))
            objdbfrm.ParameterizedNonQuery(query)
            RefreshMenus(objdbfrm)
        End If
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' Stops a running timer, adding the minutes since it was started.
    ''' </summary>
    Public Sub FinishTimer(timerId As Integer, objdb As db, owner As Form)
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "Update Timers Set Minutes=Minutes+(TIME_TO_SEC(TIMEDIFF(Now(),TimerStart))/60),Running=0 where Running=1 and TimerID=@tid"}
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@tid", timerId.ToString()))
        objdb.ParameterizedNonQuery(query)
        RefreshMenus(objdb)
    End Sub
End Class
