' Sets up and drives the agent wizard form, which lets a user define a monitor by choosing a
' target, a check type, its parameters and a schedule. The Load handler fills the option lists
' from an enum, database queries, a shared cache and configuration; it assigns objDB first because
' the later queries use it. The other handlers react to selections: they chain client to location
' to computer, rebuild counter, instance and name lists, and keep the paired file check boxes and
' size bounds consistent. They also turn a schedule choice into seconds and preset probe data for
' known ports. Most handlers swallow exceptions, so a failure leaves the controls partly filled
' rather than stopping the form.
Imports System.IO
Imports System.Management
Imports EvvaLinCommon

Partial Public Class frmAgentWizard
    Inherits System.Windows.Forms.Form

    Private Property _GetLocalizedPerfNameFromRegistry As PerfCounterRegistryNameCollection

    ''' <summary>
    ''' Lazily created on first read, so the getter returns a collection even after Nothing has been
    ''' assigned through the setter; the next read replaces it with a new, empty one.
    ''' </summary>
    Public Property GetLocalizedPerfNameFromRegistry As PerfCounterRegistryNameCollection
        Get
            If _GetLocalizedPerfNameFromRegistry Is Nothing Then
                _GetLocalizedPerfNameFromRegistry = New PerfCounterRegistryNameCollection
            End If
            Return _GetLocalizedPerfNameFromRegistry
        End Get
        Set(value As PerfCounterRegistryNameCollection)
            _GetLocalizedPerfNameFromRegistry = value
        End Set
    End Property


#Region "Form Events"

    Private Sub frmAgentWizard_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Passes the closing event straight on to the shared open-window tracker with the original
        ' sender and arguments.
        g_OpenWindows.Close(sender, e)
    End Sub

    Private Sub frmAgentWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim I As Integer
        Dim dict As Dictionary(Of Integer, String)
        Dim pair As KeyValuePair(Of Integer, String)

        ' Must come before any objDB query below, or those calls would run against whatever objDB
        ' held before this form loaded.
        objDB = objdbfrm

        TabControl1.TabPages(0).Select()

        ' The comparer control is set up and made editable before the comparer list is filled.
        UcComparerData1.InitializeControl()
        UcComparerData1.ReadOnly = False

        dict = EvvaLinComparer.GetDictionaryOfOptions(Nothing)
        For Each pair In dict
            ' Each option becomes a key/value holder, so the combo keeps the numeric comparer key
            ' next to its display text.
            cbxComparor.Items.Add(New SimpleDataHolder(pair.Key, pair.Value))
        Next

        SimpleComboBoxEnsureIdSelected(cbxComparor, 1)


        Try

            ' Only a real computer ID (greater than zero) loads host suggestions: IP addresses of
            ' network devices at that computer's location. If the lookup fails, the exception is
            ' ignored and the host list keeps whatever it held.
            If mComputerID > 0 Then
                txtNetHost.Items.Clear()
                txtNetHost.Items.AddRange(objDB.GetValues("Select IPAddress From NetworkDevices Where LocationID=" & getLocationID(mComputerID, objDB)).ToArray)
            End If

        Catch ex As Exception
        End Try

        Dim MMTypes As System.Array = System.Enum.GetValues(GetType(AlertStyles))
        ' Enum.GetValues returns the values sorted by their numeric value, so the names appear in
        ' that order and index 1 below picks the second one.
        For I = MMTypes.GetLowerBound(0) To MMTypes.GetUpperBound(0)
            cbxAlertStyle.Items.Add(System.Enum.GetName(GetType(AlertStyles), MMTypes.GetValue(I)))
        Next
        MMTypes = Nothing
        cbxAlertStyle.SelectedIndex = 1

        rbMMN.Checked = True

        cbxSNMPGroup.Items.Clear()
        ' List items carry a display part and an ID joined by a Chr(0) separator; placeholder
        ' entries like this one use ID 0 so they can be told apart from real rows.
        cbxSNMPGroup.Items.Add("Select Group" & Chr(0) & "0")
        cbxSNMPGroup.Items.AddRange(objDB.GetValues("select Distinct `Group` from snmpchecks Order by `Group`").ToArray)
        cbxSNMPGroup.SelectedIndex = 0

        cbxSNMPMan.Items.Add("Select Manufacturer")
        cbxSNMPModel.Items.Add("Select Model")
        cbxSNMPCheck.Items.Add("Select Check" & Chr(0) & "0")

        ' Copies the labels' current captions into their Tag properties while they still hold the
        ' designer text.
        Label6.Tag = Label6.Text
        Label28.Tag = Label28.Text

        ' Reads the DefaultAlertAction configuration setting, passing 1 with the key, and hands
        ' the result to the template selector.
        AlertTemplateSelector.AlertTemplateID = objConfig.Prop("DefaultAlertAction", 1)

        cbxReportCategory.Items.Clear()
        cbxReportCategory.Items.AddRange(objCache.GetList(objCache.RSReportCategory.Tables(0).Select, "Name", "ID", "", Chr(0)))
        ' If the category list has 16 or fewer entries, setting index 16 throws; the exception is
        ' swallowed and no category is selected.
        Try

            cbxReportCategory.SelectedIndex = 16
        Catch : End Try

        ComboBoxRemoteMonitorTicketCategory.Items.Clear()
        ComboBoxRemoteMonitorTicketCategory.Items.Add("<Not Specified>" & Chr(0) & "0")
        ComboBoxRemoteMonitorTicketCategory.Items.AddRange(objCache.InfoCategorylist.ToArray)

        ' A negative computer ID hides this option; zero leaves it visible but, by the check
        ' above, loads no host list.
        If mComputerID < 0 Then
            rbMMSI.Visible = False
        End If

    End Sub

