' Builds the navigation tree under a location. FillLocationNode fills a location node with three
' fixed folders and one subtree per computer the current user can see. FillNetworkDevices fills a
' network folder with known network devices and then addresses found for the location. Both
' methods clear the target's children first and collect the new nodes in a list. They attach the
' list with one AddRange, then expand the target when the TreeAutoExpand setting is true. Along
' the way they write state shared with the rest of the form: saved nodes and tooltips in objCache
' keyed by id plus a fractional offset, per-computer permission masks in g_Permissions, and the
' cached device rows in objCache.RSNetworkDevices.
Imports EvvaLin.Controls
Imports EvvaLinCommon

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds TargetNode's children for location LocationID: Bookmarks, Network and Retired
    ''' Assets first, then one subtree per computer row in query order. The query joins UserSec on
    ''' the current user's id, so a computer appears only when this user has a UserSec row for it.
    ''' Each row also refreshes the computer cache, the ComputerPerm entry and the saved-node entry
    ''' for that computer, so those stores match the most recent fill of its location.
    ''' </summary>
    Public Sub FillLocationNode(TargetNode As TreeNode, LocationID As Integer)
        ' Any exception after the Clear lands in the outer Catch, which logs it. If it happens
        ' before AddRange, the location node is left empty.
        Try
            objFrmMain.Cursor = Cursors.WaitCursor
            ' Nodes are gathered here and attached in one AddRange at the end instead of one at a
            ' time, so until then the cleared TargetNode has no children.
            Dim arrNodes As ArrayList = New ArrayList()
            Dim nodesAdded() As TreeNode

            Dim selectStatement As String
            Dim tnColl2 As TreeNodeCollection = TargetNode.Nodes
            tnColl2.Clear()

            ' Add object nodes
            ' Bookmarks
            Dim tnSpot As TreeNode

            tnSpot = New TreeNode(FormLocalizer.GetString("Global.Bookmarks"))
            arrNodes.Add(tnSpot)
            With tnSpot
                .Tag = NavIn.Bookmarks
                .ImageIndex = NavImage.Toolbox
                .SelectedImageIndex = NavImage.Toolbox
                ' The "HOLDER" child gives the collapsed folder an expand glyph even though none
                ' of its real contents are added here. Network, Retired Assets and each computer's
                ' Monitors folder get the same placeholder.
                .Nodes.Add("HOLDER")
                .Collapse()
            End With

            ' Network
            tnSpot = New TreeNode(FormLocalizer.GetString("Global.Network"))
            arrNodes.Add(tnSpot)
            With tnSpot
                .Tag = NavIn.Network
                .ImageIndex = NavImage.Monitor
                .SelectedImageIndex = NavImage.Monitor
                .Nodes.Add("HOLDER")
                .Collapse()
            End With

            ' Retired Assets
            tnSpot = New TreeNode(FormLocalizer.GetString("Global.RetiredAssets"))
            arrNodes.Add(tnSpot)
            With tnSpot
                .Tag = NavIn.RetiredAssets
                .ImageIndex = NavImage.RetiredComputers
                .SelectedImageIndex = NavImage.RetiredComputers
                .Nodes.Add("HOLDER")
                .Collapse()
            End With

            ' Add computers
            Dim ds As DataSet
            Dim rsComputers As DataRow
            Dim strComputer As String
            Dim intComID As Integer
            Dim strLoginName As String

            selectStatement = ""
            ' The row loop reads a FriendlyName column, so objConfig.ComputerFriendlyName must add
            ' that column, starting with a comma, right after Flags. If FriendlyName is absent,
            ' IsNull throws for every row, and each computer is logged and skipped.
            If objConfig.SlowLink Then
                ' Slow Link
                selectStatement = "select Computers.ComputerID,LocationID,Computers.ClientID,Name,LastContact,Username,Domain,OS,UpTime,BiosName,LocalAddress,RouterAddress,VirusScanner,LastUserName as LastLogin,DefaultRedirector,ServiceVersion,Flags" & objConfig.ComputerFriendlyName & _
                                  ",Usersec.Permission,IdleTime,Computers.TempFiles" & _
                                  " From Computers " & _
                                  " JOIN UserSec ON UserSec.UserID=" & g_Permissions.User.UserID & " AND UserSec.ComputerID=Computers.ComputerID" & _
                                  " Where Computers.LocationID=" & LocationID & "  order by OS LIKE '%server%' DESC,name;"

            Else
                ' The ORDER BY lists rows whose OS contains "server" first, because the LIKE
                ' comparison is true for them and DESC puts true before false. Each group is then
                ' sorted by name, and nodes are added in this order.
                selectStatement = "select Computers.ComputerID,LocationID,Computers.ClientID,Name,LastContact,Username,Domain,OS,UpTime,BiosName,LocalAddress,RouterAddress,VirusScanner,LastUserName as LastLogin,DefaultRedirector,ServiceVersion,Flags" & objConfig.ComputerFriendlyName & _
               ",Usersec.Permission,IdleTime,Computers.TempFiles" & _
                                  " From Computers " & _
                                  " JOIN UserSec ON UserSec.UserID=" & g_Permissions.User.UserID & " AND UserSec.ComputerID=Computers.ComputerID" & _
                                  " Where Computers.LocationID=" & LocationID & "  order by OS LIKE '%server%' DESC,name;"

            End If

            ' Only the first table of the returned DataSet is read.
            ds = objDB.ExecuteDataTable(selectStatement)

            ' A Nothing result or an empty table skips the loop, leaving the location with just
            ' the three fixed folders.
            If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                For Each rsComputers In ds.Tables(0).Rows
                    ' Each row has its own Try, so an exception on one computer is logged and the
                    ' remaining rows are still added.
                    Try
                        ' Change computer name
                        strLoginName = ""
                        ' A friendly name is used only when it has at least two characters, and
                        ' its backslashes are stripped. For example, "A" falls back to Name, while
                        ' "Front\Desk" becomes "FrontDesk".
                        If rsComputers.IsNull("FriendlyName") = False AndAlso rsComputers("FriendlyName").ToString.Length > 1 Then
                            strComputer = rsComputers("FriendlyName").ToString.Replace("\", "")
                        Else
                            strComputer = rsComputers("Name").ToString
                        End If
                        ' Add DC suffix
                        If rsComputers("Domain").ToString.StartsWith("DC:") Then strComputer += "-DC"


                        ' A TempFiles value of -1 marks the computer as uninstalled: it gets " *
                        ' UNINSTALLED" instead of any user part, and later takes the offline
                        ' colour. The text is assembled in this order: display name, then "-DC"
                        ' when Domain starts with "DC:", then the user or uninstalled marker, then
                        ' the id.
                        If rsComputers("TempFiles").ToString = "-1" Then

                            ' See if the computer is uninstalled (should not show any information)
                            strComputer += " * UNINSTALLED"

                        Else

                            ' Add login name if stuffed into name, otherwise do LastLogin.

                            If rsComputers.IsNull("Username") = False AndAlso rsComputers("Username").ToString.IndexOf(":") > -1 Then

                                ' Default User (user)
                                Try
                                    strLoginName = rsComputers("Username").ToString.Split(CType(":", Char()))(0)
                                    strLoginName = strLoginName.Split(CType(",", Char()))(0)
                                    If strLoginName.IndexOf("\"c) > -1 Then
                                        strLoginName = strLoginName.Split(CType("\", Char()))(1)
                                    End If
                                    strLoginName = " - " & strLoginName
                                    strComputer += strLoginName
                                Catch
                                    ' Do nothing
                                End Try

                            ElseIf rsComputers.IsNull("LastLogin") = False AndAlso rsComputers("LastLogin").ToString <> "" Then

                                ' Last Login (user)
                                strLoginName = rsComputers("LastLogin").ToString

                                If strLoginName.IndexOf("\"c) > -1 Then
                                    strLoginName = strLoginName.Split(CType("\", Char()))(1)
                                End If

                                strLoginName = " ~ " & strLoginName
                                strComputer += strLoginName

                            End If

                        End If

                        ' bShowIDs appends the database ComputerID last; for example, "SRV1-DC -
                        ' user1 (15)".
                        If bShowIDs Then
                            strComputer += " (" & rsComputers("ComputerID").ToString() & ")"
                        End If


                        ' Build computer node
                        Dim currentNode As TreeNode = TargetNode
                        ' This call runs before any node is created for the row. A DBNull in
                        ' LastContact, Flags, DefaultRedirector, IdleTime or the id columns makes
                        ' a conversion throw, so that computer gets neither a node nor a
                        ' permission entry, and the row Catch logs the error.
                        SetComputerCacheInfo(CInt(rsComputers("ComputerID")), CInt(rsComputers("ClientID")), CInt(rsComputers("LocationID")), CDate(rsComputers("LastContact")), rsComputers("OS").ToString, CInt(rsComputers("Flags")), rsComputers("Username").ToString, rsComputers("Name").ToString, CInt(rsComputers("DefaultRedirector")), CLng(rsComputers("IdleTime")), rsComputers("ServiceVersion").ToString)
                        intComID = rsComputers("computerID")
                        ' The effective mask is the client-level mask OR-ed with the row's UserSec
                        ' permission; a client mask of 4 and a row value of 2 give 6. The result
                        ' overwrites any earlier entry, so each fill replaces the stored value
                        ' rather than adding to it.
                        Dim myPerm As Long = g_Permissions.ClientPerm(CInt(rsComputers("ClientID")))
                        myPerm = myPerm Or CLng(rsComputers("Permission"))

                        If g_Permissions.ComputerPerm.ContainsKey(intComID) Then
                            g_Permissions.ComputerPerm(intComID) = myPerm
                        Else
                            g_Permissions.ComputerPerm.Add(intComID, myPerm)
                        End If

                        ' TargetNode cannot be Nothing here because its Nodes were already cleared
                        ' above, so this block runs for every row that gets this far.
                        If currentNode IsNot Nothing Then
                            Dim tnNodeProcessing As New TreeNode(strComputer)
                            arrNodes.Add(tnNodeProcessing)
                            currentNode = tnNodeProcessing

                            ' Saved computer nodes are keyed by ComputerID + 0.3, so computer 15
                            ' uses 15.3. An existing entry is pointed at the newly built node, so
                            ' later lookups reach it rather than the node removed by the Clear;
                            ' ids not seen before go through AddNode.
                            If Not objCache.SavedNodes.ContainsKey(CInt(rsComputers("ComputerID")) + 0.3) Then
                                objCache.AddNode(CInt(rsComputers("ComputerID")), clsCache.NodeType.Computers, currentNode)
                            Else
                                objCache.SavedNodes(CInt(rsComputers("ComputerID")) + 0.3) = currentNode
                            End If

                            ' The starting value of 50 is replaced by GetComputerIcon below.
                            Dim intImage As Integer = 50
                            Dim c As Color = Color.Black
                            Dim strTip As String = ""

                            ' The tip receives the raw Name plus the user suffix built for this
                            ' row, not the friendly display text; strLoginName starts empty for
                            ' each row. Optional columns fall back to an empty string when the
                            ' table lacks them.
                            SetComputerTip(rsComputers("ComputerID"), rsComputers("Flags"),
                                rsComputers("Domain").ToString, rsComputers("Name").ToString + strLoginName, IIf(rsComputers.Table.Columns.Contains("OS"), rsComputers("OS").ToString, "").ToString,
                                IIf(rsComputers.Table.Columns.Contains("Biosname"), rsComputers("Biosname").ToString, "").ToString, IIf(rsComputers.Table.Columns.Contains("LocalAddress"), rsComputers("LocalAddress").ToString, "").ToString,
                                IIf(rsComputers.Table.Columns.Contains("RouterAddress"), rsComputers("RouterAddress").ToString, "").ToString, IIf(rsComputers.Table.Columns.Contains("VirusScanner"), rsComputers("VirusScanner").ToString, "").ToString)

                            ' Colour precedence: flag bit 32768 gives DarkRed, otherwise bit 1
                            ' gives Orange, otherwise membership in ProbePCs gives DarkBlue. Flags
                            ' 32769 has both bits and ends up DarkRed. The late/uninstalled check
                            ' below overrides all of these.
                            If Not rsComputers.IsNull("Flags") AndAlso (CInt(rsComputers("Flags")) And 32768) = 32768 Then
                                c = Color.DarkRed
                            ElseIf Not rsComputers.IsNull("Flags") AndAlso (CInt(rsComputers("Flags")) And 1) = 1 Then
                                c = Color.Orange
                            ElseIf objCache.ProbePCs.Contains(CInt(rsComputers("ComputerID"))) Then
                                c = Color.DarkBlue
                            End If

                            If objCache.LatePCs.Contains(CInt(rsComputers("ComputerID"))) OrElse rsComputers("TempFiles").ToString = "-1" Then
                                ' The offline colour is stored in config as an ARGB integer. It
                                ' applies to computers in LatePCs and to uninstalled ones,
                                ' whatever their flags.
                                c = Color.FromArgb(CInt(objConfig.Colors("NavOffline")))
                            End If

                            intImage = objCache.GetComputerIcon(CInt(rsComputers("ComputerID")), Nothing)

                            With currentNode
                                ' The computer node and each of its direct child folders carry the
                                ' ComputerID as Tag. Dataview leaves carry a Nav value, and the
                                ' dataview grouping folders carry Nothing.
                                .Tag = intComID
                                .ForeColor = c
                                .ImageIndex = intImage
                                .SelectedImageIndex = intImage
                            End With
                            With currentNode.Nodes.Add(FormLocalizer.GetString("Global.Alerts"))
                                .Tag = intComID
                                .ImageIndex = NavImage.Ticket
                                .SelectedImageIndex = NavImage.Ticket
                            End With

                            ' Add History folder
                            With currentNode
                                ' History and Scheduled Scripts are added only when the user holds
                                ' that permission for this computer; Alerts and Monitors are added
                                ' unconditionally.
                                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.History, intComID) Then
                                    With .Nodes.Add(FormLocalizer.GetString("Global.History"))
                                        .Tag = intComID
                                        .ImageIndex = NavImage.History
                                        .SelectedImageIndex = NavImage.History
                                    End With
                                End If

                                ' Add Scheduled Scripts folder
                                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.ScheduledScripts, intComID) Then
                                    With .Nodes.Add(FormLocalizer.GetString("Global.ScheduledScripts"))
                                        .Tag = intComID
                                        .ImageIndex = NavImage.Rate
                                        .SelectedImageIndex = NavImage.Rate
                                    End With
                                End If

                                ' Add Monitors / Checks
                                With .Nodes.Add(FormLocalizer.GetString("Global.Monitors"))
                                    .Tag = intComID
                                    .ImageIndex = NavImage.Log
                                    .SelectedImageIndex = NavImage.Log
                                    .Nodes.Add("HOLDER")
                                End With

                                ' Add dataview listing
                                Dim tnSpot2 As TreeNode, tnPoint As TreeNode = New TreeNode(FormLocalizer.GetString("Global.Dataviews"), NavImage.Dataview, NavImage.Dataview)
                                ' Dataviews is created after the other folders but inserted at
                                ' index 0, so it becomes the first child of the computer node.
                                .Nodes.Insert(0, tnPoint)

                                With tnPoint.Nodes.Add(FormLocalizer.GetString("Global.Tickets"))
                                    ' Tickets is only a grouping folder with a Nothing Tag; each
                                    ' of its five children carries the Nav value for one alert
                                    ' state.
                                    .Tag = Nothing
                                    tnSpot2 = New TreeNode(FormLocalizer.GetString("Global.New"), NavImage.dataviewNew, NavImage.dataviewNew)
                                    tnSpot2.Tag = Nav.NewAlerts
                                    .Nodes.Add(tnSpot2)
                                    tnSpot2 = New TreeNode(FormLocalizer.GetString("Global.Open"), NavImage.dataviewLog, NavImage.dataviewLog)
                                    tnSpot2.Tag = Nav.OpenAlerts
                                    .Nodes.Add(tnSpot2)
                                    tnSpot2 = New TreeNode(FormLocalizer.GetString("Global.Stalled"), NavImage.dataviewNew, NavImage.dataviewNew)
                                    tnSpot2.Tag = Nav.StalledAlerts
                                    .Nodes.Add(tnSpot2)
                                    tnSpot2 = New TreeNode(FormLocalizer.GetString("Global.Finished"), NavImage.dataviewLog, NavImage.dataviewLog)
                                    tnSpot2.Tag = Nav.FinishedAlerts
                                    .Nodes.Add(tnSpot2)
                                    tnSpot2 = New TreeNode(FormLocalizer.GetString("Global.All"), NavImage.dataviewNew, NavImage.dataviewNew)
                                    tnSpot2.Tag = Nav.AllAlerts
                                    .Nodes.Add(tnSpot2)
                                    .ImageIndex = NavImage.dataviewFolder
                                    .SelectedImageIndex = NavImage.dataviewFolder
                                End With
                                ' Dataview-ProcessList
                                With tnPoint.Nodes.Add(FormLocalizer.GetString("Processes"))
                                    .Tag = Nav.ComputerProcesses
                                    .ImageIndex = NavImage.dataviewNew
                                    .SelectedImageIndex = NavImage.dataviewNew
                                End With
                                ' Dataview-ServiceList
                                With tnPoint.Nodes.Add(FormLocalizer.GetString("Services"))
                                    .Tag = Nav.ComputerServices
                                    .ImageIndex = NavImage.dataviewLog
                                    .SelectedImageIndex = NavImage.dataviewLog
                                End With

                                With tnPoint.Nodes.Add(FormLocalizer.GetString("Software"))
                                    .Tag = Nav.ComputerSoftware
                                    .ImageIndex = NavImage.dataviewNew
                                    .SelectedImageIndex = NavImage.dataviewNew
                                End With

                                With tnPoint.Nodes.Add(FormLocalizer.GetString("Hotfixes"))
                                    .Tag = Nav.ComputerHotfixes
                                    .ImageIndex = NavImage.dataviewLog
                                    .SelectedImageIndex = NavImage.dataviewLog
                                End With
                                ' Dataview-EventLogs
                                With tnPoint.Nodes.Add(FormLocalizer.GetString("EventLogs"))
                                    ' EventLogs is a grouping folder like Tickets: five log views,
                                    ' each tagged with its own Nav value.
                                    .Tag = Nothing
                                    tnSpot2 = New TreeNode(FormLocalizer.GetString("ApplicationLog"), NavImage.dataviewLog, NavImage.dataviewLog)
                                    tnSpot2.Tag = Nav.ComputerApplicationEventLog
                                    .Nodes.Add(tnSpot2)
                                    tnSpot2 = New TreeNode(FormLocalizer.GetString("SystemLog"), NavImage.dataviewNew, NavImage.dataviewNew)
                                    tnSpot2.Tag = Nav.ComputerSystemEventLog
                                    .Nodes.Add(tnSpot2)
                                    tnSpot2 = New TreeNode(FormLocalizer.GetString("SecurityLog"), NavImage.dataviewLog, NavImage.dataviewLog)
                                    tnSpot2.Tag = Nav.ComputerSecurityEventLog
                                    .Nodes.Add(tnSpot2)
                                    tnSpot2 = New TreeNode(FormLocalizer.GetString("Syslog"), NavImage.dataviewNew, NavImage.dataviewNew)
                                    tnSpot2.Tag = Nav.ComputerSyslog
                                    .Nodes.Add(tnSpot2)
                                    tnSpot2 = New TreeNode(FormLocalizer.GetString("WindowsUpdateLog"), NavImage.dataviewLog, NavImage.dataviewLog)
                                    tnSpot2.Tag = Nav.ComputerWindowsUpdateLog
                                    .Nodes.Add(tnSpot2)
                                    .ImageIndex = NavImage.dataviewFolder
                                    .SelectedImageIndex = NavImage.dataviewFolder
                                End With
                                With tnPoint.Nodes.Add(FormLocalizer.GetString("HardDisks"))
                                    .Tag = Nav.HardDisks
                                    .ImageIndex = NavImage.dataviewLog
                                    .SelectedImageIndex = NavImage.dataviewLog
                                End With
                                With tnPoint.Nodes.Add(FormLocalizer.GetString("Printers"))
                                    .Tag = Nav.ComputerPrinters
                                    .ImageIndex = NavImage.dataviewNew
                                    .SelectedImageIndex = NavImage.dataviewNew
                                End With
                                With tnPoint.Nodes.Add(FormLocalizer.GetString("StartupItems"))
                                    .Tag = Nav.StartupItems
                                    .ImageIndex = NavImage.dataviewLog
                                    .SelectedImageIndex = NavImage.dataviewLog
                                End With
                                With tnPoint.Nodes.Add(FormLocalizer.GetString("HardwareChanges"))
                                    .Tag = Nav.HardwareChanges
                                    .ImageIndex = NavImage.dataviewNew
                                    .SelectedImageIndex = NavImage.dataviewNew
                                End With
                                With tnPoint.Nodes.Add(FormLocalizer.GetString("ScheduledTasks"))
                                    .Tag = Nav.ComputerTasks
                                    .ImageIndex = NavImage.dataviewLog
                                    .SelectedImageIndex = NavImage.dataviewLog
                                End With

                                ' Dataview-Monitor
                                With tnPoint.Nodes.Add(FormLocalizer.GetString("Global.Monitors"))
                                    .Tag = Nav.ComputerMonitors
                                    .ImageIndex = NavImage.dataviewNew
                                    .SelectedImageIndex = NavImage.dataviewNew
                                End With

                                ' Dataview - Scripts
                                With tnPoint.Nodes.Add(FormLocalizer.GetString("Global.Scripts"))
                                    .Tag = Nothing
                                    tnSpot2 = New TreeNode(FormLocalizer.GetString("Running"), NavImage.dataviewNew, NavImage.dataviewNew)
                                    tnSpot2.Tag = Nav.ComputerScriptsRunning
                                    .Nodes.Add(tnSpot2)
                                    tnSpot2 = New TreeNode(FormLocalizer.GetString("Queued"), NavImage.dataviewLog, NavImage.dataviewLog)
                                    tnSpot2.Tag = Nav.ComputerScriptsQueue
                                    .Nodes.Add(tnSpot2)
                                    tnSpot2 = New TreeNode(FormLocalizer.GetString("Logs"), NavImage.dataviewNew, NavImage.dataviewNew)
                                    tnSpot2.Tag = Nav.ComputerScriptLogs
                                    .Nodes.Add(tnSpot2)
                                    tnSpot2 = New TreeNode(FormLocalizer.GetString("Scheduled"), NavImage.dataviewNew, NavImage.dataviewNew)
                                    tnSpot2.Tag = Nav.ComputerScriptsScheduled
                                    .Nodes.Add(tnSpot2)
                                    .ImageIndex = NavImage.dataviewFolder
                                    .SelectedImageIndex = NavImage.dataviewFolder
                                End With

                                ' Dataview-Commands
                                With tnPoint.Nodes.Add(FormLocalizer.GetString("Commands"))
                                    .Tag = Nav.ComputerCommands
                                    .ImageIndex = NavImage.dataviewNew
                                    .SelectedImageIndex = NavImage.dataviewNew
                                End With

                            End With
                        End If

                    Catch Ex As Exception
                        ' Only the exception message is logged, without the computer id, and the
                        ' loop continues with the next row.
                        LogEvent(String.Format("Error Loading Location tree node. Ex: {0}", Ex.Message))
                    End Try
                Next
            End If

            Try
                ' This has its own Try because ds is Nothing when the query returned nothing; the
                ' failed Dispose is ignored, and the nodes are still attached.
                ds.Dispose()
            Catch
            End Try
            ' Add the new items to the tree
            ReDim nodesAdded(arrNodes.Count - 1)
            ' arrNodes holds at least the three fixed folders, so the array sized Count - 1 has at
            ' least three slots. AddRange attaches them in list order: Bookmarks, Network, Retired
            ' Assets, then the computers.
            arrNodes.CopyTo(nodesAdded, 0)
            TargetNode.Nodes.AddRange(nodesAdded)

            ' TreeAutoExpand is read as a string that defaults to "False" and is converted with
            ' CBool. A value CBool cannot convert throws into the outer Catch after the nodes are
            ' already attached.
            If CBool(objConfig.Prop("TreeAutoExpand", "False")) Then TargetNode.Expand()
        Catch Ex As Exception
            LogEvent(String.Format("Error Loading Location tree node. Ex: {0}", Ex.Message))
        End Try

        ' This is outside the Try, so the cursor is restored after both success and failure.
        objFrmMain.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Rebuilds TargetNode's children from the network devices and found devices of LocationID. It
    ''' does so only when the user may view network devices for the location's client or has the
    ''' system NetworkDiscovery permission. It also merges the fetched device rows into
    ''' objCache.RSNetworkDevices and refreshes device tooltips in objCache.TreeTips. Exceptions
    ''' outside the per-row handlers are swallowed without logging.
    ''' </summary>
    Public Sub FillNetworkDevices(TargetNode As TreeNode, LocationID As Integer)

        Try
            objFrmMain.Cursor = Cursors.WaitCursor
            ' The clear happens before the permission check, so a user without access sees an
            ' empty folder rather than devices left from an earlier fill.
            TargetNode.Nodes.Clear()
            If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.ViewNetworkDevices, CInt(objCache.LocationClientID(LocationID))) OrElse g_Permissions.SystemAccess(PermissionsManager.UserPermissions.NetworkDiscovery) Then

                Dim arrNodes As ArrayList = New ArrayList()
                Dim nodesAdded() As TreeNode

                'Load all network devices with a matching LocationId
                Dim ds As DataSet

                ' NOW() as CacheTime stamps each row with the database time of this fetch, and
                ' that column travels into the cached table. Devices are listed by device type
                ' descending, then by name.
                Dim selectStatement As String =
                    "SELECT `deviceid`, `locationId`, `Name`, `IPAddress`, `deviceType`, `description`, `netbios`, `mac`, `uptime`, `lastcontact`, `status`, `internalflags`,NOW() as 'CacheTime' " & Environment.NewLine &
                    "FROM networkdevices" & Environment.NewLine &
                    "WHERE LocationID = " & LocationID & Environment.NewLine &
                    "ORDER  BY devicetype DESC, name ASC "
                ds = objDB.ExecuteDataTable(selectStatement)

                If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                    ' The cache starts as one empty table; on first use, Load gives it the
                    ' reader's columns.
                    If objCache.RSNetworkDevices Is Nothing Then
                        objCache.RSNetworkDevices = New DataSet()
                        objCache.RSNetworkDevices.Tables.Add()
                    End If

                    ' Add to cache.
                    objCache.RSNetworkDevices.Tables(0).BeginLoadData()
                    ' BeginLoadData and EndLoadData suspend notifications, index maintenance and
                    ' constraints during the load. With OverwriteChanges, incoming rows replace
                    ' cached rows that have the same primary key when the table has one; otherwise
                    ' they are appended.
                    objCache.RSNetworkDevices.Tables(0).Load(New DataTableReader(ds.Tables(0)), LoadOption.OverwriteChanges)
                    objCache.RSNetworkDevices.Tables(0).EndLoadData()

                    Dim tnNodeProcessing As TreeNode
                    Dim tip As String
                    For Each rsDevices As DataRow In ds.Tables(0).Rows
                        Try
                            tnNodeProcessing = Nothing
                            If bShowIDs Then
                                tnNodeProcessing = New TreeNode((rsDevices("Name").ToString().Trim() + " (" & rsDevices("IpAddress").ToString()) & ") (" & rsDevices("DeviceID").ToString() & ")")
                            Else
                                tnNodeProcessing = New TreeNode((rsDevices("Name").ToString().Trim() + " (" & rsDevices("IpAddress").ToString()) & ")")
                            End If
                            With tnNodeProcessing
                                .Tag = rsDevices("DeviceID")
                                .ForeColor = Color.Black
                            End With

                            ' Null columns become 0, so a device with no type, flags or status is
                            ' treated as type 0 and offline.
                            Dim deviceId As Integer = If(rsDevices("DeviceID") Is DBNull.Value, 0, CInt(rsDevices("DeviceID")))
                            Dim deviceType As Integer = If(rsDevices("DeviceType") Is DBNull.Value, 0, CInt(rsDevices("DeviceType")))
                            Dim internalFlags As Integer = If(rsDevices("InternalFlags") Is DBNull.Value, 0, CInt(rsDevices("InternalFlags")))
                            ' Status becomes False when it is null or 0 and True for any other
                            ' value, so a status of 2 counts as online.
                            Dim status As Boolean = If(rsDevices("Status") Is DBNull.Value, 0, If(CInt(rsDevices("Status")) = 0, 0, 1))

                            ' The icon comes from the shared clsCache method rather than the
                            ' objCache instance, and the same index is used when the node is
                            ' selected.
                            tnNodeProcessing.ImageIndex = clsCache.GetIconBasedOnStatus(deviceId, deviceType, internalFlags, status)
                            tnNodeProcessing.SelectedImageIndex = tnNodeProcessing.ImageIndex
                            ' Type 7 devices are drawn blue and get no tooltip. An offline type 7
                            ' device still turns gray below, because the offline check runs last.
                            If deviceType = 7 Then
                                tnNodeProcessing.ForeColor = Color.Blue
                            End If

                            If Not (deviceType = 7) Then
                                tip = " " & rsDevices("Name").ToString() & vbCrLf
                                ' Description is included only when it is longer than two
                                ' characters.
                                If Not rsDevices.IsNull("Description") AndAlso rsDevices("Description").ToString().Length > 2 Then
                                    tip &= " " & rsDevices("Description").ToString() & vbCrLf
                                End If
                                If Not rsDevices.IsNull("Uptime") Then
                                    ' Uptime is in minutes: 1500 becomes a TimeSpan of 1 day 1
                                    ' hour, shown as " Uptime: 1 days 1:0:0". Parts are not
                                    ' zero-padded, and the day part appears only when at least one
                                    ' whole day has passed.
                                    Dim t As New TimeSpan(CLng(rsDevices("Uptime")) * TimeSpan.TicksPerMinute)
                                    tip &= " Uptime: " & CStr(IIf(t.Days > 0, CStr(t.Days) & " days ", "")) & CStr(t.Hours) & ":" & CStr(t.Minutes) & ":" & CStr(t.Seconds) & vbCrLf
                                End If
                                If Not rsDevices.IsNull("MAC") Then tip &= " MAC: " & rsDevices("MAC").ToString() & vbCrLf
                                If Not rsDevices.IsNull("IPAddress") Then tip &= " IPAddress: " & rsDevices("IPAddress").ToString() & vbCrLf
                                If Not rsDevices.IsNull("NETBIOS") Then tip &= " NETBIOS : " & rsDevices("NETBIOS").ToString() & vbCrLf

                                ' Device tips use key DeviceID + 0.2 and found-device tips use Id
                                ' + 0.21, so device 15 and found device 15 get separate entries,
                                ' 15.2 and 15.21, in the same TreeTips dictionary. A null DeviceID
                                ' makes CInt throw here, and that device is silently skipped
                                ' before it reaches the list.
                                If objCache.TreeTips.ContainsKey(CInt(rsDevices("DeviceID")) + 0.2) Then
                                    objCache.TreeTips(CInt(rsDevices("DeviceID")) + 0.2) = tip
                                Else
                                    objCache.TreeTips.Add(CInt(rsDevices("DeviceID")) + 0.2, tip)
                                End If
                            End If

                            ' Offline color
                            If Not status Then tnNodeProcessing.ForeColor = Color.Gray

                            ' A null Status counts as offline above, and the device is still
                            ' added to both the list and the node cache.
                            arrNodes.Add(tnNodeProcessing)
                            ' AddNode receives the raw DeviceID value, not the converted deviceId.
                            objCache.AddNode(rsDevices("DeviceID"), clsCache.NodeType.NetDevice, tnNodeProcessing)
                        Catch
                        End Try
                    Next


                End If

                ' Add any found devices
                Dim tnRoot As New TreeNode("Unknown Devices")
                ' Found devices come from a separate table and sit under a root with a literal,
                ' non-localised caption. The root goes into arrNodes only when there is at least
                ' one row, after all device nodes, even if the device query returned nothing.
                ds = objDB.ExecuteDataTable("SELECT Id, LocationId, IpAddress, LastUpdate FROM founddevice WHERE LocationId = " & LocationID)
                If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                    tnRoot.Tag = String.Empty
                    arrNodes.Add(tnRoot)
                    ' One bad row is logged and skipped, and the remaining devices are still
                    ' listed.
                    For Each rsDevices As DataRow In ds.Tables(0).Rows
                      Try
                        Dim tnNode = New TreeNode(rsDevices("IpAddress").ToString())
                        With tnNode
                            .Tag = rsDevices("IpAddress").ToString() & "|" & rsDevices("LocationId").ToString() & "|" & CDate(rsDevices("LastUpdate")).ToString("yyyy-MM-dd HH:mm:ss")
                            .ImageIndex = NavImage.NetworkUnknown
                            .SelectedImageIndex = .ImageIndex
                        End With

                        tnRoot.Nodes.Add(tnNode)

                        ' The tooltip re-parses LastUpdate from its string form and shows it in
                        ' the current culture's default format, unlike the fixed format used in
                        ' the Tag.
                        Dim tip As String = "Last Contact: " & DateTime.Parse(rsDevices("LastUpdate").ToString()).ToString()

                        If objCache.TreeTips.ContainsKey(CInt(rsDevices("Id")) + 0.21) Then
                            objCache.TreeTips(CInt(rsDevices("Id")) + 0.21) = tip
                        Else
                            objCache.TreeTips.Add(CInt(rsDevices("Id")) + 0.21, tip)
                        End If
                      Catch Ex As Exception
                        LogEvent(String.Format("Error Loading found device node. Ex: {0}", Ex.Message))
                      End Try
                    Next
                End If

                Try
                    ' The Try stops a Nothing result from the found-device query from preventing
                    ' the nodes being attached.
                    ds.Dispose()
                Catch
                End Try

                ' Add the new items to the tree
                ReDim nodesAdded(arrNodes.Count - 1)
                ' When there are neither devices nor found devices, arrNodes is empty, the array
                ' has length zero and AddRange adds nothing.
                arrNodes.CopyTo(nodesAdded, 0)
                TargetNode.Nodes.AddRange(nodesAdded)

                ' Uses the same TreeAutoExpand rule as the location fill.
                If CBool(objConfig.Prop("TreeAutoExpand", "False")) Then TargetNode.Expand()
            End If
        Catch Ex As Exception
        End Try

        ' This runs after the silent Catch, so the cursor is restored on both the success and
        ' failure paths.
        objFrmMain.Cursor = Cursors.Default
    End Sub

End Class
