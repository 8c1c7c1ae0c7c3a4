''' <summary>
''' Lists scheduled scripts in a paged list view, with context-menu items enabled by the current
''' selection. loadScheduledScripts builds one WHERE clause from the item, script and permission
''' filters and uses it for both a COUNT query and the page query. It then turns each returned row
''' into a list item. The last filter arguments are kept in fields, so the paging and refresh
''' buttons can reload with the same filter. The page to show is read back from txtPage, so the
''' buttons write the target page there before reloading. A loading flag blocks re-entry while a
''' load is in progress.
''' </summary>
Public Class ucScheduledScripts
    Private m_Page_Current As Integer
    ''' <summary>
    ''' Starts at 15, but every load recomputes it from the list height.
    ''' </summary>
    Private m_Page_Size As Integer = 15
    Private m_Page_Total As Integer = 1


    ''' <summary>
    ''' Last filter arguments passed to loadScheduledScripts, reused by the Previous, Next and
    ''' Refresh handlers.
    ''' </summary>
    Private m_itemID As Integer = 0
    Private m_itemType As String = ""
    Private m_scriptID As String = ""
    ''' <summary>
    ''' Set for the length of a load so nested calls return at once; the Finally block clears it
    ''' even when the load throws.
    ''' </summary>
    Private m_Loading As Boolean = False

    Private Sub ucScheduledScripts_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim cmenu As ContextMenu
        cmenu = New ContextMenu
        ' Both items start disabled; the selection handler enables them together.
        Dim mnuItem As MenuItem = New MenuItem("Delete Scheduled Command", New EventHandler(AddressOf modCommands.sendCommand), Shortcut.None)
        mnuItem.Enabled = False
        Dim mnuItem2 As MenuItem = New MenuItem("Edit Parameters", New EventHandler(AddressOf modCommands.sendCommand), Shortcut.None)
        mnuItem2.Enabled = False
        cmenu.MenuItems.Add(mnuItem)
        cmenu.MenuItems.Add(mnuItem2)
        'Add the menu items to the control contextmenu
        lstScheduledCommands.ContextMenu = cmenu
        cmenu = Nothing
        mnuItem2 = Nothing
        mnuItem = Nothing

    End Sub

    ''' <summary>
    ''' Loading with no arguments clears every source and script filter, because the fields are
    ''' overwritten with the defaults. Results are restricted further for users without command-edit
    ''' permission.
    ''' </summary>
    Public Sub loadScheduledScripts(Optional itemID As Integer = 0, Optional type As String = "", Optional scriptID As String = "")
        If m_Loading = True Then
            Exit Sub
        End If
        m_Loading = True
        Cursor = Cursors.WaitCursor
        Try

        m_itemID = itemID
        m_itemType = type
        m_scriptID = scriptID

        Dim countSQL As String = ""
        'source filtering
        If itemID > 0 Then
            ' An unrecognised type adds no source filter, so every source is listed even when
            ' itemID is positive.
            Select Case type
                Case "Client"
                    countSQL = "ClientID=" & itemID
                Case "Location"
                    countSQL = "LocationID=" & itemID
                Case "Agent"
                    countSQL = "AgentID=" & itemID
                Case "Group"
                    countSQL = "AgentID in (select ComputerID from subgroups where GroupID=" & itemID & ")"
            End Select
        End If

        If scriptID.Length > 0 Then
            If countSQL.Length > 0 Then
                countSQL = countSQL & " AND "
            End If
            ' Only digits, commas and spaces are accepted. Anything else adds "1=0", so the query
            ' returns no rows rather than using the text. For example, "12, 15" becomes "ScriptID
            ' in (12, 15)" and "7" becomes "ScriptID=7".
            If Not System.Text.RegularExpressions.Regex.IsMatch(scriptID, "^[0-9, ]+$") Then
                countSQL = countSQL & "1=0"
            ElseIf scriptID.Contains(",") Then
                countSQL = countSQL & "ScriptID in (" & scriptID & ")"
            Else
                countSQL = countSQL & "ScriptID=" & scriptID
            End If
        End If

        ' Paired with the FinishListView call at the end of the load.
        Dim tmpListView As modListView.ListViewState = modListView.PrepareListView(lstScheduledCommands)

        Dim dstScheduleList As DataSet
        Dim intCount As Integer = 0

        objdbfrm.SQLString = "select `ScheduleID`,`Script Name`,`Next Run`,`Interval`,`Repeat`,`Last User`,`Exclusions`,`Parameters`,convert(`GroupID` USING latin1) as `GroupID`,IFNULL(`ClientID`,'0') as `ClientID`,IFNULL(`LocationID`,'0') as `LocationID`,IFNULL(`AgentID`,'0') as `AgentID`,`Client Name`,`Location Name`,`Agent Name`,`ScriptID`,`SearchID` from v_scheduledscripts"

        ' Users lacking this permission only see schedules whose GroupID is in their access-group
        ' list. The condition is ANDed onto any earlier filter.
        If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.mnuEditCommands) = False Then
            If countSQL.Length > 0 Then
                countSQL = countSQL & " AND "
            End If
            countSQL = countSQL & "GroupID IN (" & g_Permissions.AccessGroups & ")"
        End If

        If countSQL.Length > 0 Then
            objdbfrm.SQLString = objdbfrm.SQLString & " WHERE " & countSQL
        End If

        ' Counts with the same WHERE clause as the page query. If the lookup fails, the "-9999"
        ' default turns into a negative count, which shows "0 Records".
        intCount = CType(objdbfrm.GetValue("Select COUNT(*) from v_scheduledscripts" & IIf(countSQL.Length > 0, " WHERE " & countSQL, "").ToString, "-9999"), Integer)

        ' One page holds as many rows as fit at 19 pixels each. For example, a height of 300 gives
        ' 15 rows.
        m_Page_Size = lstScheduledCommands.Height \ 19

        If intCount > 0 Then
            If intCount > m_Page_Size Then
                ' Integer division plus one for any remainder. For example, 40 rows at 15 per page
                ' gives 2 + 1 = 3 pages. Page 3 then gets "limit 30,15" and the label "Displaying
                ' 31-40 of 40 Records".
                m_Page_Total = intCount \ m_Page_Size + Math.Min(intCount Mod m_Page_Size, 1)
                If IsNumeric(txtPage.Text) Then
                    ' The requested page is clamped to the range 1..m_Page_Total, so out-of-range
                    ' typed values snap to the nearest valid page.
                    m_Page_Current = Math.Max(1, Math.Min(CType(txtPage.Text, Integer), m_Page_Total))
                Else
                    m_Page_Current = 1
                End If
                objdbfrm.SQLString = objdbfrm.SQLString & " limit " & CType((m_Page_Current - 1) * m_Page_Size, String) & "," & CType(m_Page_Size, String)
                lblTotal.Text = "Displaying " & ((m_Page_Current - 1) * m_Page_Size + 1).ToString & "-" & Math.Min((m_Page_Current - 1) * m_Page_Size + m_Page_Size, intCount).ToString & " of " & CType(intCount, String) & " Records"
            Else
                m_Page_Current = 1
                lblTotal.Text = "Displaying " & CType(intCount, String) & " Record(s)"
            End If
        Else
            m_Page_Current = 1
            m_Page_Total = 1
            lblTotal.Text = "0 Records"
        End If
        txtPage.Text = CType(m_Page_Current, String)
        lblPageCount.Text = "of " & CType(m_Page_Total, String)

        intCount = 0
        dstScheduleList = objdbfrm.ExecuteDataTable(objdbfrm.SQLString)
        If Not (dstScheduleList Is Nothing) Then
            If dstScheduleList.Tables(0).Rows.Count > 0 Then
                Dim item As DataRow
                Dim load As Boolean
                For Each item In dstScheduleList.Tables(0).Rows
                    load = True
                    ' When a source filter is active and the row is tied to a search, the stored
                    ' SQL for that search is run with an added ComputerID condition. The row is
                    ' kept only if the query returns itemID. An empty stored SQL keeps the row.
                    If itemID > 0 AndAlso Not item.IsNull("SearchID") AndAlso CInt(item("SearchID")) > 0 Then
                        Dim tmpSQL As String = objdbfrm.GetValue("Select `SQL` From SensorChecks Where SensID=" & item("SearchID").ToString, "")
                        If tmpSQL.Length > 0 Then
                            If objdbfrm.GetValue(tmpSQL & " AND Computers.ComputerID=" & itemID, "-9999") <> itemID.ToString Then
                                load = False
                            End If
                        End If
                    End If
                    If load = True Then
                        Try
                            Dim li As ListViewItem = lstScheduledCommands.Items.Add(item("Script Name").ToString)
                            li.Tag = CInt(item("ScheduleID"))
                            ' A GroupID other than "0" marks a group-targeted schedule, shown as
                            ' "GROUP" plus the group name or the raw value. The third sub-item
                            ' holds the search name, if any.
                            If item("GroupID").ToString <> "0" Then
                                li.SubItems.Add("GROUP")
                                If IsNumeric(item("GroupID").ToString) Then
                                    li.SubItems.Add(getGroupName(CInt(item("GroupID").ToString))).Tag = item("GroupID").ToString
                                Else
                                    li.SubItems.Add(item("GroupID").ToString)
                                End If
                                If (item("SearchID").ToString <> "") And (item("SearchID").ToString <> "0") Then
                                    li.SubItems.Add(objCache.Searches(CInt(item("SearchID"))).ToString).Tag = item("AgentID").ToString
                                Else
                                    li.SubItems.Add("").Tag = item("AgentID").ToString
                                End If
                            ElseIf item.IsNull("AgentID") Then
                                ' Client and location names come from lookup helpers, with "Not
                                ' Selected" as the fallback, instead of the view's name columns.
                                li.SubItems.Add(getClientName(CInt(item("ClientID")), "Not Selected")).Tag = CInt(item("ClientID"))
                                li.SubItems.Add(getLocationName(CInt(item("LocationID")), "Not Selected")).Tag = CInt(item("LocationID"))
                                li.SubItems.Add(item("Agent Name").ToString).Tag = item("AgentID").ToString
                            Else
                                li.SubItems.Add(item("Client Name").ToString).Tag = item("ClientID").ToString
                                li.SubItems.Add(item("Location Name").ToString).Tag = item("LocationID").ToString
                                li.SubItems.Add(item("Agent Name").ToString).Tag = item("AgentID").ToString
                            End If

                            ' For ScheduleID 0, the Next Run date is read as a code. A day of 1
                            ' means every day; otherwise day minus 1 goes to WeekdayName. The
                            ' month minus 1 picks the repeat label. For example, day 3 and month 2
                            ' give WeekdayName(2) and "Bi-Weekly".
                            If CInt(item("ScheduleID")) = 0 Then
                                If CType(item("Next Run"), Date).Day = 1 Then
                                    li.SubItems.Add("Everyday " & CType(item("Next Run"), Date).ToString("h:mm tt"))
                                Else
                                    Try
                                        li.SubItems.Add(WeekdayName(CType(item("Next Run"), Date).Day - 1) & " " & CType(item("Next Run"), Date).ToString("h:mm tt"))
                                    Catch
                                        li.SubItems.Add("")
                                    End Try
                                End If

                                ' A month outside 1..7 adds no sub-item, so later columns shift
                                ' left by one for that row.
                                Select Case (CType(item("Next Run"), Date).Month - 1)
                                    Case 0
                                        li.SubItems.Add("Weekly")
                                    Case 1
                                        li.SubItems.Add("Bi-Weekly")
                                    Case 2
                                        li.SubItems.Add("Monthly")
                                    Case 3
                                        li.SubItems.Add("Bi-Monthly")
                                    Case 4
                                        li.SubItems.Add("Quarterly")
                                    Case 5
                                        li.SubItems.Add("Half")
                                    Case 6
                                        li.SubItems.Add("Yearly")
                                End Select
                            Else
                                If item.IsNull("Next Run") Then
                                    li.SubItems.Add("-")
                                Else
                                    li.SubItems.Add(item("Next Run").ToString)
                                End If
                                If item.IsNull("Interval") Then
                                    li.SubItems.Add("-")
                                Else
                                    ' Interval is in seconds; for example, 3600 is shown as
                                    ' "01:00:00".
                                    li.SubItems.Add(New TimeSpan(0, 0, CInt(item("Interval"))).ToString)
                                End If
                            End If
                            ' Sub-item 4 is the schedule or next-run column that was just added.
                            ' Its Tag carries the ScriptID for that row.
                            li.SubItems(4).Tag = item("ScriptID").ToString
                            If item.IsNull("Interval") Then
                                li.SubItems.Add("-")
                            Else
                                ' The Yes/No column comes from whether Interval is positive, not
                                ' from the Repeat field.
                                li.SubItems.Add(CStr(IIf(CInt(item("Interval")) > 0, "Yes", "No")))
                            End If
                            If item.IsNull("Last User") Then
                                li.SubItems.Add("")
                            Else
                                ' Shows only the part of the user name before "@". A value without
                                ' "@" makes Substring throw, and the Catch below logs it. The
                                ' partly built item stays in the list.
                                li.SubItems.Add(item("Last User").ToString.Substring(0, item("Last User").ToString.IndexOf("@")))
                            End If
                            If item.IsNull("Exclusions") Then
                                li.SubItems.Add("-")
                            Else
                                li.SubItems.Add(item("Exclusions").ToString)
                            End If
                            If item.IsNull("Parameters") Then
                                li.SubItems.Add("-")
                            Else
                                li.SubItems.Add(item("Parameters").ToString)
                            End If
                            li = Nothing
                        Catch ex As Exception
                            LogEvent(ex.Message)
                        End Try
                        load = False
                    End If

                Next
            End If
            dstScheduleList.Dispose()
        End If
        dstScheduleList = Nothing
        countSQL = Nothing

        FinishListView(tmpListView, True)
        Finally
            Cursor = Cursors.Default
            m_Loading = False
        End Try
    End Sub

    Private Sub btnPrevious_Click(sender As Object, e As EventArgs) Handles btnPrevious.Click
        ' The target page goes into txtPage because loadScheduledScripts reads the page from there
        ' and clamps it.
        If m_Page_Current > 1 Then
            txtPage.Text = CType(m_Page_Current - 1, String)
            loadScheduledScripts(m_itemID, m_itemType, m_scriptID)
        End If
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        If m_Page_Current < m_Page_Total Then
            txtPage.Text = CType(m_Page_Current + 1, String)
            loadScheduledScripts(m_itemID, m_itemType, m_scriptID)
        End If
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        ' Reloads with the stored filters and the page number currently in txtPage.
        loadScheduledScripts(m_itemID, m_itemType, m_scriptID)
    End Sub

    Private Sub lstScheduledCommands_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles lstScheduledCommands.ItemSelectionChanged
        ' Edit Parameters is enabled only with a selection whose row is not a group row and has
        ' some text in sub-items 1–3. Delete follows the same state.
        lstScheduledCommands.ContextMenu.MenuItems(1).Enabled = (lstScheduledCommands.SelectedItems.Count > 0 AndAlso e.Item.SubItems(1) IsNot Nothing AndAlso (e.Item.SubItems(1).Text.Length > 0 OrElse e.Item.SubItems(2).Text.Length > 0 OrElse e.Item.SubItems(3).Text.Length > 0) AndAlso e.Item.SubItems(1).Text.ToUpper <> "GROUP")
        lstScheduledCommands.ContextMenu.MenuItems(0).Enabled = lstScheduledCommands.ContextMenu.MenuItems(1).Enabled
    End Sub


    ''' <summary>
    ''' Exposes the underlying list view. Assigning replaces the field, but the designer-wired event
    ''' handlers and the context menu stay with the original control.
    ''' </summary>
    Public Property ScriptList() As ListView
        Get
            Return lstScheduledCommands
        End Get
        Set(ByVal value As ListView)
            lstScheduledCommands = value
        End Set
    End Property

End Class
