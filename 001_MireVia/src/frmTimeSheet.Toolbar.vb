Imports EvvaLin.Interfaces

''' <summary>
''' The tool bar of the time sheet (its handler; the constructor and the F5/F6 keys
''' call it): refresh, save the slip being edited, clear it, the date range buttons (day, week
''' from Monday, month from the 1st, all), billed/unbilled, and print of the list.
''' </summary>
Partial Public Class frmTimeSheet

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs)
        Try
            Select Case True
                Case e.Button Is ToolBarRefreshButton
                    displayData()
                Case e.Button Is ToolBarSaveButton
                    If ToolBarSaveButton.Enabled Then SaveSlip()
                Case e.Button Is ToolBarClearButton
                    LoadHeader(0)
                Case e.Button Is ToolBarDayButton
                    ShowRange(ToolBarDayButton, Now.Date, Now.Date)
                Case e.Button Is ToolBarWeekButton
                    ' Monday of this week (Sunday belongs to the week before it).
                    Dim monday As Date = Now.Date.AddDays(-((CInt(Now.DayOfWeek) + 6) Mod 7))
                    ShowRange(ToolBarWeekButton, monday, Now.Date)
                Case e.Button Is ToolBarMonthButton
                    ShowRange(ToolBarMonthButton, New Date(Now.Year, Now.Month, 1), Now.Date)
                Case e.Button Is ToolBarAllButton
                    Dim query As New ParameterizedQuery With {.Query = "Select MIN(Date) From TimeSlips Where UserID=@user"}
                    query.Parameters.Add(New QueryParameter("@user", m_userid.ToString()))
                    Dim first As String = ""
                    Using ds As DataSet = objDB.ParameterizedQuery(query)
                        If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 AndAlso Not IsDBNull(ds.Tables(0).Rows(0)(0)) Then first = ds.Tables(0).Rows(0)(0).ToString()
                    End Using
                    ShowRange(ToolBarAllButton, If(IsDate(first), CDate(first).Date, Now.Date), Now.Date)
                Case e.Button Is ToolBarBilledButton
                    m_billed = If(ToolBarBilledButton.Pushed, 1, 0)
                    displayData()
                Case e.Button Is ToolBarPrintButton
                    Dim plv As New clsPrintListView
                    plv.Printer = objConfig.Printer
                    plv.pListView(lstTimeSheet)
            End Select
        Catch ex As Exception
            LogEvent(String.Format("Error in frmTimeSheet at ToolBar1_ButtonClick. Ex: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Shows the slips from fromDate to toDate; pushed is the one range button left pushed.
    ''' </summary>
    Private Sub ShowRange(ByVal pushed As ToolBarButton, ByVal fromDate As Date, ByVal toDate As Date)
        For Each button As ToolBarButton In {ToolBarDayButton, ToolBarWeekButton, ToolBarMonthButton, ToolBarAllButton}
            button.Pushed = button Is pushed
        Next
        ' The pickers reload on a change only while their Tag is set: set both, then load once.
        DateTimePicker1.Tag = Nothing
        DateTimePicker1.Value = fromDate
        DateTimePicker2.Value = toDate
        DateTimePicker1.Tag = "1"
        m_DateFrom = fromDate
        m_DateTo = toDate
        displayData()
    End Sub

    ''' <summary>
    ''' Stores the slip of the header (txtDesc.Tag holds its id; "" for a new slip) for its
    ''' ticket and that ticket's client, then clears the header.
    ''' </summary>
    Private Sub SaveSlip()
        Dim ticketID As Integer = GetIDFromCombo(cbxClients)
        If ticketID <= 0 Then
            MessageBox.Show("Please select a ticket for this time.", "Save", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim slipID As Integer = CInt(Val(If(txtDesc.Tag, "").ToString()))
        Dim query As New ParameterizedQuery
        If slipID > 0 Then
            query.Query = "UPDATE TimeSlips SET TicketID=@ticket, ClientID=(SELECT ClientID FROM Tickets WHERE TicketID=@ticket), Hours=@hours, Mins=@mins, " &
                          "Date=@date, Description=@desc, Category=@category WHERE TimeSlipID=@slip"
            query.Parameters.Add(New QueryParameter("@slip", slipID.ToString()))
        Else
            query.Query = "INSERT INTO TimeSlips (UserID, TicketID, ClientID, Hours, Mins, Date, Description, Category) " &
                          "VALUES (@user, @ticket, (SELECT ClientID FROM Tickets WHERE TicketID=@ticket), @hours, @mins, @date, @desc, @category)"
            query.Parameters.Add(New QueryParameter("@user", m_userid.ToString()))
        End If
        query.Parameters.Add(New QueryParameter("@ticket", ticketID.ToString()))
        query.Parameters.Add(New QueryParameter("@hours", CInt(Val(txtHours.Text)).ToString()))
        query.Parameters.Add(New QueryParameter("@mins", CInt(Val(txtMins.Text)).ToString()))
        query.Parameters.Add(New QueryParameter("@date", txtDate.Value.ToString("yyyy-MM-dd HH:mm:ss")))
        query.Parameters.Add(New QueryParameter("@desc", txtDesc.Text))
        query.Parameters.Add(New QueryParameter("@category", GetIDFromCombo(cbxTimeCategory).ToString()))
        If Not objDB.ParameterizedNonQuery(query) Then
            MessageBox.Show("The time could not be saved.", "Save", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        g_Audit.AuditAction(Me.Text & " - " & cbxClients.Text, If(slipID > 0, PermissionsManager.AuditEnums.Edit, PermissionsManager.AuditEnums.Add), slipID, objDB, "")
        displayData()
        LoadHeader(0)
    End Sub

End Class