#End Region

#Region "Tab Navigation Events"

    ''' <summary>
    ''' Makes only the third of the first five tab pages visible; if fewer pages exist, the
    ''' out-of-range error is swallowed after the earlier pages have already been changed.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            TabControl1.TabPages(0).Visible = False
            TabControl1.TabPages(1).Visible = False
            TabControl1.TabPages(2).Visible = True
            TabControl1.TabPages(3).Visible = False
            TabControl1.TabPages(4).Visible = False
        Catch : End Try
    End Sub

#End Region

#Region "Monitor Type"

    ''' <summary>
    ''' Fires only on rbMSM clicks. It clears every listed monitor-type button and then re-checks
    ''' the sender, so rbMSM ends up the only checked one even if the buttons do not share a
    ''' container.
    ''' </summary>
    Private Sub rbMSM_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMSM.Click
        Try
            If CType(sender, RadioButton).Checked = True Then
                rbMSM.Checked = False
                rbMMN.Checked = False
                rbMML.Checked = False
                rbMMSI.Checked = False
                rbMMPC.Checked = False
                rbMMS.Checked = False
                rbMMF.Checked = False
                CType(sender, RadioButton).Checked = True
            End If
        Catch : End Try
    End Sub

    Private Sub cbxMaintTask_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxMaintTask.SelectedIndexChanged
        Try
            ' Cleared first so that only the command-line task (index 2) ends up with the
            ' environment menu; any other choice drops it.
            txtParam.ContextMenu = Nothing
            Select Case cbxMaintTask.SelectedIndex
                Case 0, 1
                    lblParam.Visible = True
                    txtParam.Visible = True
                    lblParam.Text = "Drive Letter"
                Case 2
                    lblParam.Visible = True
                    txtParam.Visible = True
                    lblParam.Text = "Command Line"
                    txtParam.ContextMenu = mnuEnvironment
                Case 3
                    lblParam.Visible = True
                    txtParam.Visible = True
                    lblParam.Text = "Service Name"
                Case Else
                    lblParam.Visible = False
                    txtParam.Visible = False
            End Select
        Catch : End Try
    End Sub

#End Region

