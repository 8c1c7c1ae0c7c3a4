' Lists the scheduled script entries for one group and for the groups passed in as its parents,
' and lets the user add, update, delete and duplicate them. LoadScripts reads groupscripts rows
' joined to lt_scripts and SensorChecks, fills lstSScripts, and resets the editor
' UcScriptSchedule1 to a blank entry. Selecting a row passes its DataRow and id to the editor and
' switches AddUpdateButton to "Update". That button's caption is the only record of add or update
' mode. Each write handler runs SQL on the IDb kept from the last LoadScripts call, writes an
' audit entry, then calls LoadScripts with no arguments to redraw from the stored group, parents
' and filter.
Imports System.Data
Imports System.Windows.Forms
Imports EvvaLin.Data
Imports EvvaLin.Interfaces
Imports LTServiceBase
Imports LTServiceBase.LTError
Imports MySql.Data.MySqlClient

Public Class GroupScheduledScripts
    ''' <summary>
    ''' Set only through LoadScripts. Rows whose GroupID differs from this value are shown as
    ''' inherited.
    ''' </summary>
    Private _groupId As Integer = 0
    Public ReadOnly Property GroupId As Integer
        Get
            Return _groupId
        End Get
    End Property

    ''' <summary>
    ''' Contact (128), NetworkDevice (64) and SystemScript (16) are single bits tested against
    ''' lt_scripts.ScriptFlags. Computer and None are negative markers and are not bit values.
    ''' </summary>
    Public Enum ScriptTypes
        None = -2
        Computer = -1
        SystemScript = 1 << 4
        NetworkDevice = 1 << 6
        Contact = 1 << 7
    End Enum

    Private _scriptsFilter As ScriptTypes = ScriptTypes.Computer

    Public Property ScriptType As ScriptTypes
        Get
            Return _scriptsFilter
        End Get
        Set(value As ScriptTypes)
            _scriptsFilter = value
        End Set
    End Property

    ''' <summary>
    ''' Kept between calls so the event handlers can reuse the connection and call LoadScripts()
    ''' without arguments.
    ''' </summary>
    Private _db As IDb
    ''' <summary>
    ''' Comma-separated parent group ids. They are placed inside the FIND_IN_SET list together with
    ''' _groupId.
    ''' </summary>
    Private _parents As String = ""

    ''' <summary>
    ''' Each omitted argument keeps the value stored by an earlier call. Passing nothing only
    ''' rebuilds the list for the current group, parents and filter.
    ''' </summary>
    Public Sub LoadScripts(Optional ByVal oDb As IDb = Nothing, Optional ByVal group_Id As Integer = -1, Optional ByVal parents As String = Nothing)
        Dim newcolor As Color
        Try
            If oDb IsNot Nothing Then
                _db = oDb
            End If

            If group_Id <> -1 Then _groupId = group_Id
            If parents IsNot Nothing Then _parents = parents

            ' Nothing is shown until some call has supplied a database.
            If _db Is Nothing Then Exit Sub

            Dim ls_state As modListView.ListViewState = modListView.PrepareListView(lstSScripts)

            Dim ScriptTypeFilter As String
            ' Computer and None both exclude any script flagged Contact or NetworkDevice. The
            ' other two cases keep only scripts that carry their own bit. For example, ScriptFlags
            ' 192 matches both of those cases but not Computer.
            Select Case _scriptsFilter
                Case ScriptTypes.Computer, ScriptTypes.None
                    ScriptTypeFilter = String.Format("         AND (ls.ScriptFlags & {0}) <> {0} AND (ls.ScriptFlags & {1}) <> {1}", CInt(ScriptTypes.Contact), CInt(ScriptTypes.NetworkDevice))
                Case ScriptTypes.Contact
                    ScriptTypeFilter = String.Format("         AND (ls.ScriptFlags & {0}) = {0}", CInt(ScriptTypes.Contact))
                Case ScriptTypes.NetworkDevice
                    ScriptTypeFilter = String.Format("         AND (ls.ScriptFlags & {0}) = {0}", CInt(ScriptTypes.NetworkDevice))
            End Select

            ' FIND_IN_SET matches the group itself and every listed parent. With empty parents the
            ' list becomes ",5" for group 5, and it still matches 5.
            Using RecordSet As DataSet = _db.ExecuteDataTable(String.Format("SELECT   gs.GScriptID, gs.GroupID, gs.ScriptID, gs.ScriptType,
         gs.RunTime, gs.Repeat, gs.SearchID,
         gs.Parameters, gs.GroupScriptGuid, gs.IncludeSubGroups,
         gs.EffectiveStartDate, gs.ExcludeTimeStart, gs.ExcludeTimeEnd,
         gs.DistributionWindowType, gs.DistributionWindowAmount, gs.ScheduleType,
         gs.Interval, gs.ScheduleWeekofMonth, gs.ScheduleDayofWeek,
         gs.RepeatType, gs.RepeatAmount, gs.RepeatStopAfter,
         gs.SkipOffline, gs.OfflineOnly, gs.WakeOffline,
         gs.WakeScript, gs.DisableTimeZone, gs.RunScriptOnProbe,
         gs.Priority, gs.Last_User, gs.Last_Date,
         gs.ScriptTarget,
         gs.RunTime AS NextRun,
         ls.ScriptName AS `Name`,
         SensorChecks.Name AS SearchName
FROM     groupscripts gs
         JOIN lt_scripts ls ON ls.ScriptID = gs.ScriptID
         LEFT JOIN SensorChecks ON gs.SearchID = SensorChecks.SensID
WHERE    FIND_IN_SET(gs.groupid, '{0},{1}')
{2}
ORDER BY TIME(gs.RunTime), ls.FolderID, ls.ScriptName", MySqlHelper.EscapeString(_parents), _groupId, ScriptTypeFilter))
                If Not RecordSet Is Nothing AndAlso RecordSet.Tables(0).Rows.Count > 0 Then
                    For Each item As DataRow In RecordSet.Tables(0).Rows
                        Dim display As String = item("Name").ToString
                        ' A row that belongs to a parent group gets an "Inherited " prefix, so it
                        ' can be told apart from the group's own entries.
                        If Not CInt(item("GroupID")) = _groupId Then
                            display = "Inherited " & display
                        End If
                        ' The item Tag holds GScriptID, which delete and duplicate use as the row
                        ' key.
                        With lstSScripts.Items.Add(display)
                            .Tag = item("GScriptID")
                            Dim tempDate As DateTime = CDate(item("NextRun"))
                            ' The whole DataRow is stored on the time column's Tag. The selection
                            ' handler later passes it to the editor.
                            .SubItems.Add(tempDate.TimeOfDay.ToString).Tag = item

                            ' ScheduleType picks the label for the frequency column and the text
                            ' for the column after it.
                            Select Case CInt(item("ScheduleType"))
                                Case 1
                                    .SubItems.Add("Once")
                                    .SubItems.Add("")
                                Case 2
                                    .SubItems.Add("Minute")
                                    .SubItems.Add(item("Interval").ToString + " minute")
                                Case 3
                                    .SubItems.Add("Hourly")
                                    .SubItems.Add(item("Interval").ToString + " hour")
                                Case 4
                                    .SubItems.Add("Daily")
                                    ' A positive Interval means every N days. Otherwise the
                                    ' day-of-week mask is shown instead.
                                    If CInt(item("Interval")) > 0 Then
                                        .SubItems.Add(item("Interval").ToString + " day")
                                    Else
                                        Dim Days As String = ""
                                        ' Bits 1 to 7 of ScheduleDayofWeek stand for Sunday
                                        ' through Saturday, tested as 2^j. For example, 10 = 2 + 8
                                        ' sets j=1 and j=3 and shows "Sun,Tue".
                                        For j As Integer = 1 To 7
                                            If (CInt(2 ^ j) And CInt(item("ScheduleDayofWeek"))) = CInt(2 ^ j) Then Days &= WeekdayName(j, True, FirstDayOfWeek.Sunday) & ","
                                        Next
                                        .SubItems.Add(Days.TrimEnd(","c))
                                    End If
                                Case 5
                                    .SubItems.Add("Weekly")
                                    Dim Days As String = ""
                                    For j As Integer = 1 To 7
                                        If (CInt(2 ^ j) And CInt(item("ScheduleDayofWeek"))) = CInt(2 ^ j) Then Days &= WeekdayName(j, True, FirstDayOfWeek.Sunday) & ","
                                    Next
                                    .SubItems.Add(Days.TrimEnd(","c))
                                Case 6
                                    .SubItems.Add("Monthly")
                                    .SubItems.Add(item("Interval").ToString + " month")
                            End Select
                            tempDate = CDate(item("EffectiveStartDate"))
                            .SubItems.Add(tempDate.ToString("yyyy-MM-dd"))

                            If item.IsNull("SearchName") Then
                                .SubItems.Add("All")
                            Else
                                .SubItems.Add(item("SearchName").ToString)
                            End If

                            Dim Action As String = ""
                            ' Each flag set to 1 adds a label. The trailing comma is trimmed
                            ' below, and with no flags set the column stays empty.
                            If CInt(item("OfflineOnly")) = 1 Then Action += "Only Offline,"
                            If CInt(item("SkipOffline")) = 1 Then Action += "Skip Offline,"
                            If CInt(item("WakeOffline")) = 1 Then Action += "Wake Agent,"
                            .SubItems.Add(Action.TrimEnd(","c))
                            .SubItems.Add(IIf(CInt(item("DisableTimeZone")) = 1, "Disabled", "Compensated").ToString)

                            ' Shows the part of Last_User before "@". For example, "admin@x" shows
                            ' "admin". A value with no "@" gives IndexOf -1, which Math.Max clamps
                            ' to 0, so the column is empty.
                            .SubItems.Add(item("Last_User").ToString.Substring(0, Math.Max(0, (item("Last_User").ToString.IndexOf("@")))))

                            newcolor = modUtil.swapColor(newcolor)
                        End With
                    Next
                End If
            End Using

            modListView.FinishListView(ls_state, True)

            AddUpdateButton.Text = "Add"

            ' Resets the editor to a blank new entry for this group and filter, which matches the
            ' "Add" caption set above.
            UcScriptSchedule1.Load(Nothing, ucScriptSchedule.ScheduleTypes.Group, _groupId, False, 0, 0, False, _scriptsFilter)
        Catch ex As Exception
            ' Ends any list update that was left open when loading failed partway.
            lstSScripts.EndUpdate()
            MsgBox("Unable to load scheduled scripts: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The context menu is attached after InitializeComponent because lstSScripts only exists after
    ''' that call.
    ''' </summary>
    Sub New()
        InitializeComponent()
        scriptsContextMenu.MenuItems.Add(deleteMenuItem)
        scriptsContextMenu.MenuItems.Add(duplicateMenuItem)
        lstSScripts.ContextMenu = scriptsContextMenu
    End Sub

    Private WithEvents deleteMenuItem As New MenuItem("Delete")
    Private WithEvents duplicateMenuItem As New MenuItem("Duplicate")

    Private ReadOnly scriptsContextMenu As New System.Windows.Forms.ContextMenu


    Private Sub lstSScripts_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstSScripts.SelectedIndexChanged
        If lstSScripts.SelectedItems.Count > 0 Then
            With lstSScripts.SelectedItems(0)
                ' Loads the selected row's DataRow and GScriptID into the editor. Only the first
                ' selected item is used.
                UcScriptSchedule1.Load(.SubItems(1).Tag, ucScriptSchedule.ScheduleTypes.Group, _groupId, False, .Tag, 0, False, _scriptsFilter)
            End With
            lstSScripts.Focus()
            AddUpdateButton.Text = "Update"
        Else
            AddUpdateButton.Text = "Add"
        End If
    End Sub

    Private Sub lstSScripts_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lstSScripts.ColumnClick
        modUtil.SetListViewSorter(sender, e)
    End Sub

    ''' <summary>
    ''' The Delete key goes through the same handler as the menu, so it also asks for confirmation.
    ''' </summary>
    Private Sub lstSScripts_KeyUp(sender As Object, e As KeyEventArgs) Handles lstSScripts.KeyUp
        Select Case e.KeyCode
            Case Keys.Delete
                deleteMenuItem.PerformClick()
        End Select
    End Sub

    Private Sub AddUpdateButton_Click(sender As System.Object, e As System.EventArgs) Handles AddUpdateButton.Click
        ' The mode is read before LoadScripts resets the caption to "Add".
        Dim isUpdate As Boolean = AddUpdateButton.Text = "Update"
        ' The selected text is captured here because the selection is cleared before the audit
        ' entry is written.
        Dim selectedText As String = If(lstSScripts.SelectedItems.Count > 0, lstSScripts.SelectedItems(0).Text, "(Invalid script)")

        ' Keeps the text after the last backslash. If there is no backslash, LastIndexOf gives -1,
        ' so the whole text is kept.
        Dim script As String = UcScriptSchedule1.cbxScriptID.Text.Substring(UcScriptSchedule1.cbxScriptID.Text.LastIndexOf("\") + 1)
        Dim MsgValidate As String = UcScriptSchedule1.ValidateSchedule()
        If Not MsgValidate = "" Then
            MsgBox(MsgValidate)
            Exit Sub
        End If

        ' The editor builds the insert or update statement itself. An empty result means nothing
        ' is executed and no audit entry is written.
        Dim gScript As String = UcScriptSchedule1.GetSQL("")
        If Not gScript = "" Then
            _db.Execute(gScript)
            lstSScripts.SelectedItems.Clear()
            LoadScripts() 'fills listview
            If Not isUpdate Then
                g_Audit.AuditAction("Add Script " & script, 132, _groupId, _db, "")
            Else
                g_Audit.AuditAction("Update Script " & selectedText, 132, _groupId, _db, "")
            End If

            AddUpdateButton.Text = "Add"
        End If
    End Sub

    Private Sub ClearButton_Click(sender As System.Object, e As System.EventArgs) Handles ClearButton.Click
        lstSScripts.SelectedItems.Clear()
        UcScriptSchedule1.Load(Nothing, ucScriptSchedule.ScheduleTypes.Group, _groupId, False, 0, 0, False, _scriptsFilter)
        AddUpdateButton.Text = "Add"
    End Sub

    Private Sub deleteMenuItem_Click(sender As Object, e As EventArgs) Handles deleteMenuItem.Click
        Try
            ' All selected items are handled after a single confirmation.
            If lstSScripts.SelectedItems.Count > 0 AndAlso MsgBox("Delete these items?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                For Each lvwItem As ListViewItem In lstSScripts.SelectedItems
                    ' The backup is generated before the delete runs, so it can still read the
                    ' row.
                    g_Audit.AuditAction("Delete Script " & lvwItem.Text, 132, _groupId, _db, modUtil.GenerateBackup("GroupScripts", CInt(lvwItem.Tag), "GScriptID", _db))
                    _db.Execute("Delete From GroupScripts Where GScriptID=" & CInt(lvwItem.Tag).ToString)
                Next
                LoadScripts() 'fills listview
            End If
        Catch ex As Exception
            MsgBox("Unable to delete scheduled script: " & ex.Message)
            ' The list is reloaded after a failure too, so rows deleted before the error no longer
            ' appear.
            LoadScripts() 'fills listview
        End Try
    End Sub

    Private Sub DuplicateMenuItem_Click(sender As Object, e As EventArgs) Handles duplicateMenuItem.Click
        Try
            If lstSScripts.SelectedItems.Count > 0 AndAlso MsgBox("Copy these items?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                For Each lvwItem As ListViewItem In lstSScripts.SelectedItems
                    ' INSERT ... SELECT copies the listed columns of the source row into a new
                    ' row. GScriptID, GroupScriptGuid, ScriptTarget and Last_Date are not in the
                    ' list, so they take their column defaults.
                    _db.Execute("Insert Into GroupScripts (ScriptID,GroupID,IncludeSubGroups,SearchID,EffectiveStartDate,ExcludeTimeStart,ExcludeTimeEnd,DistributionWindowType,DistributionWindowAmount,ScheduleType,RunTime,`Interval`,ScheduleWeekofMonth,ScheduleDayofWeek,RepeatType,RepeatAmount,RepeatStopAfter,`Repeat`,SkipOffline,OfflineOnly,WakeOffline,WakeScript,DisableTimeZone,RunScriptOnProbe,Parameters,Priority,Last_User) (Select ScriptID,GroupID,IncludeSubGroups,SearchID,EffectiveStartDate,ExcludeTimeStart,ExcludeTimeEnd,DistributionWindowType,DistributionWindowAmount,ScheduleType,RunTime,`Interval`,ScheduleWeekofMonth,ScheduleDayofWeek,RepeatType,RepeatAmount,RepeatStopAfter,`Repeat`,SkipOffline,OfflineOnly,WakeOffline,WakeScript,DisableTimeZone,RunScriptOnProbe,Parameters,Priority,Last_User From groupscripts Where GScriptID=" & CInt(lvwItem.Tag).ToString & ")")
                    g_Audit.AuditAction("Copy Script " & lvwItem.Text, 132, _groupId, _db, "")
                Next
                LoadScripts() 'fills listview
            End If
        Catch ex As Exception
            MsgBox("Unable to copy scheduled script: " & ex.Message)
            ' Reloads after a failure so that copies made before the error are shown.
            LoadScripts() 'fills listview
        End Try
    End Sub
End Class
