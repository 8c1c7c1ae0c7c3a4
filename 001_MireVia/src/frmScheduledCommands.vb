' Shows scheduled script entries in a list view, either for one computer or, when no computer is
' given, every schedule the current user can reach through UserSec rows, group schedules (with
' Schedule_Enabled) or contact parameters. Load sets the icon and database object, builds the
' context menu with permission-gated items, then runs the first load through dspScheduledCommands.
' LoadScheduledScripts turns each row into a ListViewItem whose Tag and sub-item Tags carry the
' schedule, target, script and source row for the menu actions. F5, the Refresh item and the
' event-style overload reload the list; selection changes enable or disable menu items by index.
Imports System.Text.RegularExpressions

Imports EvvaLinCommon

Public Class frmScheduledCommands

    ''' <summary>
    ''' Assigned only in Load, so LoadScheduledScripts must not run before the form has loaded.
    ''' </summary>
    Private objDB As db

    ''' <summary>
    ''' Zero selects the all-schedules queries; a positive value limits the query to that computer's
    ''' schedules.
    ''' </summary>
    Private m_intComputerID As Integer
    Private m_Record As Collections.Hashtable
    ''' <summary>
    ''' Kept as fields because the KeyUp and DoubleClick handlers trigger them through PerformClick.
    ''' </summary>
    Private mnuScheduleDelete, mnuScheduleEditParam As MenuItem
    Private WithEvents mnuScheduledCommands As New ContextMenu
    Private LastClick As Integer = -1

    ''' <summary>
    ''' A computerID of 0 leaves the field at its default 0, which means all schedules are listed.
    ''' </summary>
    Public Sub New(Optional ByVal computerID As Integer = 0)
        MyBase.New()
        If computerID <> 0 Then
            m_intComputerID = computerID
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub
    Private Sub frmIncidents_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' GetHicon creates an unmanaged icon handle; the clone is an independent Icon, so the
        ' handle can be released with DestroyIcon without losing the form icon.
        Dim hIcon As IntPtr = CType(objFrmMain.imgListNav.Images(34), System.Drawing.Bitmap).GetHicon()
        Me.Icon = CType(Icon.FromHandle(hIcon).Clone(), Icon)
        LibWrap.DestroyIcon(hIcon)
        ' Must happen before dspScheduledCommands below, which queries through objDB.
        objDB = objdbfrm

        ' Restores the saved window bounds; the Closing handler stores them again.
        Settings.getObjectBounds(Me)
        ' Menu order matters: Refresh is index 0, Edit index 1 and Delete index 2 in every case,
        ' and ItemSelectionChanged relies on those positions. Later items shift: without
        ' ScheduleManagement, History becomes index 3.
        Dim mnuItem1 As New MenuItem("Refresh List", _
            New EventHandler(AddressOf RefreshToolStripMenuItem_Click), Shortcut.None)
        mnuScheduledCommands.MenuItems.Add(mnuItem1)
        mnuScheduleEditParam = New MenuItem("Edit Script Schedule", _
            New EventHandler(AddressOf sendCommand), _
            Shortcut.None)
        mnuScheduledCommands.MenuItems.Add(mnuScheduleEditParam)

        mnuScheduleDelete = New MenuItem("Delete Script Schedule", _
            New EventHandler(AddressOf sendCommand), _
            Shortcut.None)
        mnuScheduledCommands.MenuItems.Add(mnuScheduleDelete)
        ' Enable and Disable are added only when the user holds ScheduleManagement.
        If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.ScheduleManagement) Then
            Dim mnuScheduleEnable As New MenuItem("Enable Script Schedule", _
                New EventHandler(AddressOf sendCommand), _
                Shortcut.None)
            Dim mnuScheduleDisable As New MenuItem("Disable Script Schedule", _
                    New EventHandler(AddressOf sendCommand), _
                    Shortcut.None)
            mnuScheduledCommands.MenuItems.Add(mnuScheduleEnable)
            mnuScheduledCommands.MenuItems.Add(mnuScheduleDisable)
        End If
        Dim mnuHistory As New MenuItem("Show Scheduled Script History", _
            New EventHandler(AddressOf sendCommand), _
            Shortcut.None)
        mnuScheduledCommands.MenuItems.Add(mnuHistory)
        ' Edit Script appears only with the AllowEditScript permission.
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AllowEditScript) Then
            Dim mnuEditScript As New MenuItem("Edit Script", _
                New EventHandler(AddressOf sendCommand), _
                Shortcut.None)
            mnuScheduledCommands.MenuItems.Add(mnuEditScript)
        End If
        lstScheduledCommands.ContextMenu = mnuScheduledCommands

        lstScheduledCommands.Tag = "1"
        dspScheduledCommands()

    End Sub

    Private Sub frmIncidents_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Settings.setObjectBounds(Me)
        g_OpenWindows.Close(sender, e)
    End Sub

    ''' <summary>
    ''' Event-handler signature so the reload can be wired to events; sender and e are ignored.
    ''' </summary>
    Friend Sub dspScheduledCommands(ByVal sender As Object, ByVal e As System.EventArgs)
        dspScheduledCommands()
    End Sub

    ''' <summary>
    ''' Returns the digits after the first "contactid=" in the text, for example
    ''' "x=1&amp;contactid=42&amp;y=2" gives 42, and 0 when there is no match. The group string is
    ''' converted implicitly, so "contactid=" with no digits, or too many digits for an Integer,
    ''' throws; the caller catches that.
    ''' </summary>
    Private Function GetContactIdFromParameters(ByVal paramString As String) As Integer
        Dim i As Integer
        Dim myMatch = Regex.Match(paramString, "contactid=([0-9]*)")
        If myMatch.Success = True AndAlso myMatch.Groups.Count > 1 Then
            i = myMatch.Groups(1).ToString()
            Return i
        End If

        Return 0
    End Function

    ''' <summary>
    ''' PrepareListView and FinishListView bracket the fill; the prepared flag makes sure the error
    ''' path finishes the view only if preparation succeeded.
    ''' </summary>
    Public Sub LoadScheduledScripts()
        Dim viewState As ListViewState = Nothing
        Dim prepared As Boolean = False
        Try
            Dim bgColor As Color
            viewState = PrepareListView(lstScheduledCommands)
            prepared = True
            ' Rows are ordered by the time of day of NextRun, then by script folder and name.
            If m_intComputerID > 0 Then
                objDB.SQLString = "Select scheduledscripts.*,Time(scheduledscripts.NextRun) as RunTime,lt_Scripts.ScriptName as `Name`,SensorChecks.Name as SearchName,Computers.name as ComputerName,Locations.ClientID as LocClientID,Computers.ClientID as ComClID,Computers.LocationID as ComLocID,lt_Scripts.ComputerScript as `ComputerScript` From scheduledscripts Join lt_Scripts on lt_Scripts.ScriptID=scheduledscripts.ScriptID left join SensorChecks on scheduledscripts.SearchID=SensorChecks.SensID left join computers on scheduledscripts.ComputerID=Computers.ComputerID left join locations on Locations.LocationID=scheduledscripts.LocationID Where scheduledscripts.ComputerID=" & m_intComputerID & " Order By TIME(scheduledscripts.NextRun),lt_scripts.FolderID,lt_scripts.ScriptName"
            Else
                Dim strSQL As String = ""
                ' The left join on UserSec keeps a row when the user has an entry for the
                ' computer, the location's client or the schedule's client. Distinct drops
                ' duplicates when several UserSec entries match. This branch also admits group
                ' schedules, and both branches admit rows whose parameters contain a contact id.
                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Schedule_Enabled) Then
                    objDB.SQLString = "Select Distinct scheduledscripts.*,Time(scheduledscripts.NextRun) as RunTime,lt_Scripts.ScriptName as `Name`,SensorChecks.Name as SearchName,Computers.name as ComputerName,Locations.ClientID as LocClientID,Computers.ClientID as ComClID,Computers.LocationID as ComLocID,lt_Scripts.ComputerScript as `ComputerScript` From scheduledscripts Join lt_Scripts on lt_Scripts.ScriptID=scheduledscripts.ScriptID left join SensorChecks on scheduledscripts.SearchID=SensorChecks.SensID left join computers on scheduledscripts.ComputerID=Computers.ComputerID left join locations on Locations.LocationID=scheduledscripts.LocationID Left Join UserSec On UserSec.UserID=" & g_Permissions.User.UserID & " and (Usersec.ComputerID=Computers.ComputerID or Usersec.ClientID=Locations.ClientID  or Usersec.ClientID=ScheduledScripts.ClientID ) Where USersec.Userid>0 or ScheduledScripts.Groupscriptid>0 or ScheduledScripts.GroupID>0  OR INSTR(scheduledscripts.Parameters,'contactid=') > 0 Order By TIME(scheduledscripts.NextRun),lt_scripts.FolderID,lt_scripts.ScriptName"
                Else
                    objDB.SQLString = "Select Distinct scheduledscripts.*,Time(scheduledscripts.NextRun) as RunTime,lt_Scripts.ScriptName as `Name`,SensorChecks.Name as SearchName,Computers.name as ComputerName,Locations.ClientID as LocClientID,Computers.ClientID as ComClID,Computers.LocationID as ComLocID,lt_Scripts.ComputerScript as `ComputerScript` From scheduledscripts Join lt_Scripts on lt_Scripts.ScriptID=scheduledscripts.ScriptID left join SensorChecks on scheduledscripts.SearchID=SensorChecks.SensID left join computers on scheduledscripts.ComputerID=Computers.ComputerID left join locations on Locations.LocationID=scheduledscripts.LocationID Left Join UserSec On UserSec.UserID=" & g_Permissions.User.UserID & " and (Usersec.ComputerID=Computers.ComputerID or Usersec.ClientID=Locations.ClientID  or Usersec.ClientID=ScheduledScripts.ClientID ) Where USersec.Userid>0  OR INSTR(scheduledscripts.Parameters,'contactid=') > 0 Order By TIME(scheduledscripts.NextRun),lt_scripts.FolderID,lt_scripts.ScriptName"
                End If
            End If
            Dim ds As DataSet = objDB.ExecuteDataTable(objDB.SQLString)
            ' A null or empty result adds no items, but the view is still finished below.
            If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                For Each dr As DataRow In ds.Tables(0).Rows
                    Dim strClientName As String = dr("Name").ToString
                    Dim client As ListViewItem = lstScheduledCommands.Items.Add(strClientName)
                    ' The item Tag holds the schedule's ScheduledID.
                    client.Tag = dr("ScheduledID")
                    ' Disabled schedules are shaded light gray.
                    If CInt(dr("Disabled")) = 1 Then
                        client.BackColor = System.Drawing.Color.LightGray
                    End If
                    ' The target column is chosen by precedence: computer, then client, then
                    ' group, then location, then contact or maintenance. A row with several ids
                    ' set shows only the first.
                    If CInt(dr("ComputerID")) > 0 Then
                        client.SubItems.Add(getClientName(CInt(dr("ComClID")), "Not Selected") & "\" & getLocationName(CInt(dr("ComLocID")), "Not Selected") & "\" & dr("ComputerName").ToString).Tag = dr("ComputerID").ToString
                    ElseIf CInt(dr("ClientID")) > 0 Then
                        client.SubItems.Add("Client: " & getClientName(CInt(dr("ClientID")), "Not Selected")).Tag = dr("ClientID").ToString
                    ElseIf CInt(dr("GroupID")) > 0 Then
                        ' A positive GroupScriptID marks a group schedule; otherwise the group
                        ' entry is labelled ad hoc.
                        If CInt(dr("GroupScriptID")) > 0 Then
                            client.SubItems.Add("Group: " & getGroupName(CInt(dr("GroupID")))).Tag = dr("GroupID").ToString
                        Else
                            client.SubItems.Add("Group(adhoc): " & getGroupName(CInt(dr("GroupID")))).Tag = dr("GroupID").ToString
                        End If
                    ElseIf CInt(dr("LocationID")) > 0 Then
                        client.SubItems.Add("Location: " & getClientName(CInt(dr("LocClientID")), "Not Selected") & "\" & getLocationName(CInt(dr("LocationID")), "Not Selected")).Tag = dr("LocationID").ToString
                    Else
                        ' A parse failure is logged and the row still gets an empty contact column
                        ' with Tag 0, so one bad row does not abort the load.
                        If dr("Parameters").ToString.Contains("contactid=") Then
                            Try
                                Dim contactId As Integer = GetContactIdFromParameters(dr("Parameters").ToString)
                                client.SubItems.Add("Contact: " & getContactName(contactId)).Tag = contactId

                            Catch ex As Exception
                                LogEvent("Error parsing string:" & ex.Message)
                                client.SubItems.Add("Contact: ").Tag = 0
                            End Try
                        Else 'Empty, but known to be maintanance
                            client.SubItems.Add("Maintenance: ").Tag = 0
                        End If
                    End If
                    ' The run-time column's Tag holds the whole DataRow, except for group-script
                    ' rows where it is Nothing. IIf evaluates both branches before choosing.
                    client.SubItems.Add(CType(dr("RunTime"), TimeSpan).ToString).Tag = IIf(CInt(dr("GroupScriptID")) > 0, Nothing, dr)
                    ' Each known type adds two columns (type and repeat text). A value outside 1
                    ' to 6 adds none, so every later column shifts left for that row.
                    Select Case CInt(dr("ScheduleType"))
                        Case 1
                            client.SubItems.Add("Once")
                            client.SubItems.Add("")
                        Case 2
                            client.SubItems.Add("Minute")
                            client.SubItems.Add(dr("Interval").ToString & " minute")
                        Case 3
                            client.SubItems.Add("Hourly")
                            client.SubItems.Add(dr("Interval").ToString & " hour")
                        Case 4
                            client.SubItems.Add("Daily")
                            ' A positive Interval means every N days. Zero or less falls back to
                            ' the weekday list from the day bitmask.
                            If CInt(dr("Interval")) > 0 Then
                                client.SubItems.Add(dr("Interval").ToString & " day")
                            Else
                                Dim sRepeatDay As String = ""
                                ' Bits 1 to 7 of ScheduleDayofWeek map to weekdays with Sunday as
                                ' 1, so bit value 1 is never checked. For example 10 (2+8) sets
                                ' l=1 and l=3, giving the abbreviated names of Sunday and Tuesday
                                ' joined by a comma. The ^ operator yields a Double, hence CInt.
                                For l As Integer = 1 To 7
                                    If (CInt(2 ^ l) And CInt(dr("ScheduleDayofWeek"))) = CInt(2 ^ l) Then
                                        sRepeatDay &= WeekdayName(l, True, FirstDayOfWeek.Sunday) & ","
                                    End If
                                Next
                                client.SubItems.Add(sRepeatDay.TrimEnd(","c))
                            End If
                        Case 5
                            client.SubItems.Add("Weekly")
                            Dim sRepeatDay As String = ""
                            For l As Integer = 1 To 7
                                If (CInt(2 ^ l) And CInt(dr("ScheduleDayofWeek"))) = CInt(2 ^ l) Then
                                    sRepeatDay &= WeekdayName(l, True, FirstDayOfWeek.Sunday) & ","
                                End If
                            Next
                            client.SubItems.Add(sRepeatDay.TrimEnd(","c))
                        Case 6
                            client.SubItems.Add("Monthly")
                            client.SubItems.Add(dr("Interval").ToString & " month")

                    End Select
                    ' The start date is shown as yyyy-MM-dd; its Tag carries the ScriptID.
                    client.SubItems.Add(CDate(dr("EffectiveStartDate")).ToString("yyyy-MM-dd")).Tag = dr("ScriptID").ToString
                    If dr.IsNull("SearchName") Then
                        ' The Tag is False when ComputerScript is 1 and True otherwise. A missing
                        ' sensor name shows as All.
                        client.SubItems.Add("All").Tag = IIf(CInt(dr("ComputerScript")) = 1, False, True)
                    Else
                        client.SubItems.Add(dr("SearchName").ToString).Tag = IIf(CInt(dr("ComputerScript")) = 1, False, True)
                    End If
                    ' Offline options are joined with commas; TrimEnd removes the trailing comma,
                    ' and no options leave an empty column.
                    Dim sAct As String = ""
                    If CInt(dr("OfflineOnly")) = 1 Then
                        sAct &= "Only Offline,"
                    End If
                    If CInt(dr("SkipOffline")) = 1 Then
                        sAct &= "Skip Offline,"
                    End If
                    If CInt(dr("WakeOffline")) = 1 Then
                        sAct &= "Wake Agent,"
                    End If
                    client.SubItems.Add(sAct.TrimEnd(","c))
                    ' DisableTimeZone 1 shows Disabled; any other value shows Compensated.
                    client.SubItems.Add(IIf(CInt(dr("DisableTimeZone")) = 1, "Disabled", "Compensated").ToString)
                    client.SubItems.Add(dr("Occurrences").ToString)
                    ' A user name containing "@" is shown only up to the first "@".
                    If Not dr("Last_User").ToString.Contains("@") Then
                        client.SubItems.Add(dr("Last_User").ToString)
                    Else
                        client.SubItems.Add(dr("Last_User").ToString.Substring(0, dr("Last_User").ToString.IndexOf("@")))
                    End If

                    bgColor = swapColor(bgColor)
                Next
            End If

            ' A failed Dispose is swallowed, including the case where ds is Nothing.
            Try
                ds.Dispose()
            Catch

            End Try
            ds = Nothing
            FinishListView(viewState, True)
        Catch ex As Exception
            LogEvent("Error loading scheduled scripts:" & ex.Message)
            If prepared Then
                Try
                    FinishListView(viewState, True)
                Catch
                End Try
            End If
            MessageBox.Show("Unable to load the scheduled scripts: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Both the key handler and Load reload through this wrapper.
    ''' </summary>
    Friend Sub dspScheduledCommands()
        LoadScheduledScripts()
    End Sub

    Private Sub lstScheduledCommands_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstScheduledCommands.ColumnClick
        ' Column-click sorting is delegated to the shared list view sorter.
        SetListViewSorter(sender, e)
    End Sub

    Private Sub frmScheduledCommands_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ' Exceptions from key actions are swallowed, so a failing action leaves the form open.
        Try
            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.F5
                    dspScheduledCommands()
                ' F8 and F6 both close the window.
                Case System.Windows.Forms.Keys.F8 'close window
                    Me.Close()
                Case System.Windows.Forms.Keys.F6
                    Me.Close()
                Case System.Windows.Forms.Keys.F1 'help
                    OpenHelp(Me.Name)
                Case System.Windows.Forms.Keys.Delete
                    ' Ctrl+Alt+Delete is ignored. Any other Delete triggers the Delete menu item,
                    ' with its usual handler.
                    If e.Control And e.Alt Then
                    Else
                        mnuScheduleDelete.PerformClick()
                    End If

            End Select
        Catch

        End Try
    End Sub

    Private Sub lstScheduledCommands_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstScheduledCommands.DoubleClick
        ' Double-clicking a row acts like choosing Edit Script Schedule.
        mnuScheduleEditParam.PerformClick()

    End Sub

    Private Sub RefreshToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        LoadScheduledScripts()
    End Sub

    Private Sub lstScheduledCommands_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lstScheduledCommands.ItemSelectionChanged
        ' The event fires once per item whose state changes, and the count is read each time. With
        ' more than one item selected, every menu item except Refresh (index 0) and Delete (index
        ' 2) is disabled, so only Delete works on a multiple selection.
        Dim enableItems As Boolean = lstScheduledCommands.SelectedItems.Count <= 1
        For i As Integer = 1 To lstScheduledCommands.ContextMenu.MenuItems.Count - 1
            If i <> 2 Then
                lstScheduledCommands.ContextMenu.MenuItems(i).Enabled = enableItems
            End If
        Next
    End Sub
End Class
