' A user control that polls the database on a timer and shows three lists: scripts running now,
' scripts with history rows from the last 30 minutes, and the log rows of the script picked in
' either list. loadScripts stores the filter (item ID, item type, script IDs) and starts the
' timer. Each tick runs the three loaders in turn, and each loader adds the shared filter to its
' WHERE through buildWhere. The picked item is kept in m_SelectedItem, and its Tag of
' "ScriptID,ComputerID" drives the log query. The connection is opened on Load and closed on
' Disposed, and while it is Nothing every tick does nothing.
Imports EvvaLin.Data
Public Class ucScriptDebug
    ''' <summary>
    ''' Keeps loadScripts from running again while an earlier call is still inside it.
    ''' </summary>
    Private m_Loading As Boolean
    ''' <summary>
    ''' Keeps a tick from starting its queries while another tick is still running them.
    ''' </summary>
    Private m_inLoop As Boolean

    ''' <summary>
    ''' Filter shared by all three queries through buildWhere; an ID of 0 adds no item condition,
    ''' and m_itemType picks the column it is matched against.
    ''' </summary>
    Private m_itemID As Integer = 0
    Private m_itemType As String = ""
    Private m_scriptID As String = ""
    ''' <summary>
    ''' Running scripts with one of their history rows. Script Name is "folder\name", and a null
    ''' folder or name becomes an empty part; the inner joins to Locations and Clients drop
    ''' computers without either.
    ''' </summary>
    Private m_sqlRunningSelect As String = "select runningscripts.ScriptID as `ScriptID`,h_scripts.HisID as `HistoryID`,runningscripts.ThreadID as `ThreadID`,Convert(CONCAT(ifnull(CONCAT(scriptfolders.Name,'\\'),''),ifnull(scripts.Name,'')) using utf8) as `Script Name`,computers.Name as `Agent Name`, computers.ComputerID as `ComputerID` From ((((((RunningScripts JOIN h_Scripts using (ScriptID, ComputerID)) JOIN Scripts Using (ScriptID)) JOIN ScriptFolders Using (FolderID)) JOIN Computers on Computers.ComputerID=RunningScripts.ComputerID) Join Locations on Computers.LocationID=Locations.LocationID) Join Clients on Clients.ClientID=Computers.ClientID) "
    Private m_sqlRecentSelect As String = "select h_scripts.ScriptID as `ScriptID`,h_scripts.HisID as `HistoryID`,Convert(CONCAT(ifnull(CONCAT(scriptfolders.Name,'\\'),''),ifnull(scripts.Name,'')) using utf8) as `Script Name`,computers.Name as `Agent Name`, computers.ComputerID as `ComputerID` From (((((h_scripts JOIN Scripts Using (ScriptID)) JOIN ScriptFolders Using (FolderID)) JOIN Computers on Computers.ComputerID=h_scripts.ComputerID) Join Locations on Computers.LocationID=Locations.LocationID) Join Clients on Clients.ClientID=Computers.ClientID) "
    ''' <summary>
    ''' Log rows for one script. ScriptStatus 1, 2 and 3 map to Failed, Information and Success, and
    ''' any other value maps to OTHER; the left joins keep rows that have no folder, contact, step
    ''' or function.
    ''' </summary>
    Private m_sqlLogsSelect As String = "Select clients.name as `Client Name`,locations.name as `Location Name`,Computers.Name as `Agent Name`,Scripts.Version as `Script Version`,Scripts.GUID as `Script GUID`,Scripts.Name as `Script Name`,Scripts.Notes as `Script Notes`,IF(scripts.ComputerScript=1,'No','Yes') as `Script Client Only`,ScriptFolders.Name as `Script Folder`,IF(h_Scripts.ScriptStatus=1,'Failed',IF(h_Scripts.ScriptStatus=2,'Information',IF(h_Scripts.ScriptStatus=3,'Success','OTHER'))) as `Script Status`,h_Scripts.Message as `Script Message`,HistoryDate as `Script Date`,Functions.Name as `Script Function Name` FROM ((((((((h_Scripts JOIN Scripts Using (ScriptID)) LEFT JOIN runningscripts on scripts.ScriptID=runningscripts.ScriptID) LEFT JOIN ScriptFolders Using (FolderID)) JOIN Computers on Computers.ComputerID=h_Scripts.ComputerID) JOIN Locations on Computers.LocationID=Locations.LocationID) JOIN Clients on Clients.ClientID=Computers.ClientID) LEFT JOIN Contacts on Contacts.ContactID=Computers.ContactID) LEFT JOIN ScriptSteps ON ScriptSteps.StepID=h_Scripts.StepID) LEFT JOIN functions ON functions.functionid=scriptsteps.functionid "

    ''' <summary>
    ''' Item picked in either script list; loadScriptLogs reads its Tag.
    ''' </summary>
    Private m_SelectedItem As ListViewItem = Nothing
    ''' <summary>
    ''' Time of day at the start of a tick, used to measure how long the queries took.
    ''' </summary>
    Private m_SelectSpeed As TimeSpan
    Private m_ScriptList As ArrayList
    ''' <summary>
    ''' Stays Nothing when construction fails in Load, and every tick then returns at once.
    ''' </summary>
    Private m_objDB As db

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Stores the filter and makes sure polling runs; the lists fill on the next tick, not here.
    ''' With the same arguments as before, the lists are kept.
    ''' </summary>
    Public Sub loadScripts(Optional itemID As Integer = 0, Optional itemType As String = "", Optional scriptID As String = "")
        If m_Loading Then Return

        m_Loading = True

        ' Another filter starts both lists afresh, so no script of the old filter stays listed.
        If itemID <> m_itemID OrElse itemType <> m_itemType OrElse scriptID <> m_scriptID Then
            lstScripts.Items.Clear()
            lstRecentScripts.Items.Clear()
            m_SelectedItem = Nothing
        End If
        Me.m_itemID = itemID
        Me.m_itemType = itemType
        Me.m_scriptID = scriptID

        If m_ScriptList Is Nothing Then m_ScriptList = New ArrayList


        If Not (tmrMain.Enabled) Then
            tmrMain.Enabled = True
            tmrMain.Start()
        End If
        m_Loading = False
    End Sub

    Private Sub ucScriptDebug_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            m_objDB.Close()
            m_objDB = Nothing
        Catch ex As Exception

        End Try
    End Sub


    Private Sub ucScriptDebug_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            m_objDB = New db()
        Catch
            m_objDB = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Polling stops while the control is hidden and starts again when it is shown.
    ''' </summary>
    Private Sub ucScriptDebug_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        tmrMain.Enabled = Me.Visible
    End Sub

    Private Sub tmrMain_Tick(sender As Object, e As EventArgs) Handles tmrMain.Tick
        If m_objDB Is Nothing Then Return
        If Not Me.Visible OrElse Me.IsDisposed Then
            Return
        End If
        If m_inLoop Then Return
        m_inLoop = True

        ' The timer is off while the queries run, so ticks cannot pile up; Finally turns it back
        ' on even after an error.
        tmrMain.Enabled = False

        Try
            m_SelectSpeed = Now.TimeOfDay

            loadRunningScripts()
            loadRecentScripts()
            loadScriptLogs()

            ' Elapsed milliseconds, clamped to 1000–10000: queries taking 2500 ms give an interval
            ' of 2500, 300 ms give 1000, and 15000 ms give 10000.
            tmrMain.Interval = Math.Min(Math.Max(1000, CInt(TimeOfDay.Subtract(m_SelectSpeed).Ticks \ TimeSpan.TicksPerMillisecond)), 10000)
        Catch ex As Exception

        Finally
            m_inLoop = False
            tmrMain.Enabled = True
        End Try
    End Sub

    Private Sub loadRunningScripts()
        ' The WHERE starts with a condition so that buildWhere's " and ..." appends stay valid.
        Dim where As String = " runningscripts.running > 0"
        buildWhere(where, "runningscripts")

        Try
            ' A count not above zero, including the -9999 passed to GetValue as its second
            ' argument, takes the Else branch and empties the list.
            If where.Length > 0 Then where = " WHERE " & where
            If CInt(m_objDB.GetValue("select count(scriptID) from (runningscripts JOIN Computers on Computers.ComputerID=RunningScripts.ComputerID) " & where, "-9999")) > 0 Then
                ' One row per script and agent, whose HistoryID is one of that agent's h_scripts rows.
                Dim newData As DataSet = m_objDB.ExecuteDataTable(m_sqlRunningSelect & where & " GROUP BY ScriptID, runningscripts.ComputerID")
                If newData IsNot Nothing Then
                    If newData.Tables.Count > 0 AndAlso newData.Tables(0).Rows.Count > 0 Then
                        For Each objRow As DataRow In newData.Tables(0).Rows
                            ' Items are keyed by HistoryID, so rows already listed keep their item
                            ' and any selection on it.
                            If Not (lstScripts.Items.ContainsKey(objRow("HistoryID").ToString)) Then
                                With lstScripts.Items.Add(objRow("Script Name").ToString & " on " & objRow("Agent Name").ToString)
                                    .Name = objRow("HistoryID").ToString
                                    ' Tag holds two IDs, such as "42,7", which loadScriptLogs
                                    ' splits on the comma.
                                    .Tag = objRow("ScriptID").ToString & "," & objRow("ComputerID").ToString
                                End With
                            End If
                        Next
                        ' Items whose HistoryID no longer comes back have finished, while others run on.
                        For Each objItem As ListViewItem In lstScripts.Items.Cast(Of ListViewItem).ToList
                            ' The loop runs over a copied list because removing items while
                            ' enumerating the live collection would fail; the filter reads, for
                            ' example, "HistoryID=1234".
                            If newData.Tables(0).Select("HistoryID=" & objItem.Name).Length = 0 Then objItem.Remove()
                        Next
                    End If
                    newData.Dispose()
                End If
                newData = Nothing
            Else
                If lstScripts.Items.Count > 0 Then
                    lstScripts.Items.Clear()
                End If
            End If
        Catch ex As Exception

        End Try
        where = Nothing
    End Sub

    ''' <summary>
    ''' Fills the recent list with rows from the last 30 minutes whose status is not 2, which the
    ''' log query labels Information. Items are only added here; loadScripts clears them when the
    ''' filter changes.
    ''' </summary>
    Private Sub loadRecentScripts()
        Dim where As String = " h_scripts.HistoryDate > date_add(NOW(), INTERVAL -30 MINUTE) and h_scripts.ScriptStatus <> 2"
        buildWhere(where, "h_scripts")

        If where.Length > 0 Then where = " WHERE " & where
        Try
            If CInt(m_objDB.GetValue("select count(scriptID) from (h_scripts JOIN Computers on Computers.ComputerID=h_scripts.ComputerID) " & where, "-9999")) > 0 Then
                ' Rows come in ascending HisID order and each is inserted at index 0, so the
                ' newest run ends up at the top on every tick.
                Dim newData As DataSet = m_objDB.ExecuteDataTable(m_sqlRecentSelect & where & " order by h_scripts.HisID ASC")
                If newData IsNot Nothing Then
                    If newData.Tables.Count > 0 AndAlso newData.Tables(0).Rows.Count > 0 Then
                        For Each objRow As DataRow In newData.Tables(0).Rows
                            If Not (lstRecentScripts.Items.ContainsKey(objRow("HistoryID").ToString)) Then
                                With lstRecentScripts.Items.Insert(0, objRow("Script Name").ToString & " on " & objRow("Agent Name").ToString)
                                    ' One group per full "folder\name" string, made the first time
                                    ' that name shows up.
                                    If lstRecentScripts.Groups.Item(objRow("Script Name").ToString) Is Nothing Then
                                        lstRecentScripts.Groups.Add(objRow("Script Name").ToString, objRow("Script Name").ToString)
                                    End If
                                    .Group = lstRecentScripts.Groups.Item(objRow("Script Name").ToString)
                                    .Name = objRow("HistoryID").ToString
                                    .Tag = objRow("ScriptID").ToString & "," & objRow("ComputerID").ToString
                                End With
                            End If
                        Next
                    End If
                    newData.Dispose()
                End If
                newData = Nothing
            End If
        Catch ex As Exception

        End Try
        where = Nothing
    End Sub

    ''' <summary>
    ''' Clears and refills the log list on every tick, so it shows only the latest query for the
    ''' current selection.
    ''' </summary>
    Private Sub loadScriptLogs()
        If lstLogs.Items.Count > 0 Then
            lstLogs.Items.Clear()
        End If

        'Nothing selected
        If m_SelectedItem Is Nothing Then Return
        ' A Tag without a comma cannot give both IDs, so no logs are loaded.
        If Not (m_SelectedItem.Tag.ToString.Contains(",")) Then Return

        ' Tag "42,7" gives "h_scripts.ScriptID = 42 and h_scripts.ComputerID=7" plus the 30-minute
        ' window.
        Dim where As String = "h_scripts.ScriptID = " & m_SelectedItem.Tag.ToString.Split(","c)(0) & " and h_scripts.ComputerID=" & m_SelectedItem.Tag.ToString.Split(","c)(1) & " and h_scripts.HistoryDate > date_add(now(), interval -30 minute)"
        buildWhere(where, "h_scripts")

        If where.Length > 0 Then where = " WHERE " & where
        Try
            ' The runningscripts join repeats a log row once per running instance of its script, so
            ' rows are grouped by their HisID.
            Dim newData As DataSet = m_objDB.ExecuteDataTable(m_sqlLogsSelect & where & " GROUP BY h_scripts.HisID")
            If newData IsNot Nothing Then
                If newData.Tables.Count > 0 AndAlso newData.Tables(0).Rows.Count > 0 Then
                    For Each objRow As DataRow In newData.Tables(0).Rows
                        With lstLogs.Items.Add(objRow("Script Status").ToString)
                            .SubItems.Add(objRow("Script Date").ToString)
                            .SubItems.Add(objRow("Script Message").ToString)
                        End With
                    Next
                End If
                newData.Dispose()
            End If
            newData = Nothing
        Catch ex As Exception

        End Try
        where = Nothing
    End Sub

    ''' <summary>
    ''' Appends the shared filter to the caller's WHERE. Client and Location always test computers
    ''' columns whatever the table is, so each calling query joins Computers. Agent and Group prefix
    ''' the given table; for table "h_scripts" and Agent 5 the result is " and
    ''' h_scripts.ComputerID=5".
    ''' </summary>
    Private Sub buildWhere(ByRef where As String, Optional table As String = "")
        Try
            If table.Length > 0 Then table &= "."
            If m_itemID > 0 Then
                ' An item type outside these four cases adds no item condition.
                Select Case m_itemType
                    Case "Client" : where &= " and computers.ClientID=" & m_itemID
                    Case "Location" : where &= " and computers.LocationID=" & m_itemID
                    Case "Agent" : where &= " and " & table & "ComputerID=" & m_itemID
                    Case "Group" : where &= " and " & table & "ComputerID in (select ComputerID from subgroups where GroupID=" & m_itemID & ")"
                End Select
            End If

            ' Each comma-separated part is parsed as a Long and parts that fail to parse are
            ' dropped, so "12, x,30" becomes "12,30". If nothing parses, "0" is used.
            If m_scriptID.Length > 0 Then
                Dim safeIDs As New List(Of String)
                Dim parsedID As Long
                For Each part As String In m_scriptID.Split(","c)
                    If Long.TryParse(part.Trim(), parsedID) Then safeIDs.Add(parsedID.ToString())
                Next
                If safeIDs.Count = 0 Then safeIDs.Add("0")

                ' Every caller passes a non-empty WHERE, so the ID condition is joined with AND.
                If where.Length > 0 Then where &= " AND "
                ' The choice follows the raw string, so "12," has a comma and gives "ScriptID in
                ' (12)".
                If m_scriptID.Contains(",") Then
                    where &= table & "ScriptID in (" & String.Join(",", safeIDs) & ")"
                Else
                    where &= table & "ScriptID=" & safeIDs(0)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Picking in either list sets m_SelectedItem, and clearing the selection in either list resets
    ''' it, even if the other list still has a selection. The logs follow on the next tick.
    ''' </summary>
    Private Sub lists_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstScripts.SelectedIndexChanged, lstRecentScripts.SelectedIndexChanged
        Try
            If DirectCast(sender, ListView).SelectedItems.Count > 0 Then
                If (m_SelectedItem Is Nothing) OrElse Not (m_SelectedItem Is DirectCast(sender, ListView).SelectedItems(0)) Then
                    m_SelectedItem = DirectCast(sender, ListView).SelectedItems(0)
                End If
            Else
                m_SelectedItem = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Navigation_Resize(sender As Object, e As EventArgs) Handles pnlLeft.Resize
        Try
            ' The script column follows the list width less 10 pixels, and the recent list's
            ' column takes the same width.
            colScript.Width = lstScripts.Width - 10
            colRecentScripts.Width = colScript.Width
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Each splitter is highlighted while the mouse is over it and turns white when the mouse
    ''' leaves.
    ''' </summary>
    Private Sub Splitter_MouseEnter(sender As Object, e As EventArgs) Handles Splitter1.MouseEnter, Splitter2.MouseEnter, Splitter3.MouseEnter
        DirectCast(sender, Splitter).BackColor = SystemColors.Highlight
    End Sub
    Private Sub Splitter_MouseLeave(sender As Object, e As EventArgs) Handles Splitter1.MouseLeave, Splitter2.MouseLeave, Splitter3.MouseLeave
        DirectCast(sender, Splitter).BackColor = Color.White
    End Sub
End Class
