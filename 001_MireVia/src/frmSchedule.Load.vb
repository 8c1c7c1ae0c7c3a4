' Edits one scan schedule: the form shows a day list, a repeat list and a time picker for each
' scan type, plus one control per schedule plugin. It tracks unsaved edits through the Save
' button's Enabled state. Load sets default values, then either checks Modify permission for a new
' schedule (ID 0) or reads the existing row through fillSchedule and the plugin rows through
' LoadPluginSchedule. The change handlers enable Save for users with Modify permission. Because
' code assignments also fire these handlers, Load and fillSchedule clear Save afterwards. Closing
' and F5 reloads call SaveMessage while Save is enabled.
Imports MireVia.TimeZoneInfo
Imports System.Reflection
Imports MireVia.modMultiTenant
Imports EvvaLinCommon
Imports EvvaLin.Interfaces
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Partial Public Class frmSchedule
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A scheduleid of 0, the default, opens the form for a new schedule. Any other value is the
    ''' ScheduleID looked up in Schedules and RemotePluginSchedule. The value is stored before
    ''' InitializeComponent runs.
    ''' </summary>
    Public Sub New(Optional scheduleid As Integer = 0)
        m_ScheduleID = scheduleid
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#Region "Methods"
    ''' <summary>
    ''' Creates a new ToolTip on every call, whether or not tips are shown. So once Load has run,
    ''' the Closing handler always has a tTip instance to dispose, even when the ShowToolTips
    ''' setting is off.
    ''' </summary>
    Private Sub refreshToolTips()
        With Me
            tTip = New ToolTip()
            ' Tips are attached only when the ShowToolTips window setting is true. SetupToolTip
            ' receives the form's own Text and the default tip type.
            If ObjConfig.Windows("ShowToolTips") Then
                Call tTip.RemoveAll()
                Call SetupToolTip(tTip, Text, modToolTips.ToolTipType.Default)
                tTip.SetToolTip(.txtName, Justify("The Name of this schedule.", 30))
                ' Each scan type has a Day, R (repeat) and Time control, and all of them share the
                ' same three tip texts. fillSchedule maps the groups to columns: U is
                ' UpdateConfig, H SystemInv, D DriveScan, P ProcessScan, S SpywareScan, O
                ' SoftwareInv, E EventScan, R PrinterScan, N NetAnalisys, HF HotFixScan, Sv
                ' ServicesScan, NI NetworkScan, SI SysInfoScan and PS ProbeScan.
                tTip.SetToolTip(.cbxHDay, Justify("What day of the week to perform scan.", 30))
                tTip.SetToolTip(.cbxHR, Justify("Repeat the scan every so many hours after the first scan until the next week.", 30))
                tTip.SetToolTip(.cbxHTime, Justify("Time of day to perform scan.", 30))
                tTip.SetToolTip(.cbxDDay, Justify("What day of the week to perform scan.", 30))
                tTip.SetToolTip(.cbxDR, Justify("Repeat the scan every so many hours after the first scan until the next week.", 30))
                tTip.SetToolTip(.cbxDTime, Justify("Time of day to perform scan.", 30))
                tTip.SetToolTip(.cbxEDay, Justify("What day of the week to perform scan.", 30))
                tTip.SetToolTip(.cbxER, Justify("Repeat the scan every so many hours after the first scan until the next week.", 30))
                tTip.SetToolTip(.cbxETime, Justify("Time of day to perform scan.", 30))
                tTip.SetToolTip(.cbxNDay, Justify("What day of the week to perform scan.", 30))
                tTip.SetToolTip(.cbxNR, Justify("Repeat the scan every so many hours after the first scan until the next week.", 30))
                tTip.SetToolTip(.cbxNTime, Justify("Time of day to perform scan.", 30))
                tTip.SetToolTip(.cbxODay, Justify("What day of the week to perform scan.", 30))
                tTip.SetToolTip(.cbxOR, Justify("Repeat the scan every so many hours after the first scan until the next week.", 30))
                tTip.SetToolTip(.cbxOTime, Justify("Time of day to perform scan.", 30))
                tTip.SetToolTip(.cbxPDay, Justify("What day of the week to perform scan.", 30))
                tTip.SetToolTip(.cbxPR, Justify("Repeat the scan every so many hours after the first scan until the next week.", 30))
                tTip.SetToolTip(.cbxPTime, Justify("Time of day to perform scan.", 30))
                tTip.SetToolTip(.cbxRDay, Justify("What day of the week to perform scan.", 30))
                tTip.SetToolTip(.cbxRR, Justify("Repeat the scan every so many hours after the first scan until the next week.", 30))
                tTip.SetToolTip(.cbxRTime, Justify("Time of day to perform scan.", 30))
                tTip.SetToolTip(.cbxSDay, Justify("What day of the week to perform scan.", 30))
                tTip.SetToolTip(.cbxSR, Justify("Repeat the scan every so many hours after the first scan until the next week.", 30))
                tTip.SetToolTip(.cbxSTime, Justify("Time of day to perform scan.", 30))
                tTip.SetToolTip(.cbxUDay, Justify("What day of the week to perform scan.", 30))
                tTip.SetToolTip(.cbxUR, Justify("Repeat the scan every so many hours after the first scan until the next week.", 30))
                tTip.SetToolTip(.cbxUTime, Justify("Time of day to perform scan.", 30))
                tTip.SetToolTip(.cbxSvTime, Justify("Time of day to perform scan.", 30))
                tTip.SetToolTip(.cbxSvDay, Justify("What day of the week to perform scan.", 30))
                tTip.SetToolTip(.cbxSvR, Justify("Repeat the scan every so many hours after the first scan until the next week.", 30))
                tTip.SetToolTip(.cbxHFTime, Justify("Time of day to perform scan.", 30))
                tTip.SetToolTip(.cbxHFday, Justify("What day of the week to perform scan.", 30))
                tTip.SetToolTip(.cbxHFR, Justify("Repeat the scan every so many hours after the first scan until the next week.", 30))
                tTip.SetToolTip(.cbxNITime, Justify("Time of day to perform scan.", 30))
                tTip.SetToolTip(.cbxNIday, Justify("What day of the week to perform scan.", 30))
                tTip.SetToolTip(.cbxNIR, Justify("Repeat the scan every so many hours after the first scan until the next week.", 30))
                tTip.SetToolTip(.cbxSITime, Justify("Time of day to perform scan.", 30))
                tTip.SetToolTip(.cbxSIday, Justify("What day of the week to perform scan.", 30))
                tTip.SetToolTip(.cbxSIR, Justify("Repeat the scan every so many hours after the first scan until the next week.", 30))
                tTip.SetToolTip(.cbxPSTime, Justify("Time of day to perform scan.", 30))
                tTip.SetToolTip(.cbxPSday, Justify("What day of the week to perform scan.", 30))
                tTip.SetToolTip(.cbxPSR, Justify("Repeat the scan every so many hours after the first scan until the next week.", 30))


                ' Button1 is the form's Cancel button: its Click handler only closes the form,
                ' which still goes through the unsaved-edit check in Closing.
                tTip.SetToolTip(.btnSave, Justify("Save this schedule.", 30))
                tTip.SetToolTip(.Button1, Justify("Close this window without saving.", 30))


            End If
        End With
    End Sub
    Private Sub CloseMe()
        Me.Close()
    End Sub
