''' <summary>
''' Saving the schedule. Each scan's time is stored the way
''' fillSchedule reads it back: a date on the server's clock whose month is the day choice + 1,
''' whose day is the repeat choice + 1 and whose time is the chosen time; a scan with no day
''' chosen is stored as the zero date (not scheduled).
''' </summary>
Partial Public Class frmSchedule
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The column of each scan with its day, repeat and time controls.
    ''' </summary>
    Private Function ScheduleColumns() As List(Of Tuple(Of String, ComboBox, ComboBox, DateTimePicker))
        Return New List(Of Tuple(Of String, ComboBox, ComboBox, DateTimePicker)) From {
            Tuple.Create("UpdateConfig", cbxUDay, cbxUR, cbxUTime),
            Tuple.Create("SystemInv", cbxHDay, cbxHR, cbxHTime),
            Tuple.Create("DriveScan", cbxDDay, cbxDR, cbxDTime),
            Tuple.Create("ProcessScan", cbxPDay, cbxPR, cbxPTime),
            Tuple.Create("SpywareScan", cbxSDay, cbxSR, cbxSTime),
            Tuple.Create("SoftwareInv", cbxODay, cbxOR, cbxOTime),
            Tuple.Create("EventScan", cbxEDay, cbxER, cbxETime),
            Tuple.Create("PrinterScan", cbxRDay, cbxRR, cbxRTime),
            Tuple.Create("NetAnalisys", cbxNDay, cbxNR, cbxNTime),
            Tuple.Create("HotFixScan", cbxHFday, cbxHFR, cbxHFTime),
            Tuple.Create("ServicesScan", cbxSvDay, cbxSvR, cbxSvTime),
            Tuple.Create("NetworkScan", cbxNIday, cbxNIR, cbxNITime),
            Tuple.Create("SysInfoScan", cbxSIday, cbxSIR, cbxSITime),
            Tuple.Create("ProbeScan", cbxPSday, cbxPSR, cbxPSTime)}
    End Function

    ''' <summary>
    ''' The stored value of one scan ("yyyy-MM-dd HH:mm:ss" on the server's clock, or the zero date).
    ''' </summary>
    Friend Shared Function ScheduleValue(ByVal dayIndex As Integer, ByVal repeatText As String, ByVal time As Date) As String
        If dayIndex < 0 Then Return "0000-00-00 00:00:00"
        Dim repeat As Integer = CInt(Math.Max(0, Math.Min(24, Val(repeatText))))
        Dim shown As New Date(2000, dayIndex + 1, repeat + 1, time.Hour, time.Minute, time.Second)
        Return FromServerDate(shown).ToString("yyyy-MM-dd HH:mm:ss")
    End Function

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Modify) Then
            MsgBox("Permission Denied.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If txtName.Text.Trim().Length = 0 Then
            MsgBox("You must enter a name.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Try
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery3
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@Name", txtName.Text.Trim()))
            Dim columns As New List(Of String)
            For Each col In ScheduleColumns()
                columns.Add(col.Item1)
                query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@" & col.Item1, ScheduleValue(col.Item2.SelectedIndex, col.Item3.Text, col.Item4.Value)))
            Next
            If m_ScheduleID > 0 Then
                query.Query = "UPDATE Schedules SET Name=@Name, " & String.Join(", ", columns.Select(Function(c) "`" & c & "`=@" & c)) & " WHERE ScheduleID=@id"
                query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", m_ScheduleID.ToString()))
                objdb.ParameterizedNonQuery(query)
                g_Audit.AuditAction("Schedule " & txtName.Text & " Updated", 3, m_ScheduleID, objdb)
            Else
                query.Query = "INSERT INTO Schedules (Name, " & String.Join(", ", columns.Select(Function(c) "`" & c & "`")) & ") VALUES (@Name, " & String.Join(", ", columns.Select(Function(c) "@" & c)) & "); SELECT LAST_INSERT_ID();"
                m_ScheduleID = CInt(Val(objdb.ParameterizedScalar(query, "0")))
                g_Audit.AuditAction("Schedule " & txtName.Text & " Added", 2, m_ScheduleID, objdb)
                btnSave.Text = "Save"
                ' Kept under the saved schedule's key, so that the next Add Schedule opens a new window.
                g_OpenWindows.RekeyForm(Me, "frmSchedule\Schedule - " & m_ScheduleID)
            End If
            ' The schedules of the plugins go next to the schedule (RemotePluginSchedule).
            For Each psc As PluginScheduleControl In PluginPanel.Controls.OfType(Of PluginScheduleControl)()
                Dim schedule As PluginSchedule = psc.GetPluginSchedule()
                If schedule IsNot Nothing Then SavePluginSchedule(psc.plugin.ScheduleGuid, schedule)
            Next
            FullTreeRefresh()
            btnSave.Enabled = False
        Catch ex As Exception
            MessageBox.Show("The schedule could not be saved: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
