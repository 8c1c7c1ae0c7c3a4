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
    ''' Opens the timer of a timers menu item (or of any control whose Tag is the timer id).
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
        dlg.Show()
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