#Region "Comp/Client/Loc Selection"

    ''' <summary>
    ''' Rebuilds the location list for the chosen client and resets the computer list. The
    ''' placeholder reads "All Locations"/"All Computers" in SQL agent mode and "Not Specified"
    ''' otherwise, always with ID 0.
    ''' </summary>
    Private Sub cbxClients_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxClients.SelectedIndexChanged
        Try
            cbxLocations.Items.Clear()
            If SQLAgent = True Then
                cbxLocations.Items.Add("All Locations" & Chr(0) & "0")
            Else
                cbxLocations.Items.Add("Not Specified" & Chr(0) & "0")
            End If
            ' Index 0 is the placeholder, so real locations are added only when an actual client
            ' is chosen; they come from the cached location table filtered by that client's ID.
            If cbxClients.SelectedIndex > 0 Then
                cbxLocations.Items.AddRange(objCache.GetList(objCache.RSLocations.Tables(0).Select("ClientID=" & GetIDFromCombo(cbxClients)), "Name", "LocationID", "", Chr(0)))
            End If
            ' Clear sets the index to -1, so selecting 0 here fires the location handler, which
            ' rebuilds the computer list as well.
            cbxLocations.SelectedIndex = 0
            cbxComputers.Items.Clear()
            If SQLAgent = True Then
                cbxComputers.Items.Add("All Computers" & Chr(0) & "0")
            Else
                cbxComputers.Items.Add("Not Specified" & Chr(0) & "0")
            End If
            cbxComputers.SelectedIndex = 0
        Catch : End Try
    End Sub

    Private Sub cbxLocations_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxLocations.SelectedIndexChanged
        Try
            cbxComputers.Items.Clear()

            If SQLAgent = True Then
                cbxComputers.Items.Add("All Computers" & Chr(0) & "0")
            Else
                cbxComputers.Items.Add("Not Specified" & Chr(0) & "0")
            End If

            ' As with clients, real computers are listed only when a location other than the
            ' placeholder is selected.
            If cbxLocations.SelectedIndex > 0 Then

                ' The query joins Name, CHAR(0) and ComputerID into one utf8 string per row, so
                ' each result matches the display/ID item format used by the other combos.
                cbxComputers.Items.AddRange(objDB.GetValues("select convert(concat(Name,CHAR(0),ComputerID) using utf8) from computers where locationid=" & GetIDFromCombo(cbxLocations) & " order by Name").ToArray)
            End If
            cbxComputers.SelectedIndex = 0
        Catch : End Try
    End Sub

#End Region

#Region "Net OID Selection"

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        Try

            ' Refuses to open the OID picker while the global MIB table is still loading; the
            ' Finally block still runs on this early return.
            If g_IsMIBTableLoading Then
                MessageBox.Show("The global MIB table has not finished loading. " &
                                "This operation requires the process to complete first. Please try again soon.",
                                "MIB Loading Incomplete", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            Cursor = Cursors.WaitCursor

            Using frmSnmpSelector = New frmOidSelector()
                ' An existing OID is passed in so the picker opens on it; an empty box leaves the
                ' picker's default.
                If txtNetOID.Text.Length > 0 Then
                    frmSnmpSelector.SelectedOid = txtNetOID.Text
                End If

                Dim result = frmSnmpSelector.ShowDialog()

                ' Only an OK result copies the picked OID back; cancelling leaves the text box
                ' unchanged.
                If result = DialogResult.OK Then
                    Me.txtNetOID.Text = frmSnmpSelector.ReportingOid
                End If

            End Using

        Catch ex As Exception
            LogEvent("Error at 'frmAgentWizard.vb -> LinkLabel1_LinkClicked'.  Message: " & ex.Message)
        Finally
            ' Restores the arrow cursor after success, error or the early return above.
            Cursor = Cursors.Arrow
        End Try

    End Sub

#End Region

#Region "Perf Object Selection"

    Private Sub cbxPerfObject_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxPerfObject.SelectedIndexChanged
        '''''Gets Counters And Instances For The selected Object
        Dim pfcCategory As PerformanceCounterCategory
        Dim _perfCount As PerformanceCounter
        Dim colInstanceData As InstanceDataCollectionCollection

        Dim allCounters As ArrayList

        ' Both lists are cleared before anything else, so a missing category or a failure leaves
        ' them empty rather than stale.
        cbxPerfCounter.Items.Clear()
        cbxPerfInstance.Items.Clear()
        Try
            If PerformanceCounterCategory.Exists(cbxPerfObject.Text) = True Then

                pfcCategory = New PerformanceCounterCategory(cbxPerfObject.Text)

                ' Multi-instance categories list counters taken from the first instance, keeping
                ' only those whose names appear in the category's ReadCategory data, plus every
                ' instance name. Categories without instances list all their counters and no
                ' instances.
                If pfcCategory.GetInstanceNames.Length > 0 Then
                    allCounters = New ArrayList
                    colInstanceData = pfcCategory.ReadCategory

                    For Each _perfCount In pfcCategory.GetCounters(pfcCategory.GetInstanceNames(0))
                        If colInstanceData.Contains(_perfCount.CounterName) = True Then
                            allCounters.Add(_perfCount.CounterName)
                        End If
                    Next

                    ' Counter names are sorted alphabetically; instance names are added in the
                    ' order the category returns them.
                    allCounters.Sort()
                    For Each cntr As String In allCounters

                        cbxPerfCounter.Items.Add(cntr)

                    Next

                    For Each _Inst As String In pfcCategory.GetInstanceNames
                        cbxPerfInstance.Items.Add(_Inst)
                    Next

                Else
                    Dim allCounters2 As New ArrayList

                    For Each _perfCount In pfcCategory.GetCounters
                        allCounters2.Add(_perfCount.CounterName)
                    Next

                    allCounters2.Sort()

                    For Each cntr As String In allCounters2
                        cbxPerfCounter.Items.Add(cntr)
                    Next

                End If

            End If
        Catch ex As Exception
            LogEvent("Error at 'frmAgentWizard.vb -> LoadPerf.  Message: " & ex.Message)
        End Try

    End Sub