#End Region

#Region "Object Events"
    Private Sub frmSchedules_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' objdb must point at objdbfrm before any query, since fillSchedule, LoadPluginSchedule
        ' and SavePluginSchedule all go through objdb.
        objdb = objdbfrm
        getObjectBounds(Me)
        refreshToolTips()
        ' Defaults are the first entry of each repeat and day list and 2:00 AM for each time
        ' picker. These assignments fire the change handlers and can enable Save, which later
        ' steps in Load undo. For an existing schedule, fillSchedule overwrites only the groups
        ' whose column holds a non-empty date.
        cbxUR.SelectedIndex = 0
        cbxHR.SelectedIndex = 0
        cbxDR.SelectedIndex = 0
        cbxPR.SelectedIndex = 0
        cbxSR.SelectedIndex = 0
        cbxOR.SelectedIndex = 0
        cbxER.SelectedIndex = 0
        cbxRR.SelectedIndex = 0
        cbxNR.SelectedIndex = 0
        cbxSvR.SelectedIndex = 0
        cbxHFR.SelectedIndex = 0
        cbxNIR.SelectedIndex = 0
        cbxSIR.SelectedIndex = 0
        cbxPSR.SelectedIndex = 0
        cbxUDay.SelectedIndex = 0
        cbxHDay.SelectedIndex = 0
        cbxDDay.SelectedIndex = 0
        cbxPDay.SelectedIndex = 0
        cbxSDay.SelectedIndex = 0
        cbxODay.SelectedIndex = 0
        cbxEDay.SelectedIndex = 0
        cbxRDay.SelectedIndex = 0
        cbxNDay.SelectedIndex = 0
        cbxSvDay.SelectedIndex = 0
        cbxSIday.SelectedIndex = 0
        cbxHFday.SelectedIndex = 0
        cbxPSday.SelectedIndex = 0
        cbxNIday.SelectedIndex = 0
        cbxUTime.Value = #1/1/2007 2:00:00 AM#
        cbxHTime.Value = #1/1/2007 2:00:00 AM#
        cbxDTime.Value = #1/1/2007 2:00:00 AM#
        cbxPTime.Value = #1/1/2007 2:00:00 AM#
        cbxSTime.Value = #1/1/2007 2:00:00 AM#
        cbxOTime.Value = #1/1/2007 2:00:00 AM#
        cbxETime.Value = #1/1/2007 2:00:00 AM#
        cbxRTime.Value = #1/1/2007 2:00:00 AM#
        cbxNTime.Value = #1/1/2007 2:00:00 AM#
        cbxSvTime.Value = #1/1/2007 2:00:00 AM#
        cbxHFTime.Value = #1/1/2007 2:00:00 AM#
        cbxNITime.Value = #1/1/2007 2:00:00 AM#
        cbxSITime.Value = #1/1/2007 2:00:00 AM#
        cbxPSTime.Value = #1/1/2007 2:00:00 AM#
        ' A new schedule needs Modify permission before anything else loads. Without it the user
        ' sees a message and the form closes.
        If m_ScheduleID = 0 Then
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Modify) Then
                MsgBox("You do not have permission to insert new items.", MsgBoxStyle.Critical)
                ' Close is queued with BeginInvoke, so it runs from the message loop after Load
                ' returns rather than inside the Load event. Return skips plugin loading and the
                ' focus thread.
                Me.BeginInvoke(New MethodInvoker(AddressOf CloseMe))
                Return
            End If
            btnSave.Text = "Add"
            LoadPluginSchedule(False)
        Else
            ' Save is cleared before fillSchedule because the default assignments above may have
            ' enabled it. Otherwise fillSchedule would ask SaveMessage about unsaved changes
            ' instead of loading the row.
            btnSave.Enabled = False
            fillSchedule()
            LoadPluginSchedule(True)
        End If
        ' The focus fix-up runs on a background thread that waits and then marshals back to the UI
        ' thread. Normally the selection therefore happens after Load has returned. IsBackground
        ' keeps this thread from holding the process open.
        Dim valuechanged = New System.Threading.Thread(AddressOf DeselectText)
        valuechanged.IsBackground = True
        valuechanged.Start()
        ' Final reset, after the plugin controls have been added: the form opens marked unchanged,
        ' and Save stays disabled until a user edit.
        btnSave.Enabled = False
    End Sub
    ''' <summary>
    ''' Selecting the controls one after another and ending on txtName leaves focus on the name box
    ''' with the form in front. Any exception is swallowed. For example, Invoke can fail if the form
    ''' was closed or its handle destroyed during the 100 ms wait.
    ''' </summary>
    Private Sub DeselectText()
        Try
            Threading.Thread.Sleep(100)
            Me.Invoke(Sub()
            cbxUR.Select()
            cbxHR.Select()
            cbxDR.Select()
            cbxPR.Select()
            cbxSR.Select()
            cbxOR.Select()
            cbxER.Select()
            cbxRR.Select()
            cbxNR.Select()
            cbxSvR.Select()
            cbxUDay.Select()
            cbxHDay.Select()
            cbxDDay.Select()
            cbxPDay.Select()
            cbxSDay.Select()
            cbxODay.Select()
            cbxEDay.Select()
            cbxRDay.Select()
            cbxNDay.Select()
            cbxSvDay.Select()
            cbxUTime.Select()
            cbxHTime.Select()
            cbxDTime.Select()
            cbxPTime.Select()
            cbxSTime.Select()
            cbxOTime.Select()
            cbxETime.Select()
            cbxRTime.Select()
            cbxNTime.Select()
            cbxSvTime.Select()
            cbxHFTime.Select()
            cbxSITime.Select()
            cbxNITime.Select()
            cbxPSTime.Select()

            txtName.Select()
            Me.BringToFront()
            Me.Focus()
            Me.Activate()
            End Sub)
        Catch
        End Try
    End Sub

    Private Sub frmSchedules_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' An enabled Save button means unsaved edits. A True result from SaveMessage cancels the
        ' close and keeps the form open; any other result falls through to the normal shutdown.
        If btnSave.Enabled Then
            If SaveMessage() Then
                e.Cancel = True
                Return
            End If
        End If
        ' Stores the window bounds, releases the tooltip created by refreshToolTips and passes the
        ' closing event on to g_OpenWindows.
        setObjectBounds(Me)
        tTip.Dispose()
        g_OpenWindows.Close(sender, e)
    End Sub

    Friend Sub fillSchedule()
        ' This is the same unsaved-edit guard as in Closing. A True SaveMessage result returns
        ' before the query, so the values on screen stay as they are. This matters for F5 reloads.
        If btnSave.Enabled Then
            If SaveMessage() Then
                Return
            End If
        End If
        Dim dsTemp As DataSet
        ' Each scan column holds one Date that packs a whole weekly setting. ScheduleID is an
        ' Integer, so concatenating it into the SQL adds only digits.
        dsTemp = objdb.ExecuteDataTable(String.Concat("Select Name,`UpdateConfig`, `SystemInv`, `DriveScan`, `ProcessScan`, `SpywareScan`, `SoftwareInv`, `EventScan`, `PrinterScan`, `Propagate`, `NetAnalisys`,HotFixScan,ServicesScan,NetworkScan,SysInfoScan,ProbeScan From Schedules where ScheduleID=", CStr(m_ScheduleID)))
        If Not (dsTemp Is Nothing) Then
            If (dsTemp.Tables(0).Rows.Count > 0) Then
                Dim dr As DataRow
                ' Each returned row is applied in turn, so if there are several rows the last
                ' one's values stay on the controls. With no rows, or a Nothing result, the
                ' current values stay.
                For Each dr In dsTemp.Tables(0).Rows
                    txtName.Text = dr("Name").ToString
                    'update config 
                    If Not dr.IsNull("UpdateConfig") Then
                        ' The empty date, as text or as Date.MinValue, means no schedule is
                        ' stored, so the defaults from Load are kept.
                        If (dr("UpdateConfig").ToString() = "1/1/0001 12:00:00 AM" OrElse CDate(dr("UpdateConfig")) = Date.MinValue) = False Then
                            Dim toLocalTz As Date
                            toLocalTz = CDate(dr("UpdateConfig"))
                            ' The converted date is read field by field: the month gives the
                            ' day-list index, the day gives the repeat value, and the whole date
                            ' goes into the time picker. For example, a converted value of March 5
                            ' at 2:00 AM selects index 2 in cbxUDay, sets cbxUR to 4 and shows
                            ' 2:00 AM in cbxUTime. ToServerTZ is called once for each of the three
                            ' fields.
                            cbxUDay.SelectedIndex = ToServerTZ(toLocalTz).Month - 1
                            ' Day - 1 is an Integer, and assigning it to Text converts it
                            ' implicitly to its digits. So day 1 gives a repeat value of 0.
                            cbxUR.Text = (ToServerTZ(toLocalTz).Day - 1)
                            cbxUTime.Value = ToServerTZ(toLocalTz)
                        End If
                    End If
                    'system inv
                    If Not dr.IsNull("SystemInv") Then
                        If (dr("SystemInv").ToString() = "1/1/0001 12:00:00 AM" OrElse CDate(dr("SystemInv")) = Date.MinValue) = False Then
                            Dim toLocalTz1 As Date
                            toLocalTz1 = CDate(dr("SystemInv"))
                            ' The SystemInv column is read the same way into the H controls. Each
                            ' block below repeats this pattern for one column and its control
                            ' group.
                            cbxHDay.SelectedIndex = ToServerTZ(toLocalTz1).Month - 1
                            cbxHR.Text = (ToServerTZ(toLocalTz1).Day - 1)
                            cbxHTime.Value = ToServerTZ(toLocalTz1)
                        End If
                    End If
                    'drivescan 
                    If Not dr.IsNull("DriveScan") Then
                        If (dr("DriveScan").ToString() = "1/1/0001 12:00:00 AM" OrElse CDate(dr("DriveScan")) = Date.MinValue) = False Then
                            Dim toLocalTz2 As Date
                            toLocalTz2 = CDate(dr("DriveScan"))
                            cbxDDay.SelectedIndex = ToServerTZ(toLocalTz2).Month - 1
                            cbxDR.Text = (ToServerTZ(toLocalTz2).Day - 1)
                            cbxDTime.Value = ToServerTZ(toLocalTz2)
                        End If
                    End If
                    'processscan 
                    If Not dr.IsNull("ProcessScan") Then
                        If (dr("ProcessScan").ToString() = "1/1/0001 12:00:00 AM" OrElse CDate(dr("ProcessScan")) = Date.MinValue) = False Then
                            Dim toLocalTz3 As Date
                            toLocalTz3 = CDate(dr("ProcessScan"))
                            cbxPDay.SelectedIndex = ToServerTZ(toLocalTz3).Month - 1
                            cbxPR.Text = (ToServerTZ(toLocalTz3).Day - 1)
                            cbxPTime.Value = ToServerTZ(toLocalTz3)
                        End If
                    End If
                    'spywarescan 
                    If Not dr.IsNull("SpywareScan") Then
                        If (dr("SpywareScan").ToString() = "1/1/0001 12:00:00 AM" OrElse CDate(dr("SpywareScan")) = Date.MinValue) = False Then
                            Dim toLocalTz4 As Date
                            toLocalTz4 = CDate(dr("SpywareScan"))
                            cbxSDay.SelectedIndex = ToServerTZ(toLocalTz4).Month - 1
                            cbxSR.Text = (ToServerTZ(toLocalTz4).Day - 1)
                            cbxSTime.Value = ToServerTZ(toLocalTz4)
                        End If
                    End If
                    'softwareinv 
                    If Not dr.IsNull("SoftwareInv") Then
                        If (dr("SoftwareInv").ToString() = "1/1/0001 12:00:00 AM" OrElse CDate(dr("SoftwareInv")) = Date.MinValue) = False Then
                            Dim toLocalTz5 As Date
                            toLocalTz5 = CDate(dr("SoftwareInv"))
                            cbxODay.SelectedIndex = ToServerTZ(toLocalTz5).Month - 1
                            cbxOR.Text = (ToServerTZ(toLocalTz5).Day - 1)
                            cbxOTime.Value = ToServerTZ(toLocalTz5)
                        End If
                    End If
                    'eventscan 
                    If Not dr.IsNull("EventScan") Then
                        If (dr("EventScan").ToString() = "1/1/0001 12:00:00 AM" OrElse CDate(dr("EventScan")) = Date.MinValue) = False Then
                            Dim toLocalTz6 As Date
                            toLocalTz6 = CDate(dr("EventScan"))
                            cbxEDay.SelectedIndex = ToServerTZ(toLocalTz6).Month - 1
                            cbxER.Text = (ToServerTZ(toLocalTz6).Day - 1)
                            cbxETime.Value = ToServerTZ(toLocalTz6)
                        End If
                    End If
                    'printerscan 
                    If Not dr.IsNull("PrinterScan") Then
                        If (dr("PrinterScan").ToString() = "1/1/0001 12:00:00 AM" OrElse CDate(dr("PrinterScan")) = Date.MinValue) = False Then
                            Dim toLocalTz7 As Date
                            toLocalTz7 = CDate(dr("PrinterScan"))
                            cbxRDay.SelectedIndex = ToServerTZ(toLocalTz7).Month - 1
                            cbxRR.Text = (ToServerTZ(toLocalTz7).Day - 1)
                            cbxRTime.Value = ToServerTZ(toLocalTz7)
                        End If
                    End If
                    'netanalisys 
                    If Not dr.IsNull("NetAnalisys") Then
                        If (dr("NetAnalisys").ToString() = "1/1/0001 12:00:00 AM" OrElse CDate(dr("NetAnalisys")) = Date.MinValue) = False Then
                            Dim toLocalTz8 As Date
                            toLocalTz8 = CDate(dr("NetAnalisys"))
                            cbxNDay.SelectedIndex = ToServerTZ(toLocalTz8).Month - 1
                            cbxNR.Text = (ToServerTZ(toLocalTz8).Day - 1)
                            cbxNTime.Value = ToServerTZ(toLocalTz8)
                        End If
                    End If
                    'HotFixScan 
                    If Not dr.IsNull("HotFixScan") Then
                        If (dr("HotFixScan").ToString() = "1/1/0001 12:00:00 AM" OrElse CDate(dr("HotFixScan")) = Date.MinValue) = False Then
                            ' toLocalTz8 is declared again in this and each later block. Each
                            ' declaration is scoped to its own If, so no value carries over
                            ' between columns.
                            Dim toLocalTz8 As Date
                            toLocalTz8 = CDate(dr("HotFixScan"))
                            cbxHFday.SelectedIndex = ToServerTZ(toLocalTz8).Month - 1
                            cbxHFR.Text = (ToServerTZ(toLocalTz8).Day - 1)
                            cbxHFTime.Value = ToServerTZ(toLocalTz8)
                        End If
                    End If
                    ' ServicesScan 
                    If Not dr.IsNull("ServicesScan") Then
                        If (dr("ServicesScan").ToString() = "1/1/0001 12:00:00 AM" OrElse CDate(dr("ServicesScan")) = Date.MinValue) = False Then
                            Dim toLocalTz8 As Date
                            toLocalTz8 = CDate(dr("ServicesScan"))
                            cbxSvDay.SelectedIndex = ToServerTZ(toLocalTz8).Month - 1
                            cbxSvR.Text = (ToServerTZ(toLocalTz8).Day - 1)
                            cbxSvTime.Value = ToServerTZ(toLocalTz8)
                        End If
                    End If
                    'NetworkScan 
                    If Not dr.IsNull("NetworkScan") Then
                        If (dr("NetworkScan").ToString() = "1/1/0001 12:00:00 AM" OrElse CDate(dr("NetworkScan")) = Date.MinValue) = False Then
                            Dim toLocalTz8 As Date
                            toLocalTz8 = CDate(dr("NetworkScan"))
                            cbxNIday.SelectedIndex = ToServerTZ(toLocalTz8).Month - 1
                            cbxNIR.Text = (ToServerTZ(toLocalTz8).Day - 1)
                            cbxNITime.Value = ToServerTZ(toLocalTz8)
                        End If
                    End If
                    'SysInfoScan 
                    If Not dr.IsNull("SysInfoScan") Then
                        If (dr("SysInfoScan").ToString() = "1/1/0001 12:00:00 AM" OrElse CDate(dr("SysInfoScan")) = Date.MinValue) = False Then
                            Dim toLocalTz8 As Date
                            toLocalTz8 = CDate(dr("SysInfoScan"))
                            cbxSIday.SelectedIndex = ToServerTZ(toLocalTz8).Month - 1
                            cbxSIR.Text = (ToServerTZ(toLocalTz8).Day - 1)
                            cbxSITime.Value = ToServerTZ(toLocalTz8)
                        End If
                    End If
                    'ProbeScan 
                    If Not dr.IsNull("ProbeScan") Then
                        If (dr("ProbeScan").ToString() = "1/1/0001 12:00:00 AM" OrElse CDate(dr("ProbeScan")) = Date.MinValue) = False Then
                            Dim toLocalTz8 As Date
                            toLocalTz8 = CDate(dr("ProbeScan"))
                            cbxPSday.SelectedIndex = ToServerTZ(toLocalTz8).Month - 1
                            cbxPSR.Text = (ToServerTZ(toLocalTz8).Day - 1)
                            cbxPSTime.Value = ToServerTZ(toLocalTz8)
                        End If
                    End If
                Next
            End If
        End If
        ' Assigning the loaded values fired the change handlers. Clearing Save here marks the
        ' freshly loaded state as unchanged, both on first load and after an F5 reload.
        btnSave.Enabled = False
    End Sub

    Private Sub LoadPluginSchedule(loadInfo As Boolean)
        If objPlugin.SchedulePlugin.Count > 0 Then
            ' One query fetches all stored plugin schedules for this ScheduleId. It runs even when
            ' loadInfo is False, but its rows are read only when loadInfo is True. The Using block
            ' disposes the DataSet once all plugin controls are built.
            Using ds = objdb.ExecuteDataTable($"SELECT ScheduleGUID, Schedule FROM RemotePluginSchedule WHERE ScheduleId={m_ScheduleID}")
                For Each schedule As IRemoteSchedule In objPlugin.SchedulePlugin.Values
                    Dim pluginSchedule As PluginSchedule = Nothing
                    If loadInfo AndAlso ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                        For Each dr As DataRow In ds.Tables(0).Rows
                            ' Rows are matched on the stored ScheduleGUID text against the
                            ' plugin's ScheduleGuid, and the first match wins. A plugin with no
                            ' matching row, or any plugin on a new schedule, passes Nothing to
                            ' PluginScheduleControl.
                            If dr("ScheduleGUID").ToString = schedule.ScheduleGuid Then
                                pluginSchedule = New PluginSchedule(dr("Schedule").ToString)
                                Exit For
                            End If
                        Next
                    End If
                    Dim psc = New PluginScheduleControl(schedule, pluginSchedule)
                    psc.Dock = DockStyle.Top
                    ' Plugin controls reuse the time pickers' handler, so an edit inside any
                    ' plugin control also enables Save for users with Modify permission.
                    AddHandler psc.ValueChanged, AddressOf cbxHTime_ValueChanged
                    PluginPanel.Controls.Add(psc)
                Next
            End Using
        Else
            ' With no schedule plugins, no query runs and the panel is hidden.
            PluginPanel.Visible = False
        End If
    End Sub
    Private Sub SavePluginSchedule(guid As String, schedule As PluginSchedule)
        ' REPLACE INTO is MySQL's insert that first deletes any existing row clashing on a primary
        ' or unique key. Where such a key covers the GUID and id, saving again overwrites the row
        ' instead of adding a duplicate. Both string values pass through MySqlHelper.EscapeString.
        ' The id is an Integer, and the row is keyed with whatever m_ScheduleID the form holds at
        ' call time.
        Dim sql As String = $"REPLACE INTO RemotePluginSchedule(`ScheduleGUID`,`ScheduleId`,`Schedule`) VALUES('{MySql.Data.MySqlClient.MySqlHelper.EscapeString(guid)}',{m_ScheduleID},'{MySql.Data.MySqlClient.MySqlHelper.EscapeString(schedule.ToString)}')"
        objdb.Execute(sql)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub frmSchedule_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' Function-key shortcuts for the form. Any exception thrown while handling a shortcut is
        ' swallowed, so a failing shortcut leaves the form as it was.
        Try
            Select Case e.KeyCode
                Case Keys.F1
                    OpenHelp(Me.Name)
                Case Keys.F5
                    ' F5 reloads the schedule from the database, going through fillSchedule's
                    ' unsaved-edit prompt first.
                    fillSchedule()
                Case Keys.F7
                    If g_SpellCheck IsNot Nothing Then
                        g_SpellCheck.SpellCheck(Me)
                    End If
                Case Keys.F8
                    Me.Close()
                Case Keys.F6
                    ' PerformClick raises Click only when the button can be selected, so F6 does
                    ' nothing while Save is disabled.
                    btnSave.PerformClick()
                Case Keys.F11
                    FindInTree(m_ScheduleID, Me.Name)

                Case Keys.F12
                    Search(Me)
            End Select
        Catch
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Despite its name, this handler serves the name box and the day and repeat lists. Save is
    ''' enabled only for users with Modify permission, so other users can change the controls but
    ''' cannot save. The handler also fires on code assignments, which is why Load and fillSchedule
    ''' clear Save afterwards.
    ''' </summary>
    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles cbxUR.SelectedIndexChanged, cbxHR.SelectedIndexChanged, cbxDR.SelectedIndexChanged, cbxPR.SelectedIndexChanged, cbxSR.SelectedIndexChanged, cbxOR.SelectedIndexChanged, cbxER.SelectedIndexChanged, cbxRR.SelectedIndexChanged, cbxNR.SelectedIndexChanged, cbxSvR.SelectedIndexChanged, txtName.TextChanged, cbxUDay.SelectedIndexChanged, cbxHDay.SelectedIndexChanged, cbxDDay.SelectedIndexChanged, cbxPDay.SelectedIndexChanged, cbxSDay.SelectedIndexChanged, cbxODay.SelectedIndexChanged, cbxEDay.SelectedIndexChanged, cbxRDay.SelectedIndexChanged, cbxNDay.SelectedIndexChanged, cbxSvDay.SelectedIndexChanged, cbxHFday.SelectedIndexChanged, cbxHFR.SelectedIndexChanged, cbxSIday.SelectedIndexChanged, cbxSIR.SelectedIndexChanged, cbxNIday.SelectedIndexChanged, cbxNIR.SelectedIndexChanged, cbxPSday.SelectedIndexChanged, cbxPSR.SelectedIndexChanged
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Modify) Then
            btnSave.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The same permission rule applies to the time pickers and, through the AddHandler in
    ''' LoadPluginSchedule, to each plugin schedule control's ValueChanged event.
    ''' </summary>
    Private Sub cbxHTime_ValueChanged(sender As Object, e As EventArgs) Handles cbxUTime.ValueChanged, cbxHTime.ValueChanged, cbxDTime.ValueChanged, cbxPTime.ValueChanged, cbxSTime.ValueChanged, cbxOTime.ValueChanged, cbxETime.ValueChanged, cbxRTime.ValueChanged, cbxNTime.ValueChanged, cbxSvTime.ValueChanged, cbxHFTime.ValueChanged, cbxNITime.ValueChanged, cbxSITime.ValueChanged, cbxPSTime.ValueChanged
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Modify) Then
            btnSave.Enabled = True
        End If
    End Sub
End Class
