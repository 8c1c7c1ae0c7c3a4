' Fills the ticket form's tabs and asset pickers from the database: the knowledge-base article
' linked to the ticket, a browser reading view, the list of ticket items, the time sheet with its
' per-category chart, and the client-dependent asset, project and contact choices. The tab fillers
' run their queries by the ticket ID held in mTicketID and exit early while it is 0.
' FillTicketItems and FillWorkTime end by calling LoadData, which puts one item's full text,
' sender and attachment into the detail controls. Most of these methods finish by disabling
' tsbSave, so that loading data does not leave the form marked as savable. Changing the client
' combo reruns LoadAssets for the new client.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports System.Threading
Imports System.Web
Imports EvvaLinCommon

Partial Public Class frmNTicket
    Inherits System.Windows.Forms.Form

#Region "Variables"
#End Region

#Region "Controls"
#End Region

#Region "Thread Safe Functions"
    ''' <summary>
    ''' Delegate for DeselectText, so a call from a worker thread can be re-run on the form's UI
    ''' thread through Invoke.
    ''' </summary>
    Private Delegate Sub SetDeselectTextCallBack()
    ''' <summary>
    ''' Delegate for the same UI-thread re-entry pattern, used by DeselectComboBoxes.
    ''' </summary>
    Private Delegate Sub SetDeselectComboBoxesCallBack()

#End Region

#Region "Utility Functions"
    ''' <summary>
    ''' Loads the ticket's knowledge-base entry (an informationbase row sharing the ticket's ID)
    ''' into the Info panel and records in chkPublish.Tag whether one exists: 1 when a Title was
    ''' found, 0 otherwise.
    ''' </summary>
    Private Sub FillInfo()
        Try
            If mTicketID = 0 Then Exit Sub
            ' The save button's state from before the fill is kept so it can be put back
            ' afterwards, but only for users holding the EditInfoBase permission; other users keep
            ' whatever state the fill left.
            Dim CanSave = tsbSave.Enabled
            ' The LEFT JOIN still returns the ticket row when no article exists, with every
            ' informationbase column null, which is why a null Title is taken to mean "not
            ' published".
            objdb.SQLString = "select tickets.TicketID,informationbase.Title,informationbase.KeyWords,informationbase.Data,informationbase.Author,informationbase.Category,informationbase.Subcategory,informationbase.importance,informationbase.Article,informationbase.ClientLimited from Tickets LEFT JOIN informationbase on informationbase.ID=Tickets.TicketID Where Tickets.TicketID=" & mTicketID
            Using dsTickets As DataSet = objdb.ExecuteDataTable(objdb.SQLString)
                If Not dsTickets Is Nothing AndAlso dsTickets.Tables(0).Rows.Count > 0 Then
                    ' Only the first row is examined; both branches leave the loop with Exit For.
                    For Each dr As DataRow In dsTickets.Tables(0).Rows
                        If Not dr.IsNull("Title") Then
                            chkPublish.Checked = True
                            pnlInfoData.Enabled = True
                            txtInfoTitle.Text = dr("Title").ToString
                            If Not dr.IsNull("KeyWords") Then
                                txtInfoKeywords.Text = dr("Keywords").ToString
                            End If
                            If Not dr.IsNull("Data") Then
                                txtInfoData.Text = dr("Data").ToString
                            End If
                            If Not dr.IsNull("Author") Then
                                txtInfoAuthor.Text = dr("Author").ToString
                            End If
                            ' Category and subcategory are matched by ID inside the combos, with
                            ' -1 (no selection) when FindInCombo finds no match.
                            cbxInfoCat.SelectedIndex = modUtil.FindInCombo(cbxInfoCat, CInt(dr("Category")), -1)
                            cbxInfoSCat.SelectedIndex = modUtil.FindInCombo(cbxInfoSCat, CInt(dr("SubCategory")), -1)
                            ' Importance is stored 1-based while the combo is 0-based, so
                            ' importance 3 selects index 2.
                            cbxInfoImportance.SelectedIndex = CInt(dr("Importance")) - 1
                            If CInt(dr("Article")) = 0 Then
                                chkInfoArticle.Checked = False
                            Else
                                chkInfoArticle.Checked = True
                            End If
                            ' A ClientLimited of 0 means the article is public; any other value is
                            ' a client ID whose name is shown, with "Not Selected" passed as the
                            ' fallback text.
                            If CInt(dr("ClientLimited")) = 0 Then
                                chkInfoPublic.Checked = True
                            Else
                                lblInfoClient.Text = getClientName(CInt(dr("ClientLimited")), "Not Selected")
                                chkInfoPublic.Checked = False
                            End If
                            chkPublish.Tag = 1
                            Exit For
                        Else
                            chkPublish.Tag = 0
                            Exit For
                        End If
                    Next
                End If
            End Using
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditInfoBase) Then Me.tsbSave.Enabled = CanSave
            CanSave = False
        Catch ex As Exception
            LogEvent(String.Format("Error loading Ticket Data at FillInfo. Ex: {0}", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Renders the ticket as HTML in the embedded browser, wrapped in a div with 5px padding.
    ''' </summary>
    Private Sub FillReadingView()
        Try
            ' The body is emptied and DoEvents lets the browser process that change before the new
            ' content is assigned.
            Me.wbReadingView.Document.Body.InnerHtml = ""
            System.Windows.Forms.Application.DoEvents()
            Me.wbReadingView.Document.Body.InnerHtml = "<div style='padding:5px'>" & modTicket.ReadingView(mTicketID, objdb.Conn, True, mTempFiles, False) & "</div>"
            Me.tsbSave.Enabled = False
            Me.wbReadingView.Focus()
        Catch ex As Exception
            LogEvent(String.Format("Error loading reading view information at FillReadingView. Ex: {0}", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Lists every item of the ticket in TicketDataID order, one row per item with sender, type, a
    ''' short text preview and date, then loads one item into the detail panel.
    ''' </summary>
    Private Sub FillTicketItems()
        Try

            If mTicketID = 0 Then Exit Sub
            ' fID keeps the first row's TicketDataID, the lowest given the ORDER BY, and is the
            ' fallback item to show when nothing is selected; it stays 0 for a ticket with no
            ' items.
            Dim fID As Integer = 0
            Dim lvState As ListViewState = PrepareListView(lstTicketData)
            Dim Color As Color = Color.WhiteSmoke
            ' Only the first 1000 characters of Data are fetched for the preview, and only the
            ' attachment's length instead of its contents. Column order: 0 ID, 3 type name, 4 data
            ' preview, 5 attachment length, 6 address, 8 user name, 9 date.
            Dim dsTickets As DataSet = objdb.ExecuteDataTable("select TicketData.TicketDataID,TicketID,DataType,TicketDataTypes.TicketDataType,Left(ticketdata.Data,1000),LENGTH(Attachment),Address,TicketData.userid,users.name as username,TicketData.TicketDataDate from (Ticketdata LEFT JOIN users ON users.UserID=Ticketdata.Userid) LEFT JOIN TicketDataTypes ON TicketData.DataType=TicketDataTypes.TicketDataID Where TicketID=" & mTicketID & " ORDER BY TicketDataID")
            Try
                If Not dsTickets Is Nothing AndAlso dsTickets.Tables(0).Rows.Count > 0 Then
                    For Each dr As DataRow In dsTickets.Tables(0).Rows
                        If fID = 0 Then fID = CInt(dr("TicketDataID"))
                        Dim subject As String = ""
                        ' The sender column shows the user's name when the item was linked to a
                        ' user, otherwise the stored address; both are reformatted in the
                        ' ToLowerUpperFirst style.
                        If dr.IsNull(8) Then
                            subject = modUtil.FormatString(dr(6).ToString, modEnums.FormatStringType.ToLowerUpperFirst)
                        ElseIf Not dr.IsNull(8) Then
                            subject = modUtil.FormatString(dr(8).ToString, modEnums.FormatStringType.ToLowerUpperFirst)
                        End If
                        With Me.lstTicketData.Items.Add(subject)
                            .Tag = dr(0).ToString
                            ' The attachment icon is set only when the stored attachment has a
                            ' non-null, non-zero length.
                            If Not dr.IsNull(5) AndAlso CInt(dr(5)) > 0 Then
                                .ImageIndex = 9
                            End If
                            If Not dr.IsNull(3) Then
                                .SubItems.Add(dr(3).ToString)
                            Else
                                .SubItems.Add("")
                            End If
                            ' The preview drops formatting characters, cuts everything from the
                            ' message-header marker onwards and keeps at most 80 characters. A
                            ' 200-character text with the marker at position 50 shows 50
                            ' characters; the same text without the marker shows 80.
                            Dim tdata As String = modUtil.FormatString(dr(4).ToString, modEnums.FormatStringType.RemoveFormatingChar)
                            Dim findindex As Integer = tdata.IndexOf("<-Message Headers->")
                            If findindex > -1 Then tdata = tdata.Substring(0, findindex)
                            .SubItems.Add(tdata.Substring(0, Math.Min(tdata.Length, 80)))
                            .SubItems.Add(dr(9).ToString)
                        End With
                    Next
                End If
            Finally
                ' The DataSet is disposed in Finally, so it is released even when building a row
                ' throws.
                If dsTickets IsNot Nothing Then dsTickets.Dispose()
            End Try
            FinishListView(lvState, True)
            Me.tsbSave.Enabled = False
            ' An item selected after FinishListView is loaded; otherwise the first item is, and
            ' LoadData(0) only resets the detail fields when the list is empty.
            If Me.lstTicketData.SelectedItems.Count > 0 Then
                LoadData(CInt(lstTicketData.SelectedItems(0).Tag))
            Else
                LoadData(fID)
            End If
        Catch ex As Exception
            LogEvent(String.Format("Error loading ticket items at FillTicketItems. Ex: {0}", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Fills the time tab: the category combo from the cached list, one list row per time slip of
    ''' the ticket, and a chart of minutes per category with the total in hours.
    ''' </summary>
    Private Sub FillWorkTime()
        Try

            If mTicketID = 0 Then Exit Sub
            Me.cbxTimeStatus.Items.Clear()
            ' The category combo is rebuilt from objCache on every call, and its first entry is
            ' selected when any exist.
            cbxTimeStatus.Items.AddRange(objCache.TimeCategorylist.ToArray)
            If Me.cbxTimeStatus.Items.Count > 0 Then Me.cbxTimeStatus.SelectedIndex = 0
            Me.lstTimeSheet.Items.Clear()
            Dim lvState As ListViewState = PrepareListView(lstTimeSheet)
            Dim Color As Color = Color.WhiteSmoke
            objdb.SQLString = "select timeslips.TimeSlipID,Users.Name as username,timeslips.Hours,timeslips.Mins,timeslips.Date,timeslips.Description,TimeCategory.Name from (timeslips LEFT JOIN Users ON Users.UserID=Timeslips.UserID) Left Join TimeCategory on TimeCategory.ID=TimeSlips.Category Where Timeslips.TicketID=" & mTicketID
            Using dsTS As DataSet = objdb.ExecuteDataTable(objdb.SQLString)
                If Not dsTS Is Nothing AndAlso dsTS.Tables(0).Rows.Count > 0 Then
                    For Each dr As DataRow In dsTS.Tables(0).Rows
                        Color = swapColor(Color)
                        ' Errors on a single slip are swallowed so one bad row does not stop the
                        ' rest of the list from being built.
                        Try
                            With Me.lstTimeSheet.Items.Add(dr(1).ToString)
                                .Tag = dr(0).ToString
                                .UseItemStyleForSubItems = True
                                If Not dr.IsNull(2) Then
                                    .SubItems.Add(dr(2).ToString)
                                Else
                                    .SubItems.Add(String.Empty)
                                End If
                                If Not dr.IsNull(3) Then
                                    .SubItems.Add(dr(3).ToString)
                                Else
                                    .SubItems.Add(String.Empty)
                                End If
                                If Not dr.IsNull(4) Then
                                    .SubItems.Add(dr(4).ToString)
                                Else
                                    .SubItems.Add(String.Empty)
                                End If
                                If Not dr.IsNull(5) Then
                                    .SubItems.Add(dr(5).ToString)
                                Else
                                    .SubItems.Add(String.Empty)
                                End If
                                If Not dr.IsNull(6) Then
                                    .SubItems.Add(dr(6).ToString)
                                Else
                                    .SubItems.Add(String.Empty)
                                End If
                                .BackColor = swapColor(Color)
                            End With
                        Catch
                        End Try
                    Next
                End If
            End Using
            FinishListView(lvState, True)
            ' The second query sums hours*60+mins per category and sorts the largest first, so the
            ' chart's first point is the category with the most time.
            objdb.SQLString = "select sum((hours*60)+mins) as `TimeS`,timecategory.name from timeslips left join timecategory on timecategory.id=timeslips.category where Timeslips.TicketID=" & mTicketID & " group by category order by `TimeS` DESC"
            Using ds As DataSet = objdb.ExecuteDataTable(objdb.SQLString)
                Dim pointX As Integer = 0
                ' The chart is cleared and shown before filling; it is hidden again when the
                ' ticket has no time slips.
                TimeChart.Clear()
                TimeChart.Visible = True
                Dim total As Integer = 0
                If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                    For Each dr As DataRow In ds.Tables(0).Rows
                        Color = swapColor(Color)
                        Try
                            ' Rows with a null sum or a null category name (a slip whose category
                            ' has no TimeCategory match) are not charted, yet pointX still
                            ' advances for them.
                            If Not dr.IsNull(0) And Not dr.IsNull(1) Then
                                Dim vals As Integer = CInt(dr(0))
                                total += vals
                                ' Each point's label is the category name plus its hours rounded
                                ' to two places: slips of 1h30 and 0h45 in one category sum to 135
                                ' minutes and read "2.25".
                                TimeChart.AddValue(vals, C(pointX), dr(1).ToString & " " & Math.Round(vals / 60, 2).ToString)
                            End If
                        Catch ex As Exception
                            LogEvent(String.Format("Error getting work time information at FillWorkTime. Ex: {0}", ex.Message))
                        End Try
                        pointX += 1
                    Next
                    ' The header uses the total over the charted rows only, converted from minutes
                    ' to hours in the same way.
                    TimeChart.Header = "Total Hours: " & Math.Round(total / 60, 2).ToString
                    TimeChart.Update()
                Else
                    TimeChart.Visible = False
                End If
            End Using
            If Me.lstTimeSheet.SelectedItems.Count > 0 Then
                LoadData(CType(lstTimeSheet.SelectedItems(0).Tag, Integer))
            Else
                LoadData(0)
            End If
            Me.tsbSave.Enabled = False
        Catch ex As Exception
            LogEvent(String.Format("Error filling work time at FillWorkTime. Ex: {0}", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Clears text highlighting in the header controls and brings the form to the front; when
    ''' called off the UI thread it re-invokes itself there first.
    ''' </summary>
    Private Sub DeselectText()
        If Me.InvokeRequired = True Then
            Dim d As New SetDeselectTextCallBack(AddressOf DeselectText)
            Me.Invoke(d)
        Else
            Try
                ' The short sleep runs on the UI thread before deselecting and activating the
                ' form.
                Threading.Thread.Sleep(250)
                DeselectComboBoxes()
                Me.BringToFront()
                Me.Focus()
                Me.Activate()

            Catch ex As Exception
                LogEvent(String.Format("Error deselecting text at DeselectText. Ex: {0}", ex.Message))
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Places the caret at position 0 with zero length in each header combo and the subject box, so
    ''' no text stays highlighted.
    ''' </summary>
    Private Sub DeselectComboBoxes()
        If Me.InvokeRequired = True Then
            Dim d As New SetDeselectComboBoxesCallBack(AddressOf DeselectText)
            Me.Invoke(d)
        Else
            Try
                Threading.Thread.Sleep(200)
                Me.cbxClients.Select(0, 0)
                Me.cbxPriority.Select(0, 0)
                Me.cbxAsset.Select(0, 0)
                Me.cbxProjects.Select(0, 0)
                Me.cbxClients.Select(0, 0)
                Me.txtSubject.Select(0, 0)
            Catch ex As Exception
                LogEvent(String.Format("Error deselecting combo boxes at DeselectComboBoxes. Ex: {0}", ex.Message))
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Shows one ticket item in the detail panel and sets mTicketDataID to it. Every call first
    ''' hides the time-entry controls and the attach button and clears m_FileName; the row is only
    ''' queried when DataID is greater than 0, so 0 acts as a reset.
    ''' </summary>
    Private Sub LoadData(ByVal DataID As Integer)
        Try
            Me.m_FileName = String.Empty
            Me.txtMins.Visible = False
            Me.lblmins.Visible = False
            Me.txtHours.Visible = False
            Me.lblminsep.Visible = False
            Me.lblTimeCategory.Visible = False
            Me.cbxTimeCategory.Visible = False
            Me.pnlAptTime.Visible = False
            mTicketDataID = DataID
            btnAttach.Visible = False
            If DataID > 0 Then
                Me.gbxTicketITem.Text = "Ticket Item"
                Dim dr As DataRow  'Data Row
                '0 TicketDataID 
                '1 TicketID 
                '2 DataType 
                '3 TicketDataType 
                '4 Data 
                '5 Attachment
                '6 Address
                '7 UserID
                '8 Users.name
                '9 TicketData.TicketDataDate
                objdb.SQLString = "select TicketData.TicketDataID,TicketID,DataType,TicketDataTypes.TicketDataType,Data,LENGTH(Attachment),Address,TicketData.userid,users.name as username,TicketData.TicketDataDate from (Ticketdata LEFT JOIN users ON users.UserID=Ticketdata.Userid) LEFT JOIN TicketDataTypes ON TicketData.DataType=TicketDataTypes.TicketDataID Where TicketData.TicketDataID=" & DataID
                ' Unlike the list query, this one fetches the full Data column, needed both for
                ' display and for locating the attachment name.
                Using dsTD1 As DataSet = objdb.ExecuteDataTable(objdb.SQLString)
                    If Not dsTD1 Is Nothing AndAlso dsTD1.Tables(0).Rows.Count > 0 Then
                        For Each dr In dsTD1.Tables(0).Rows
                            If dr.IsNull(4) Then
                                txtData.Text = String.Empty
                            Else
                                txtData.Text = dr(4).ToString
                            End If
                            ' Text from the last header marker onwards is moved into txtData.Tag,
                            ' leaving only the body visible. "Hello<-Message Headers->X" gives
                            ' Text "Hello" and Tag "<-Message Headers->X"; without a marker the
                            ' Tag holds the bare marker.
                            If Me.txtData.Text.LastIndexOf("<-Message Headers->") > -1 Then
                                txtData.Tag = Me.txtData.Text.Substring(Me.txtData.Text.LastIndexOf("<-Message Headers->"))
                                txtData.Text = Me.txtData.Text.Substring(0, Me.txtData.Text.Length - CType(txtData.Tag, String).Length)
                            Else
                                Me.txtData.Tag = "<-Message Headers->"
                            End If
                            If dr.IsNull(3) Then
                                lblType.Text = ""
                            Else
                                lblType.Text = dr(3).ToString
                            End If
                            ' m_Type keeps the item's DataType code for the rest of the form.
                            m_Type = CInt(dr(2))
                            ' A UserID above 0 means the item came from a user, whose formatted
                            ' name is shown; otherwise the stored address is shown as the sender.
                            If CInt(dr(7)) > 0 Then
                                If dr.IsNull(8) Then
                                    lblFrom.Text = ""
                                Else
                                    lblFrom.Text = modUtil.FormatString(dr(8).ToString, modEnums.FormatStringType.ToLowerUpperFirst)
                                End If
                            Else
                                If dr.IsNull(6) Then
                                    lblFrom.Text = ""
                                Else
                                    lblFrom.Text = dr(6).ToString
                                End If
                            End If
                            btnAttach.Enabled = False
                            ' An attachment is taken to exist only when its length is non-null and
                            ' above 0 and the item has text to read the file name from.
                            If Not dr.IsNull(5) AndAlso CInt(dr(5)) > 0 AndAlso Not dr.IsNull(4) Then
                                Dim t1 As String
                                Try
                                    ' The name starts 16 characters after the last
                                    ' "<-Attachment->" marker, its 14 characters plus the CR LF
                                    ' that follows, and runs to the next CR LF:
                                    ' "<-Attachment->\r\nreport.pdf\r\n" yields "report.pdf".
                                    t1 = dr(4).ToString.Substring(dr(4).ToString.LastIndexOf("<-Attachment->") + 16)
                                    t1 = t1.Substring(0, t1.IndexOf(vbCrLf))
                                    m_FileName = t1
                                    lblAttach.Text = t1
                                    lblAttach.Tag = CInt(dr(0))
                                    lblAttach.ContextMenu = AttachMenu
                                Catch ex As Exception
                                    Me.txtData.Tag = "<-Message Headers-><-Attachment->" & vbCrLf & "MissingName.txt" & vbCrLf & dr(5).ToString
                                    lblAttach.Text = "MissingName.txt"
                                    lblAttach.Tag = CInt(dr(0))
                                    lblAttach.ContextMenu = AttachMenu
                                End Try
                            Else
                                ' Without an attachment the label is emptied and loses its context
                                ' menu, so no attachment actions are offered.
                                lblAttach.Text = ""
                                lblAttach.Tag = ""
                                lblAttach.ContextMenu = Nothing
                            End If
                        Next

                    End If
                End Using
                Me.tsbSave.Enabled = False
            End If
        Catch ex As Exception
            LogEvent(String.Format("Error loading form data at LoadData. Ex: {0}", ex.Message))
        End Try
    End Sub
#End Region

#Region "Load Assets"
    ''' <summary>
    ''' Rebuilds the asset, project and contact choices for one client, or for every client the user
    ''' can reach when ClientID is 0. Every entry is a display name and an ID joined by a NUL
    ''' character, and each list starts with a "Not Selected" entry whose ID is 0.
    ''' </summary>
    Private Sub LoadAssets(ByVal ClientID As Integer)
        Try

            ' Both cached lists are rebuilt from scratch and the combo is later filled from
            ' whichever one the radio buttons select.
            assetListComputers.Clear()
            assetListNetworkDevices.Clear()
            'Adds default values that we really don't need to refresh
            assetListComputers.Add("Not Selected " & ChrW(&H0) & "0")
            assetListNetworkDevices.Add("Not Selected " & ChrW(&H0) & "0")

            'Computers dropdown
            If ClientID = 0 Then

                ' Computers are limited to those with a usersec row for the current user; the join
                ' can return a computer more than once, which the Contains check below removes.
                Dim ScriptItems = objdb.GetValues(String.Format("SELECT CONVERT(CONCAT(Computers.Name,CHAR(0),computers.ComputerID) USING utf8) FROM computers LEFT JOIN usersec on usersec.computerid = computers.computerid WHERE usersec.userid={0} ORDER By computers.`Name`", g_Permissions.User.UserID)).ToArray()
                For idx = 0 To ScriptItems.Length - 1
                    Dim items = CType(ScriptItems(idx), String)
                    If Not assetListComputers.Contains(items) Then
                        assetListComputers.Add(items)
                    End If
                Next

                'Network Devices
                Dim networkdevices As String = String.Empty
                ' Without ReportingAccess, devices are limited to clients whose client-wide
                ' usersec row (ComputerID 0) for this user has the ComputersNetworksView bit set;
                ' with ReportingAccess every device is listed.
                If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ReportingAccess) Then
                    ' Network device IDs are written with a leading '-' after the NUL, so their ID
                    ' text has the opposite sign to computer IDs.
                    networkdevices = String.Format("SELECT CONVERT(CONCAT(NetworkDevices.Name,CHAR(0),'-',networkdevices.DeviceID) USING utf8) AS `Name` FROM networkdevices LEFT JOIN locations ON networkdevices.LocationID = locations.LocationID " & _
                                                   "LEFT JOIN usersec ON usersec.ClientID=locations.ClientID AND usersec.ComputerID=0 AND usersec.UserID={0} WHERE (usersec.Permission & (1<<{1}) = (1<<{1})) ORDER BY NetworkDevices.`Name`", g_Permissions.User.UserID, CInt(PermissionsManager.ClientPermissions.ComputersNetworksView))
                Else

                    networkdevices = "SELECT CONVERT(CONCAT(NetworkDevices.Name,CHAR(0),'-',networkdevices.DeviceID) USING utf8) AS `Name` FROM networkdevices LEFT JOIN locations ON networkdevices.LocationID = locations.LocationID ORDER BY `Name`"
                End If

                Dim NetworkDeviceItems = objdb.GetValues(networkdevices).ToArray()
                For idx = 0 To NetworkDeviceItems.Length - 1
                    Dim item = CType(NetworkDeviceItems(idx), String)
                    If Not assetListNetworkDevices.Contains(item) Then
                        assetListNetworkDevices.Add(item)
                    End If
                Next
            Else

                ' With a client chosen, computers must match both the user's usersec rows and that
                ' ClientID.
                Dim ScriptItems = objdb.GetValues(String.Format("SELECT CONVERT(CONCAT(Computers.Name,CHAR(0),computers.ComputerID) USING utf8) FROM computers LEFT JOIN usersec on usersec.computerid = computers.computerid WHERE usersec.userid={1} AND computers.ClientID = {0} ORDER By computers.`Name`", ClientID, g_Permissions.User.UserID)).ToArray()
                For idx = 0 To ScriptItems.Length - 1
                    Dim item = CType(ScriptItems(idx), String)
                    If Not assetListComputers.Contains(item) Then
                        assetListComputers.Add(item)
                    End If
                Next

                'Network Devices
                If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.ComputersNetworksView, ClientID) OrElse g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ReportingAccess) Then
                    Dim NetworkDeviceItems = objdb.GetValues(String.Format("SELECT CONVERT(CONCAT(NetworkDevices.Name,CHAR(0),'-',networkdevices.DeviceID) USING utf8) AS `Name` FROM networkdevices LEFT JOIN locations ON networkdevices.LocationID = locations.LocationID LEFT JOIN usersec ON usersec.ClientID=locations.ClientID AND usersec.UserID={1} WHERE locations.ClientID = {0} ORDER By NetworkDevices.`Name`", ClientID, g_Permissions.User.UserID)).ToArray()
                    For idx = 0 To NetworkDeviceItems.Length - 1
                        Dim item = CType(NetworkDeviceItems(idx), String)
                        If Not assetListNetworkDevices.Contains(item) Then
                            assetListNetworkDevices.Add(item)
                        End If
                    Next
                End If

            End If

            cbxAsset.Items.Clear()
            If Me.computerRadioButton.Checked Then
                cbxAsset.Items.AddRange(assetListComputers.ToArray())
            ElseIf Me.netDeviceRadioButton.Checked Then
                cbxAsset.Items.AddRange(assetListNetworkDevices.ToArray())
            End If
            ' Index 0 is the "Not Selected" entry added at the top.
            cbxAsset.SelectedIndex = 0

            cbxProjects.Items.Clear()
            cbxProjects.Items.Add("Not Selected " & ChrW(&H0) & "0")
            ' Projects are filtered by client only, with no per-user check, and get their own "Not
            ' Selected" entry with ID 0.
            cbxProjects.Items.AddRange(objdb.GetValues("select convert(concat(Name,CHAR(0),ProjectID) using utf8) from Projects Where ClientID=" & ClientID & " Order by Name").ToArray)
            cbxProjects.SelectedIndex = 0

            Me.cmUsers.MenuItems(1).MenuItems.Clear()
            ' Contacts with ClientID 0 are included for every client, and ordering by ClientID
            ' first keeps each client's contacts together, sorted by last then first name.
            Dim contacts = objdb.GetValues("select convert(concat(LastName,', ',FirstName,CHAR(0),ContactID) using utf8) from Contacts Where ClientID=0 or ClientID=" & ClientID & " Order by ClientID,LastName,FirstName").ToArray()
            For idx = 0 To contacts.Length - 1
                Dim contact As String = CStr(contacts(idx))
                ' Each contact becomes an item in the second submenu of cmUsers, all sharing the
                ' MenuItemContact_Click handler.
                Me.cmUsers.MenuItems(1).MenuItems.Add(contact, AddressOf MenuItemContact_Click)
            Next

        Catch ex As Exception
            LogEvent(String.Format("Error loading Assets at LoadAssets. Ex: {0}", ex.Message))
        End Try
    End Sub
#End Region

#Region "Form Control Events"
    ''' <summary>
    ''' Changing the client reloads the assets, projects and contacts for the client ID read from
    ''' the selected combo entry.
    ''' </summary>
    Private Sub cbxClient_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxClients.SelectedIndexChanged
        Try
            LoadAssets(GetIDFromCombo(cbxClients))
        Catch ex As Exception
            LogEvent(String.Format("Error getting client id from dropdown menu. Ex: {0}", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' One handler serves six ticket-item menu entries; the clicked entry's caption is the only
    ''' thing passed on, so DoTicketItem tells them apart by their text.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click, MenuItem8.Click, MenuItem12.Click, MenuItem11.Click, MenuItem10.Click, MenuItem7.Click
        Try
            Dim mnu As MenuItem = CType(sender, MenuItem)
            DoTicketItem(mnu.Text)
        Catch ex As Exception
            LogEvent(String.Format("Error ticket menus action. Ex: {0}", ex.Message))
        End Try
    End Sub
#End Region

End Class
