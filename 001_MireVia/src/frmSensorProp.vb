' Edits a sensor's settings on a form where each control change is copied straight into the
' LtGauge1 preview, which is usually redrawn at once with Invalidate. Combo items use a "name,
' Chr(0), value" layout. For the loaded actions, the value is a query type digit followed by SQL;
' for clients, locations, computers and drives, it is an ID. Choosing a client, location or
' computer rebuilds the lists below it, and choosing an action or a filter calls SetSqlString,
' which writes filtered SQL into txsql and, through that box's TextChanged handler, into the
' gauge. Load must run first: it sets the database object those handlers query, picks default
' combo entries, starts the gauge's thread and only then sets formIsLoaded; FormClosing stops that
' thread.
Imports System.Threading

Public Class frmSensorProp
    ''' <summary>
    ''' Assigned from objdbfrm in Load, so the handlers that query computers and drives depend on
    ''' Load having run.
    ''' </summary>
    Private objdb As db
    ''' <summary>
    ''' Created on every refreshToolTips call, even when tooltips are switched off, so FormClosing
    ''' always has an instance to dispose once Load has reached that call.
    ''' </summary>
    Private tTip As ToolTip
    Private m_DataViewID As Integer
    ''' <summary>
    ''' Stays False until the end of Load, so the default "Custom Action" selection made during Load
    ''' does not rebuild the SQL text.
    ''' </summary>
    Private formIsLoaded As Boolean = False

    ''' <summary>
    ''' The dataview ID defaults to 0 and is only stored here.
    ''' </summary>
    Sub New(Optional ByVal dataviewID As Integer = 0)

        ' This call is required by the designer.
        InitializeComponent()
        ' Runs after InitializeComponent because it is given the form whose combos that call has
        ' just created.
        ModCombos(Me)
        ' Add any initialization after the InitializeComponent() call.
        m_DataViewID = dataviewID
    End Sub
    ''' <summary>
    ''' Builds a fresh ToolTip and fills it only when the ShowToolTips setting is true; every text
    ''' is passed to Justify with a width of 30.
    ''' </summary>
    Private Sub refreshToolTips()
        With Me
            tTip = New ToolTip
            If CBool(objConfig.Windows("ShowToolTips")) Then
                tTip.RemoveAll()
                SetupToolTip(tTip, Me.Text, ToolTipType.Default)
                tTip.SetToolTip(.cbxActions, Justify("Preconfigured Actions, Will change your current X SQL Statement.", 30))
                tTip.SetToolTip(.cbxAlarmAction, Justify("What to do when the alarm level is reached.", 30))
                tTip.SetToolTip(.cbxClients, Justify("Limit this check to this client.", 30))
                tTip.SetToolTip(.cbxComputer, Justify("Limit this check to this computer.", 30))
                tTip.SetToolTip(.cbxDrives, Justify("Limit this check to this drive.", 30))
                tTip.SetToolTip(.cbxLocations, Justify("Limit this check to this location.", 30))
                tTip.SetToolTip(.cbxMode, Justify("Wide or Normal Graph.", 30))
                tTip.SetToolTip(.cbxType, Justify("Select the type of graph you would like.", 30))
                tTip.SetToolTip(.chkDiff, Justify("Graph the Differerence between the current value and the last value.", 30))
                tTip.SetToolTip(.chkShowAlarm, Justify("Show the alarm line on the sensor.", 30))
                tTip.SetToolTip(.tAlarm, Justify("Where to set the alarm level on the sensor.", 30))
                tTip.SetToolTip(.tAlarmString, Justify("Additional SQL to add to the Where part of the Dataview to limit the results, use when using one dataview for multiple sensors.", 30))
                tTip.SetToolTip(.tfooter, Justify("Text to display at the bottom of the sensor, leave blank to omit the footer.", 30))
                tTip.SetToolTip(.tInterval, Justify("How often to check and graph this condition.", 30))
                tTip.SetToolTip(.tScaleDiv, Justify("Divide the results from the SQL statement by this amount.", 30))
                tTip.SetToolTip(.tScaleInd, Justify("Text to display at the end of the computed value.", 30))
                tTip.SetToolTip(.chkWizard, Justify("Check to enable the quick SQL wizard.", 30))
                tTip.SetToolTip(.chkAlarmEnabled, Justify("Is the alarm action enabled", 30))
                tTip.SetToolTip(.lblAlarmColor, Justify("Click to change the current color.", 30))
                tTip.SetToolTip(.lblXColor, Justify("Click to change the current color.", 30))
                tTip.SetToolTip(.lblYColor, Justify("Click to change the current color.", 30))
                tTip.SetToolTip(.theader, Justify("Text to display at the top of the sensor, leave blank to omit the header.", 30))
                tTip.SetToolTip(.txfp, Justify("Of the returned fields from the SQL statement which one is the current value, The first field is 0.", 30))
                tTip.SetToolTip(.txmfp, Justify("Of the returned fields from the SQL statement which one is the max value, The first field is 0.", 30))
                tTip.SetToolTip(.txsql, Justify("SQL statement that will provide the values to the x coordinate.  This statement should return both the current and max values.", 30))
                tTip.SetToolTip(.tyfp, Justify("Of the returned fields from the SQL statement which one is the current value, The first field is 0.", 30))
                tTip.SetToolTip(.tymfp, Justify("Of the returned fields from the SQL statement which one is the max value, The first field is 0.", 30))
                tTip.SetToolTip(.tysql, Justify("SQL statement that will provide the values to the y coordinate.  This statement should return both the current and max values..", 30))
                tTip.SetToolTip(.cbxDataview, Justify("Select a Dataview to open when the Sensor is Clicked.", 30))

            End If
        End With
    End Sub
    ''' <summary>
    ''' Non-numeric text, including an empty box, is replaced with the gauge's current divisor. That
    ''' assignment raises this event again with a numeric value, so the box cannot be left blank.
    ''' CInt rounds fractions, for example "2.5" becomes 2.
    ''' </summary>
    Private Sub tScaleDiv_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tScaleDiv.TextChanged
        Dim t As TextBox = CType(sender, TextBox)
        If (IsNumeric(t.Text)) Then
            LtGauge1.ScaleDivisor = CInt(t.Text)
        Else
            t.Text = LtGauge1.ScaleDivisor
        End If
        LtGauge1.Invalidate()
    End Sub

    ''' <summary>
    ''' Type is stored 1-based, so list index 0 becomes type 1. The mode combo is then set from the
    ''' gauge's Mode, which can fire cbxMode's handler and re-apply the header and footer lengths.
    ''' </summary>
    Private Sub cbxType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxType.SelectedIndexChanged
        Dim cb As ComboBox = CType(sender, ComboBox)
        LtGauge1.Type = cb.SelectedIndex + 1
        cbxMode.SelectedIndex = LtGauge1.Mode - 1
        LtGauge1.Invalidate()
    End Sub

    Private Sub cbxMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxMode.SelectedIndexChanged
        Dim cb As ComboBox = CType(sender, ComboBox)
        LtGauge1.Mode = cb.SelectedIndex + 1
        ' Writing the gauge's Mode back keeps the combo matched to the value the gauge actually
        ' holds.
        cbxMode.SelectedIndex = LtGauge1.Mode - 1
        ' At a gauge width of 75, header and footer are cut to 13 characters; the shortening fires
        ' their TextChanged handlers and updates the gauge. Otherwise only MaxLength changes to
        ' 23, which limits typing but does not shorten text that is already longer.
        If LtGauge1.Width = 75 Then
            If theader.Text.Length > 13 Then
                theader.Text = theader.Text.Substring(0, 13)
            End If
            If tfooter.Text.Length > 13 Then
                tfooter.Text = tfooter.Text.Substring(0, 13)
            End If
            theader.MaxLength = 13
            tfooter.MaxLength = 13
        Else
            theader.MaxLength = 23
            tfooter.MaxLength = 23
        End If

    End Sub

    Private Sub cbxAlarmAction_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxAlarmAction.SelectedIndexChanged
        Dim cb As ComboBox = CType(sender, ComboBox)
        ' Alarm actions are also stored 1-based: list index 2 becomes action 3.
        LtGauge1.AlarmAction = cb.SelectedIndex + 1
    End Sub
    Private Sub cbxDataview_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxDataview.SelectedIndexChanged
        ' Unlike the other handlers, this one passes the combo itself and lets GetIDFromCombo
        ' produce the value from the selected item.
        LtGauge1.DataViewID = GetIDFromCombo(sender)
    End Sub

    ''' <summary>
    ''' The box holds minutes and the gauge holds milliseconds: 5 becomes 300000. Non-numeric text
    ''' is reverted with integer division, so 300000 shows as 5. With Visual Basic's default
    ''' overflow checking, anything above 35791 minutes overflows Integer when multiplied.
    ''' </summary>
    Private Sub tInterval_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tInterval.TextChanged
        Dim cb As TextBox = CType(sender, TextBox)
        If (IsNumeric(cb.Text)) Then
            LtGauge1.UpdateInterval = CInt(cb.Text) * 60000
        Else
            cb.Text = LtGauge1.UpdateInterval \ 60000
        End If
    End Sub
    ''' <summary>
    ''' The field positions from here to tymfp all follow one pattern: numeric text is stored as a
    ''' column index, and anything else is reverted to the gauge's value, which fires this event
    ''' again.
    ''' </summary>
    Private Sub txfp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txfp.TextChanged
        Dim tb As TextBox = CType(sender, TextBox)
        If IsNumeric(tb.Text) Then
            LtGauge1.XFieldPos = CInt(tb.Text)
        Else
            tb.Text = LtGauge1.XFieldPos
        End If
    End Sub

    Private Sub tyfp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tyfp.TextChanged
        Dim tb As TextBox = CType(sender, TextBox)
        If IsNumeric(tb.Text) Then
            LtGauge1.YFieldPos = CInt(tb.Text)
        Else
            tb.Text = LtGauge1.YFieldPos
        End If
    End Sub

    Private Sub txmfp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txmfp.TextChanged
        Dim tb As TextBox = CType(sender, TextBox)
        If IsNumeric(tb.Text) Then
            LtGauge1.XMaxFieldPos = CInt(tb.Text)
        Else
            tb.Text = LtGauge1.XMaxFieldPos
        End If
    End Sub

    Private Sub tymfp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tymfp.TextChanged
        Dim tb As TextBox = CType(sender, TextBox)
        If IsNumeric(tb.Text) Then
            LtGauge1.YMaxFieldPos = CInt(tb.Text)
        Else
            tb.Text = LtGauge1.YMaxFieldPos
        End If
    End Sub

    ''' <summary>
    ''' Also runs when SetSqlString writes txsql, which is how a chosen action and its filters reach
    ''' the gauge.
    ''' </summary>
    Private Sub txsql_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txsql.TextChanged
        Dim tb As TextBox = CType(sender, TextBox)
        LtGauge1.DataXSQL = tb.Text
        LtGauge1.Invalidate()
    End Sub

    Private Sub tysql_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tysql.TextChanged
        Dim tb As TextBox = CType(sender, TextBox)
        LtGauge1.DataYSQL = tb.Text
        LtGauge1.Invalidate()
    End Sub

    Private Sub tScaleInd_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tScaleInd.TextChanged
        Dim tb As TextBox = CType(sender, TextBox)
        LtGauge1.ScaleIndicator = tb.Text
        LtGauge1.Invalidate()
    End Sub

    Private Sub theader_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles theader.TextChanged
        Dim tb As TextBox = CType(sender, TextBox)
        LtGauge1.Title = tb.Text
        LtGauge1.Invalidate()
    End Sub

    ''' <summary>
    ''' A non-empty footer disables the scale indicator box, and clearing the footer enables it
    ''' again.
    ''' </summary>
    Private Sub tfooter_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tfooter.TextChanged
        Dim tb As TextBox = CType(sender, TextBox)
        LtGauge1.Footer = tb.Text
        LtGauge1.Invalidate()
        If tb.Text = "" Then
            tScaleInd.Enabled = True
        Else
            tScaleInd.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Follows the same revert-on-non-numeric pattern as the other numeric boxes, and CInt rounds
    ''' fractional alarm levels.
    ''' </summary>
    Private Sub tAlarm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tAlarm.TextChanged
        Dim cb As TextBox = CType(sender, TextBox)
        If (IsNumeric(cb.Text)) Then
            LtGauge1.Alarm = CInt(cb.Text)
        Else
            cb.Text = LtGauge1.Alarm
        End If
        LtGauge1.Invalidate()
    End Sub

    ''' <summary>
    ''' The text goes to the gauge as typed and without a redraw.
    ''' </summary>
    Private Sub tAlarmString_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tAlarmString.TextChanged
        Dim cb As TextBox = CType(sender, TextBox)
        LtGauge1.AlarmString = cb.Text
    End Sub

    ''' <summary>
    ''' Only changes the gauge's setting; the preview is not invalidated.
    ''' </summary>
    Private Sub chkDiff_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDiff.CheckedChanged
        Dim cb As CheckBox = CType(sender, CheckBox)
        LtGauge1.Differental = cb.Checked
    End Sub

    Private Sub chkShowAlarm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowAlarm.CheckedChanged
        Dim cb As CheckBox = CType(sender, CheckBox)
        LtGauge1.ShowAlarm = cb.Checked
        LtGauge1.Invalidate()
    End Sub

    Private Sub chkAlarmEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlarmEnabled.CheckedChanged
        Dim cb As CheckBox = CType(sender, CheckBox)
        LtGauge1.AlarmEnabled = cb.Checked
    End Sub

    ''' <summary>
    ''' OK path: the form's bounds are passed to setObjectBounds, then the OK result is set before
    ''' closing so the caller can tell this path from Button2's. Any exception is ignored, and the
    ''' form then stays open.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            setObjectBounds(Me)
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Cancel path: it stores bounds the same way but closes without setting OK.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            setObjectBounds(Me)
            Me.Close()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Stops the gauge thread started in Load, so closing by any path (buttons, F6, F8 or the
    ''' window frame) ends it.
    ''' </summary>
    Private Sub frmSensorProp_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        tTip.Dispose()
        LtGauge1.StopThread()
    End Sub

    Private Sub frmSensorProp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Must be set before any combo default below fires a handler that queries the
            ' database.
            objdb = objdbfrm
            refreshToolTips()
            'Add All or None To Computer Combo
            cbxClients.Items.Add("All or None" & Chr(0) & "0")
            cbxClients.Items.AddRange(objCache.ClientList.ToArray())
            cbxActions.Items.Add("Custom Action" & Chr(0) & "0")
            ' Each row is built as Name, a space, Chr(0), the query type and the SQL, with no
            ' separator between the last two. SetSqlString and cbxActions' handler rely on exactly
            ' this layout.
            cbxActions.Items.AddRange(objdb.GetValues("Select convert(CONCAT(Name,' ',CHAR(0),QueryType,`SQL`) using latin1) From sensorchecks where QueryType < 3 order by Name;").ToArray)
            ' Forcing index 0 fires the selection handlers. The actions combo comes first, while
            ' formIsLoaded is still False, so its handler does nothing. The clients combo's
            ' handler then rebuilds the location, computer and drive lists down to their "All or
            ' None" entries.
            If cbxActions.SelectedIndex = -1 Then cbxActions.SelectedIndex = 0
            If cbxClients.SelectedIndex = -1 Then cbxClients.SelectedIndex = 0
            If cbxType.SelectedIndex = -1 Then cbxType.SelectedIndex = 0
            If cbxMode.SelectedIndex = -1 Then cbxMode.SelectedIndex = 0
            If cbxDataview.SelectedIndex = -1 Then cbxDataview.SelectedIndex = 0
            ' If any step above throws, the exception is logged and the rest of the block is
            ' skipped, including starting the gauge thread. formIsLoaded is still set afterwards.
            LtGauge1.StartThread(objdb)
            ' DeselectText runs on a background thread so it cannot keep the process alive.
            Dim t As New Thread(AddressOf DeselectText)
            t.IsBackground = True
            t.Start()
        Catch ex As Exception
            LogEvent("Exception in frmSensorProp_Load:" & ex.Message)
        End Try
        formIsLoaded = True
    End Sub

    ''' <summary>
    ''' One handler serves all three colour swatches. The sender's Name decides which gauge colour
    ''' receives the choice, and cancelling the dialog changes nothing.
    ''' </summary>
    Private Sub lblColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAlarmColor.Click, lblYColor.Click, lblXColor.Click
        Try
            Dim lbl As Legend = CType(sender, Legend)

            Dim col As New ColorDialog
            col.FullOpen = True
            col.AllowFullOpen = True
            If col.ShowDialog() = Windows.Forms.DialogResult.OK Then
                lbl.FillColor = col.Color

                Select Case lbl.Name
                    Case lblAlarmColor.Name
                        LtGauge1.SensorAlarmColor = col.Color
                    Case lblXColor.Name
                        LtGauge1.SensorXColor = col.Color
                    Case lblYColor.Name
                        LtGauge1.SensorYColor = col.Color
                End Select
                LtGauge1.Invalidate()
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Builds the SQL text from the selected action and the filter combos and shows the matching
    ''' filter panels. The first table name found decides the branch, checked in the order drives,
    ''' computers, locations, clients. In the drives branch only drive and computer choices become
    ''' conditions, even though all four panels are shown.
    ''' </summary>
    Private Sub SetSqlString()
        Try
            Dim sqltext As String
            Dim addWhere As String = ""
            If cbxActions.SelectedIndex > -1 Then
                ' Takes everything after Chr(0), which is the query type digit plus the SQL, and
                ' appends a space so a table name at the very end still matches the space-padded
                ' searches.
                sqltext = cbxActions.SelectedItem.ToString().Substring(cbxActions.SelectedItem.ToString.IndexOf(Chr(0)) + 1) & " "
                If sqltext.ToLower.Contains(" drives ") Then
                    pnlComputers.Visible = True
                    pnlClients.Visible = True
                    pnlLocations.Visible = True
                    pnlDrives.Visible = True
                    If cbxDrives.SelectedIndex > 0 Then
                        ' addWhere starts empty, so the first condition gets no " AND " and each
                        ' later one does.
                        If addWhere.Length > 0 Then addWhere = addWhere & " AND "
                        addWhere = addWhere & " Drives.DriveID=" & GetIDFromCombo(cbxDrives) & " "
                    End If
                    If cbxComputer.SelectedIndex > 0 Then
                        If addWhere.Length > 0 Then addWhere = addWhere & " AND "
                        addWhere = addWhere & " Drives.ComputerID=" & GetIDFromCombo(cbxComputer) & " "
                    End If
                ElseIf sqltext.ToLower.Contains(" computers ") Then
                    pnlComputers.Visible = True
                    pnlClients.Visible = True
                    pnlLocations.Visible = True
                    pnlDrives.Visible = False
                    If cbxComputer.SelectedIndex > 0 Then
                        If addWhere.Length > 0 Then addWhere = addWhere & " AND "
                        addWhere = addWhere & " Computers.ComputerID=" & GetIDFromCombo(cbxComputer) & " "
                    End If
                    If cbxLocations.SelectedIndex > 0 Then
                        If addWhere.Length > 0 Then addWhere = addWhere & " AND "
                        addWhere = addWhere & " Computers.LocationID=" & GetIDFromCombo(cbxLocations) & " "
                    End If
                    If cbxClients.SelectedIndex > 0 Then
                        If addWhere.Length > 0 Then addWhere = addWhere & " AND "
                        addWhere = addWhere & " Computers.ClientID=" & GetIDFromCombo(cbxClients) & " "
                    End If
                ElseIf sqltext.ToLower.Contains(" locations ") Then
                    pnlClients.Visible = True
                    pnlComputers.Visible = False
                    pnlLocations.Visible = True
                    pnlDrives.Visible = False
                    If cbxLocations.SelectedIndex > 0 Then
                        If addWhere.Length > 0 Then addWhere = addWhere & " AND "
                        addWhere = addWhere & " Locations.LocationID=" & GetIDFromCombo(cbxLocations) & " "
                    End If
                    If cbxClients.SelectedIndex > 0 Then
                        If addWhere.Length > 0 Then addWhere = addWhere & " AND "
                        addWhere = addWhere & " Locations.ClientID=" & GetIDFromCombo(cbxClients) & " "
                    End If
                ElseIf sqltext.ToLower.Contains(" clients ") Then
                    pnlClients.Visible = True
                    pnlComputers.Visible = False
                    pnlLocations.Visible = False
                    pnlDrives.Visible = False
                    If cbxClients.SelectedIndex > 0 Then
                        If addWhere.Length > 0 Then addWhere = addWhere & " AND "
                        addWhere = addWhere & " ClientID=" & GetIDFromCombo(cbxClients) & " "
                    End If
                Else
                    pnlComputers.Visible = False
                    pnlClients.Visible = False
                    pnlLocations.Visible = False
                    pnlDrives.Visible = False
                End If
                ' The BringToFront order leaves the drives panel on top of the others.
                pnlClients.BringToFront()
                pnlLocations.BringToFront()
                pnlComputers.BringToFront()
                pnlDrives.BringToFront()
                ' Query type 0 gets a new " Where " clause, and other types get " AND ", appended
                ' to the condition the statement already has. Example: after Chr(0) the text is
                ' "0select x from drives", and GetIDFromCombo returns 5 for the chosen drive.
                ' txsql then becomes "select x from drives  Where  Drives.DriveID=5 ".
                If sqltext.StartsWith("0") And addWhere.Length > 0 Then
                    sqltext = sqltext & " Where " & addWhere
                ElseIf addWhere.Length > 0 Then
                    sqltext = sqltext & " AND " & addWhere
                End If
                ' Substring(1) drops the query type digit. For "Custom Action" the value "0" plus
                ' the appended space leaves txsql as a single space.
                txsql.Text = sqltext.Substring(1)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Any exception is swallowed, which leaves the lists as far as they had been rebuilt.
    ''' </summary>
    Private Sub cbxClients_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxClients.SelectedIndexChanged
        'retrieves the Locations from the Defined Location
        Try
            cbxLocations.Items.Clear()
            cbxLocations.Items.Add("All or None" & Chr(0) & "0")
            If cbxClients.SelectedIndex > 0 Then
                ' Locations come from the cached location table, filtered to rows whose ClientID
                ' matches the selected client.
                cbxLocations.Items.AddRange(objCache.GetList(objCache.RSLocations.Tables(0).Select(String.Concat("ClientID=", GetIDFromCombo(cbxClients))), "Name", "LocationID", "", Chr(0)))
            End If
            ' Setting index 0 on the just-cleared list fires cbxLocations' handler, which clears
            ' the computer and drive lists again.
            cbxLocations.SelectedIndex = 0
            cbxDrives.Items.Clear()
            cbxDrives.Items.Add("All or None" & Chr(0) & "0")
            cbxDrives.SelectedIndex = 0
            cbxComputer.Items.Clear()
            cbxComputer.Items.Add("All or None" & Chr(0) & "0")
            cbxComputer.SelectedIndex = 0
            ' Choosing "All or None" rebuilds the lists but leaves the current SQL text unchanged.
            If cbxClients.SelectedIndex > 0 Then SetSqlString()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub cbxLocations_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxLocations.SelectedIndexChanged
        'retrieves the Computers from the Defined Location
        Try
            cbxComputer.Items.Clear()
            cbxComputer.Items.Add("All or None" & Chr(0) & "0")
            If cbxLocations.SelectedIndex > 0 Then
                ' The ID is the part of the selected item after the combo's displayed text and the
                ' Chr(0). For "Main Office" plus Chr(0) plus "12", with Text "Main Office",
                ' Substring(12) gives "12". CInt turns anything non-numeric into an exception that
                ' the Catch absorbs.
                cbxComputer.Items.AddRange(objdb.GetValues("select convert(concat(Name,CHAR(0),ComputerID) using utf8) from computers where locationid=" & CStr(CInt(cbxLocations.Items(cbxLocations.SelectedIndex).ToString.Substring(cbxLocations.Text.Length + 1))) & " order by Name").ToArray)
            End If
            cbxComputer.SelectedIndex = 0
            cbxDrives.Items.Clear()
            cbxDrives.Items.Add("All or None" & Chr(0) & "0")
            cbxDrives.SelectedIndex = 0
            If cbxLocations.SelectedIndex > 0 Then SetSqlString()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub cbxComputer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxComputer.SelectedIndexChanged
        'Retrieves the Drives From the Defined Computer
        Try
            cbxDrives.Items.Clear()
            cbxDrives.Items.Add("All or None" & Chr(0) & "0")
            If cbxComputer.SelectedIndex > 0 Then
                ' Drives are read for the selected computer's ID, which is taken from the item
                ' text the same way as the location ID above.
                cbxDrives.Items.AddRange(objdb.GetValues("select convert(concat(letter,CHAR(0),DriveID) using latin1) from Drives where computerid=" & CStr(CInt(cbxComputer.Items(cbxComputer.SelectedIndex).ToString.Substring(cbxComputer.Text.Length + 1))) & " order by letter").ToArray)
            End If
            cbxDrives.SelectedIndex = 0
            If cbxComputer.SelectedIndex > 0 Then SetSqlString()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Only a real drive choice rebuilds the SQL; choosing "All or None" leaves the text as it is.
    ''' </summary>
    Private Sub cbxDrives_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxDrives.SelectedIndexChanged
        If cbxDrives.SelectedIndex > 0 Then SetSqlString()
    End Sub

    Private Sub cbxActions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxActions.SelectedIndexChanged
        If cbxActions.SelectedIndex > 0 Then
            ' Keeps the name up to the Chr(0), less the space the query added before it. Text
            ' after the first "- " becomes the header: "Disk - Free Space" gives "Free Space", and
            ' the header change reaches the gauge through theader's handler.
            Dim sqltext As String = cbxActions.SelectedItem.ToString.Substring(0, cbxActions.SelectedItem.ToString.IndexOf(Chr(0)) - 1)
            If sqltext.Contains("- ") Then
                sqltext = sqltext.Substring(sqltext.IndexOf("- ") + 2)
            End If
            theader.Text = sqltext
            SetSqlString()
        ElseIf cbxActions.SelectedIndex = 0 AndAlso formIsLoaded Then
            SetSqlString()
        End If
    End Sub

    Private Sub DeselectText()
        Try
            ' Waits 100 ms before the combos' text selection is cleared; any exception is ignored.
            Thread.Sleep(100)
            cbxComputer.Select(0, 0)
            cbxDrives.Select(0, 0)
            cbxClients.Select(0, 0)
            cbxLocations.Select(0, 0)
            cbxActions.Select(0, 0)
            cbxType.Select(0, 0)
            cbxMode.Select(0, 0)
            cbxAlarmAction.Select(0, 0)
        Catch
        End Try
    End Sub

    Private Sub frmSensorProp_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            ' Keyboard shortcuts: F6 acts as OK (Button1), F8 acts as Cancel (Button2), F7
            ' spell-checks only when the global checker exists, F12 calls Search with the form,
            ' and F1 opens help for the form's name.
            Select Case e.KeyCode
                Case Keys.F7
                    If Not g_SpellCheck Is Nothing Then
                        g_SpellCheck.SpellCheck(Me)
                    End If
                Case Keys.F8
                    Button2.PerformClick()
                Case Keys.F6
                    Button1.PerformClick()
                Case Keys.F12
                    Search(Me)
                Case Keys.F1
                    OpenHelp(Me.Name)
            End Select
        Catch
        End Try
    End Sub
End Class
