Public Class frmQuickConnect
    ''' <summary>
    ''' True only while refreshList is running; nothing else in the form sets or clears it.
    ''' </summary>
    Private refreshing As Boolean
    Private Sub frmQuickConnect_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Paired with getObjectBounds in Load. It runs before the form is handed to
        ' g_OpenWindows.Close.
        setObjectBounds(Me)
        g_OpenWindows.Close(Me, Nothing)

    End Sub

    Private Sub frmQuickConnect_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        getObjectBounds(Me)
        ' Fills the list as soon as the form loads instead of waiting for the first Timer1 tick.
        refreshList()
    End Sub

    Public Sub refreshList()
        ' Guards against overlapping refreshes from the timer, the Refresh menu and Reject. The
        ' outer Catch handles every error, so the flag is always reset below.
        If refreshing Then Exit Sub
        refreshing = True
        Dim lvs As ListViewState = Nothing
        ' Tracks that PrepareListView succeeded and FinishListView has not yet run, so the Catch
        ' finishes only a list view that is still prepared.
        Dim prepared As Boolean = False
        Try
            lvs = PrepareListView(lstQuickConnect)
            prepared = True
            ' NewQuickConnect selects between two table layouts. "1" uses the Control column with
            ' Connect and Reject. Any other value, including the default "0", uses the Status
            ' column and launches QCTech directly.
            If objConfig.Prop("NewQuickConnect", "0") = "1" Then
                Dim results As DataRow
                ' Control 1 rows are waiting and Control 3 rows are connected. Ordering by Control
                ' puts waiting rows first. The left join keeps rows with no matching user, whose
                ' UserName comes back empty.
                Dim ds As DataSet = objdbtmr.ExecuteDataTable("Select QuickConnect.*,Users.Name as UserName from QuickConnect Left Join Users using(userid) Where Control=1 or Control=3 order by Control,requestdate")
                If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                    For Each results In ds.Tables(0).Rows
                        With lstQuickConnect.Items.Add(results("Name").ToString)
                            ' The Message sub-item's Tag carries FromID, which the launch handlers
                            ' read through SubItems(1).Tag to mark the row taken.
                            .SubItems.Add(results("Message").ToString).Tag = results("FromID").ToString
                            If results("Control").ToString = "1" Then
                                ' Shows elapsed minutes rounded to two places; a request made 90
                                ' seconds ago shows "Waiting for 1.5 mins". RejectConnection
                                ' relies on this text beginning with "Waiting".
                                .SubItems.Add("Waiting for " & Math.Round((LTNow(False) - CDate(results("RequestDate"))).TotalMinutes, 2) & " mins")
                            Else
                                .SubItems.Add("Connected to " & results("UserName").ToString & " for " & Math.Round((LTNow(False) - CDate(results("RequestDate"))).TotalMinutes, 2) & " mins")
                            End If

                            .SubItems.Add(results("IP").ToString)
                            .SubItems.Add(results("Port").ToString)
                            .SubItems.Add(results("FromID").ToString)
                            .SubItems.Add(results("SecurityCode").ToString)
                            ' The item Tag holds QuickID, which RejectConnection converts with Val
                            ' to delete the row.
                            .Tag = results("QuickID").ToString
                        End With
                    Next
                End If
                Try
                    ' Wrapped in its own Try so a Nothing result from the query does not send
                    ' control to the outer Catch.
                    ds.Dispose()
                Catch : End Try
                ' The new layout shows Connect and Reject and hides the three launch items; the
                ' other branch does the reverse.
                ConnectToolStripMenuItem.Visible = True
                RejectConnectionToolStripMenuItem.Visible = True

                RDPToolStripMenuItem.Visible = False
                VNCToolStripMenuItem.Visible = False
                RemoteAssistanceToolStripMenuItem.Visible = False
            Else
                ' This layout rebuilds its columns on every refresh, in the same order the
                ' sub-items are added below.
                lstQuickConnect.Columns.Clear()
                lstQuickConnect.Columns.Add("Name")
                lstQuickConnect.Columns.Add("Message")
                lstQuickConnect.Columns.Add("IP")
                lstQuickConnect.Columns.Add("Request Date")
                lstQuickConnect.Columns.Add("Port")
                Dim results As DataRow
                ' Only Status=1 rows are listed. The launch handlers set Status=2, so a row that
                ' has been acted on drops off at the next refresh.
                Dim ds As DataSet = objdbtmr.ExecuteDataTable("Select * from QuickConnect Where Status=1 order by requestdate")
                If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                    For Each results In ds.Tables(0).Rows
                        With lstQuickConnect.Items.Add(results("Name").ToString)
                            .SubItems.Add(results("Message").ToString).Tag = results("FromID").ToString
                            .SubItems.Add(results("IP").ToString)
                            .SubItems.Add(results("RequestDate").ToString)
                            .SubItems.Add(results("Port").ToString)
                            ' Builds the QCTech argument string, each part quoted by QuoteArg. For
                            ' FromID, leading underscores are trimmed and the next two characters
                            ' dropped: "__AB1234" becomes "1234". Too short a value throws, which
                            ' the outer Catch logs.
                            .Tag = QuoteArg("/n=" & results("FromID").ToString.TrimStart("_"c).Substring(2)) & " " & QuoteArg("/o=" & objConfig.Main("RedirPort").ToString) & " " & QuoteArg("/p=" & results("Pass").ToString) & " " & QuoteArg("/s=" & objConfig.Main("RedirHost").ToString)
                        End With
                    Next
                End If
                Try
                    ds.Dispose()
                Catch : End Try
                RDPToolStripMenuItem.Visible = True
                VNCToolStripMenuItem.Visible = True
                RemoteAssistanceToolStripMenuItem.Visible = True
                ConnectToolStripMenuItem.Visible = False
                RejectConnectionToolStripMenuItem.Visible = False
            End If
            ' Cleared first so that if FinishListView itself throws, the Catch does not call it a
            ' second time.
            prepared = False
            FinishListView(lvs, True)
            lstQuickConnect.ContextMenu = Nothing
            tslStatus.Text = "Last Refresh " & Now.ToString("h:mm:ss tt")
        Catch ex As Exception
            LogEvent(ex.TargetSite.Name & " Error2:" & ex.Message)
            If prepared Then
                Try
                    FinishListView(lvs, True)
                Catch : End Try
            End If
        End Try
        refreshing = False

    End Sub

    ''' <summary>
    ''' Escapes a value for a single-quoted SQL literal: O'Brien\x becomes O''Brien\\x.
    ''' </summary>
    Private Function SqlText(value As String) As String
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Wraps a value in double quotes by Windows command-line rules. Backslashes count only when
    ''' they precede a quote or the closing quote. So a"b becomes "a\"b", and c:\dir\ becomes
    ''' "c:\dir\\".
    ''' </summary>
    Private Function QuoteArg(value As String) As String
        Dim sb As New System.Text.StringBuilder()
        Dim slashes As Integer = 0
        sb.Append(""""c)
        For Each c As Char In value
            If c = """"c Then
                ' The run of backslashes was already appended once; appending it again plus one
                ' escapes the quote itself.
                sb.Append("\"c, slashes + 1)
                slashes = 0
            ElseIf c = "\"c Then
                slashes += 1
            Else
                slashes = 0
            End If
            sb.Append(c)
        Next
        ' Doubles any trailing backslashes so the closing quote is not read as escaped.
        sb.Append("\"c, slashes)
        sb.Append(""""c)
        Return sb.ToString()
    End Function

    Private Sub RefreshToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefreshToolStripMenuItem.Click
        refreshList()
    End Sub

    Private Sub lstQuickConnect_DoubleClick(sender As Object, e As EventArgs) Handles lstQuickConnect.DoubleClick
        ' In the new layout a double-click acts as Connect and skips the clipboard and launch
        ' steps below.
        If objConfig.Prop("NewQuickConnect", "0") = "1" Then
            ConnectToolStripMenuItem_Click(sender, e)
            Exit Sub
        End If
        Try
            If lstQuickConnect.SelectedItems.Count > 0 Then
                Try
                    ' Puts the argument string on the clipboard. A clipboard failure is ignored so
                    ' the status update and launch still happen.
                    Clipboard.SetText(lstQuickConnect.SelectedItems(0).Tag.ToString)
                Catch ex As Exception
                End Try
                objdbfrm.Execute("Update QuickConnect Set Status=2 where FromID = '" & SqlText(lstQuickConnect.SelectedItems(0).SubItems(1).Tag.ToString) & "';")
                ' The launch handlers differ only in the /r value appended after the row's
                ' argument string.
                Process.Start(Application.StartupPath & "\QC\QCTech.exe", lstQuickConnect.SelectedItems(0).Tag.ToString & " /r=4")
            End If
        Catch ex As Exception
            LogEvent(ex.TargetSite.Name & " Error2:" & ex.Message)
        End Try

    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try
            ' The timer is stopped during a refresh so ticks do not stack up behind a slow query.
            Timer1.Enabled = False
            refreshList()
            Timer1.Enabled = True
        Catch ex As Exception
        End Try

    End Sub

    Private Sub RDPToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RDPToolStripMenuItem.Click
        Try
            If lstQuickConnect.SelectedItems.Count > 0 Then
                objdbfrm.Execute("Update QuickConnect Set Status=2 where FromID = '" & SqlText(lstQuickConnect.SelectedItems(0).SubItems(1).Tag.ToString) & "';")
                Process.Start(Application.StartupPath & "\QC\QCTech.exe", lstQuickConnect.SelectedItems(0).Tag.ToString & " /r=1")
            End If
        Catch ex As Exception
            LogEvent(ex.TargetSite.Name & " Error2:" & ex.Message)
        End Try
    End Sub

    Private Sub VNCToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VNCToolStripMenuItem.Click
        Try
            If lstQuickConnect.SelectedItems.Count > 0 Then
                objdbfrm.Execute("Update QuickConnect Set Status=2 where FromID = '" & SqlText(lstQuickConnect.SelectedItems(0).SubItems(1).Tag.ToString) & "';")
                Process.Start(Application.StartupPath & "\QC\QCTech.exe", lstQuickConnect.SelectedItems(0).Tag.ToString & " /r=2")
            End If
        Catch ex As Exception
            LogEvent(ex.TargetSite.Name & " Error2:" & ex.Message)
        End Try
    End Sub


    Private Sub RemoteAssistanceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoteAssistanceToolStripMenuItem.Click
        Try
            If lstQuickConnect.SelectedItems.Count > 0 Then
                objdbfrm.Execute("Update QuickConnect Set Status=2 where FromID = '" & SqlText(lstQuickConnect.SelectedItems(0).SubItems(1).Tag.ToString) & "';")
                Process.Start(Application.StartupPath & "\QC\QCTech.exe", lstQuickConnect.SelectedItems(0).Tag.ToString & " /r=3")
            End If
        Catch ex As Exception
            LogEvent(ex.TargetSite.Name & " Error2:" & ex.Message)
        End Try

    End Sub


    Private Sub RejectConnectionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RejectConnectionToolStripMenuItem.Click
        ' Reject applies only to waiting rows. SubItems(2) holds the status text, since index 0 is
        ' the Name.
        If lstQuickConnect.SelectedItems.Count > 0 AndAlso lstQuickConnect.SelectedItems(0).SubItems(2).Text.ToString.StartsWith("Waiting") Then
            objdbfrm.Execute("Delete From QuickConnect Where QuickID=" & Val(lstQuickConnect.SelectedItems(0).Tag.ToString))
            ' The audit entry names the row by its displayed Name.
            g_Audit.AuditAction("Refused Connection From " & lstQuickConnect.SelectedItems(0).Text.ToString, AuditDescriptions.OperatorRejectsQuickConnect, 0, objdbfrm, "")
            ' Refreshes right away so the deleted row disappears without waiting for the timer.
            refreshList()
        End If
    End Sub
End Class