#End Region

#Region "Process/Service Selection"

    Private Sub cbxSvcProcess_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxSvcProcess.SelectedIndexChanged
        cbxSrvProcName.Items.Clear()

        Try

            ' Index 0 means services, any other index means processes; the label is renamed to
            ' match the list that was loaded.
            If cbxSvcProcess.SelectedIndex = 0 Then

                cbxSrvProcName.Items.Clear()
                cbxSrvProcName.Items.AddRange(objDB.GetValues("Select distinct Name From Services").ToArray)
                lblSrvProcName.Text = "Service Name"

            Else

                cbxSrvProcName.Items.Clear()
                cbxSrvProcName.Items.AddRange(objDB.GetValues("Select distinct Name From Processes").ToArray)
                lblSrvProcName.Text = "Process Name"

            End If

        Catch : End Try

    End Sub

#End Region

#Region "FileDir Selection"

    Private Sub chkFileDirectory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFileDirectory.CheckedChanged
        Try
            ' Directory mode adds a trailing backslash and relabels the size check as a file-count
            ' check; file mode strips the backslash and restores the size wording. Both modes fall
            ' back to the exists check.
            If chkFileDirectory.Checked = True Then
                chkFileDirExists.Checked = True
                If Not txtFileDir.Text.EndsWith("\") Then
                    txtFileDir.Text = txtFileDir.Text & "\"
                End If
                chkFileDirExists.Text = "Check if Directory Exists"
                ChkFileSize.Text = "Check Number Of Files"
                lblFileDirSizeG.Text = "File Count Greater"
                lblFileDirSizeL.Text = "File Count Less"
                Label77.Visible = False
                Label78.Visible = False
            Else
                chkFileDirExists.Checked = True
                If txtFileDir.Text.EndsWith("\") Then
                    txtFileDir.Text = txtFileDir.Text.TrimEnd("\"c)
                End If
                chkFileDirExists.Text = "Check if File Exists"
                ChkFileSize.Text = "Check File Size"
                lblFileDirSizeG.Text = "File Size Greater than"
                lblFileDirSizeL.Text = "File Size Less than"
                Label77.Visible = True
                Label78.Visible = True
            End If
        Catch : End Try
    End Sub

    ''' <summary>
    ''' Size check and exists check are kept mutually exclusive. CheckedChanged fires only on a real
    ''' change, so the two handlers settle after one round instead of looping; e.g. checking size
    ''' unchecks exists, whose handler then sets size to True, which it already is.
    ''' </summary>
    Private Sub ChkFileSize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkFileSize.CheckedChanged
        Try
            If ChkFileSize.Checked = True Then
                gbxFDSize.Visible = True
                chkFileDirExists.Checked = False
            Else
                gbxFDSize.Visible = False
                chkFileDirExists.Checked = True
            End If
        Catch : End Try
    End Sub

    Private Sub chkFileDirExists_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFileDirExists.CheckedChanged
        Try
            If chkFileDirExists.Checked = True Then
                ChkFileSize.Checked = False
            Else
                ChkFileSize.Checked = True
            End If
        Catch : End Try
    End Sub

    Private Sub txtFileDirSizeG_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFileDirSizeG.TextChanged
        Try
            ' A nonzero numeric value here resets the lower bound to "0". Non-numeric text is replaced by
            ' "0", which raises this handler again with a numeric value.
            If IsNumeric(txtFileDirSizeG.Text) Then
                ' CDbl handles decimal input such as "1.5", which counts as nonzero and clears the
                ' other bound.
                If CDbl(txtFileDirSizeG.Text) <> 0 Then txtFileDirSizeL.Text = "0"
            Else
                txtFileDirSizeG.Text = "0"
            End If
        Catch : End Try
    End Sub

    Private Sub txtFileDirSizeL_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFileDirSizeL.TextChanged
        Try
            ' Mirror of the greater-than box: a nonzero numeric value resets the greater-than bound to
            ' "0".
            If IsNumeric(txtFileDirSizeL.Text) Then
                If CDbl(txtFileDirSizeL.Text) <> 0 Then txtFileDirSizeG.Text = "0"
            Else
                txtFileDirSizeL.Text = "0"
            End If
        Catch : End Try
    End Sub

#End Region

#Region "Scheduling"

    Private Sub cbxInterval_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxInterval.SelectedIndexChanged
        Try
            ' The custom seconds box and the weekday panel are hidden first, so only the matching
            ' case shows them again; an index of -1 leaves everything hidden and the text
            ' unchanged.
            lblSeconds.Visible = False
            TxtInterval.Visible = False
            gbxDaysOfWeek.Visible = False

            Select Case cbxInterval.SelectedIndex
                Case 0
                    ' Values are in seconds: 86400 per day, 604800 per week (7 × 86400), and the
                    ' monthly value is 28 days (4 × 604800 = 2419200).
                    TxtInterval.Text = "2419200" 'Monthly
                Case 1
                    TxtInterval.Text = "604800" 'Weekly
                Case 2
                    TxtInterval.Text = "86400" 'Daily
                    ' The weekday picker appears only for the daily interval, and only in SQL
                    ' agent mode with an AgentType above 1.
                    If SQLAgent = True And AgentType > 1 Then
                        gbxDaysOfWeek.Visible = True
                    End If
                Case 3
                    TxtInterval.Text = "3600" 'Hourly
                Case 4
                    TxtInterval.Text = "300" 'Every 5 Mins
                Case 5
                    TxtInterval.Text = "60" 'Once a Min
                Case 6
                    TxtInterval.Text = "30" 'every 30 Seconds

                Case 7
                    ' The custom choice only reveals the seconds box and keeps whatever value it
                    ' already held.
                    lblSeconds.Visible = True
                    TxtInterval.Visible = True
            End Select
        Catch : End Try
    End Sub

#End Region

#Region "Net Port Selection"

    Private Sub cbxPort_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxPort.SelectedIndexChanged
        Try
            ' Each known port presets the text to send, a comparer list index and the expected
            ' reply; ports not listed leave all three fields as they were.
            Select Case cbxPort.Text
                Case "21"
                    ' Visual Basic does not process backslash escapes, so sequences such as \n and
                    ' \x reach the text boxes as literal characters.
                    txtDataOut.Text = "quit\n"
                    cbxComparor.SelectedIndex = 8
                    UcComparerData1.txtDataIN.Text = "220"
                Case "23"
                    txtDataOut.Text = ""
                    cbxComparor.SelectedIndex = 8
                    UcComparerData1.txtDataIN.Text = "\xFF\xFB"
                Case "25"
                    txtDataOut.Text = "\n"
                    cbxComparor.SelectedIndex = 8
                    UcComparerData1.txtDataIN.Text = "220"
                Case "53"
                    txtDataOut.Text = "\0\0\x10\0\0\0\0\0\0\0\0\0"
                    cbxComparor.SelectedIndex = 12
                    UcComparerData1.txtDataIN.Text = ""
                Case "80"
                    ' The request text embeds the host box's value at the moment the port is
                    ' chosen; a later host change does not update it.
                    txtDataOut.Text = "GET / HTTP/1.1\nHost: " & txtNetHost.Text & "\n\n"
                    cbxComparor.SelectedIndex = 8
                    UcComparerData1.txtDataIN.Text = "HTTP"
                Case "110"
                    txtDataOut.Text = "\n"
                    cbxComparor.SelectedIndex = 8
                    UcComparerData1.txtDataIN.Text = "+OK"
                Case "119"
                    txtDataOut.Text = "\n"
                    cbxComparor.SelectedIndex = 8
                    UcComparerData1.txtDataIN.Text = "200"
                Case "143"
                    txtDataOut.Text = ""
                    cbxComparor.SelectedIndex = 8
                    UcComparerData1.txtDataIN.Text = "* OK"
                Case "1433"
                    txtDataOut.Text = ""
                    cbxComparor.SelectedIndex = 12
                    UcComparerData1.txtDataIN.Text = ""
                Case "1645"
                    ' The %RND16% markers are placed in the outgoing text exactly as written; this
                    ' handler does not expand them.
                    txtDataOut.Text = "\x01D\x00\x29%RND16%\x01\x03T\x02\x12%RND16%"
                    cbxComparor.SelectedIndex = 8
                    UcComparerData1.txtDataIN.Text = "\x3\x44"
            End Select
        Catch : End Try
    End Sub

#End Region

End Class
