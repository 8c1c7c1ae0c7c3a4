' Refreshes the computer entries in the main tree for every expanded node two levels under the
' tree's sixth root node, using one database query restricted to the current user's permitted
' computers. Each returned row either updates a computer node already held in objCache.SavedNodes
' (text, colour, icon) or, if none is cached, builds a new computer node with its fixed child
' branches under the cached location node. Both paths refresh the shared computer cache through
' SetComputerCacheInfo and rebuild the hover text through SetComputerTip, which writes it into
' objCache.TreeTips. The new-node path must store the computer's permission in
' g_Permissions.ComputerPerm before it checks ComputerAccess for the History and Scripting
' branches.
Imports System.ComponentModel
Imports System.Text
Imports EvvaLinCommon

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region " Threading "
    ''' <summary>
    ''' Collects the Tag of each expanded node, queries their computers and reconciles the tree row
    ''' by row. A failing row is logged and skipped, so one bad record does not stop the others.
    ''' Exceptions outside the row loop are logged as a main tree error.
    ''' </summary>
    Friend Sub UpdateClientNodes(ByRef objdb As db)
        Try
            Dim sClients As String = ""
            Dim sSQL As String = ""
            Dim ds As DataSet
            Dim nodeName As String
            ' Seeding the list with "0," keeps the IN clause valid; e.g. expanded nodes tagged 12
            ' and 15 give "0,12,15," which becomes "0,12,15" after trimming commas.
            sClients = "0,"
            ' Walks the sixth root node's children and then their children; only expanded
            ' grandchildren contribute, so collapsed branches are left as they are.
            For Each PartnerNode As TreeNode In treeMain.Nodes(5).Nodes
                For Each ClientNode As TreeNode In PartnerNode.Nodes
                    If ClientNode.IsExpanded Then sClients += ClientNode.Tag.ToString() & ","
                Next
            Next
            ' Still being the seed means nothing was expanded, so the method returns without
            ' querying.
            If sClients = "0," Then Exit Sub

            sSQL = "select Computers.ComputerID,LastContact,Flags" & objConfig.ComputerFriendlyName & ",Username,Name,Uptime,Domain,LastUserName as LastLogin,OS From Computers JOIN UserSec ON UserSec.UserID=" & g_Permissions.User.UserID & " AND UserSec.ComputerID=Computers.ComputerID"
            ' The tag values gathered above are matched against Computers.LocationID. The join on
            ' UserSec limits rows to computers the current user has an entry for and supplies the
            ' Permission column used below. The text from objConfig.ComputerFriendlyName is
            ' appended directly after Flags, and the FriendlyName column read later can only come
            ' from it.
            sSQL = "select Computers.ComputerID,LocationID,Computers.ClientID,Name,LastContact,Username,Domain,OS,UpTime,LastUserName as LastLogin,DefaultRedirector,ServiceVersion,Flags" & objConfig.ComputerFriendlyName & ",Usersec.Permission,IdleTime From Computers JOIN UserSec ON UserSec.UserID=" & g_Permissions.User.UserID & " AND UserSec.ComputerID=Computers.ComputerID AND Computers.LocationID in (" & sClients.Trim(","c) & ")"

            ds = objdb.ExecuteDataTable(sSQL)
            If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                For Each dr As DataRow In ds.Tables(0).Rows
                    Try
                        Dim n As TreeNode = Nothing
                        nodeName = ""
                        ' Computer nodes are keyed by ComputerID + 0.3 in SavedNodes, while
                        ' location nodes use LocationID + 0.2 in the same collection. A hit means
                        ' the node already exists and only needs updating.
                        If objCache.SavedNodes.ContainsKey(CInt(dr.Item("ComputerID")) + 0.3) Then
                            n = objCache.GetNode(CInt(dr.Item("ComputerID")), clsCache.NodeType.Computers)
                        End If

                        If Not n Is Nothing Then
                            Dim LastUser As String = ""
                            ' A friendly name of one character or less is ignored in favour of the
                            ' machine name; backslashes are removed from the friendly name before
                            ' use.
                            If Not dr.IsNull("FriendlyName") AndAlso dr.Item("FriendlyName").ToString.Length > 1 Then
                                nodeName += dr.Item("FriendlyName").ToString.Replace("\", "")
                            Else
                                nodeName += dr.Item("Name").ToString
                            End If
                            ' A domain value beginning with "DC:" marks the label with a "-DC"
                            ' suffix.
                            If dr.Item("Domain").ToString.StartsWith("DC:") Then
                                nodeName += "-DC"
                            End If
                            ' Only a Username containing ':' is parsed. For "CORP\alice,x:rest"
                            ' the part before ':' is "CORP\alice,x", its first comma field is
                            ' "CORP\alice", and the text after the backslash gives " - alice". A
                            ' parse failure is swallowed and the name stays without a user.
                            If Not dr.IsNull("Username") AndAlso dr.Item("Username").ToString.IndexOf(":") > -1 Then
                                Try
                                    LastUser = (dr.Item("Username").ToString.Split(":"c)(0)).Split(","c)(0)
                                    If LastUser.IndexOf("\"c) > -1 Then LastUser = LastUser.Split("\"c)(1)
                                    LastUser = " - " + LastUser
                                    nodeName += LastUser
                                Catch

                                End Try
                            ElseIf Not dr.IsNull("LastLogin") AndAlso dr.Item("LastLogin").ToString <> "" Then
                                LastUser = dr.Item("LastLogin").ToString
                                If LastUser.IndexOf("\"c) > -1 Then LastUser = LastUser.Split("\"c)(1)
                                LastUser = " ~ " + LastUser
                                nodeName += LastUser
                            End If

                            ' With bShowIDs set, the ComputerID is appended in parentheses, e.g.
                            ' "PC01 - alice (42)".
                            If bShowIDs = True Then
                                nodeName += " (" & dr.Item("ComputerID").ToString & ")"
                            End If
                            ' Comparing before assigning leaves an unchanged node untouched, so a
                            ' refresh with no differences writes nothing to the label.
                            If n.Text <> nodeName Then n.Text = nodeName

                            Dim ImageIndex As Integer = 50
                            Dim nodeColor As Color = Color.Black
                            ' The CInt, CDate and CLng conversions throw on a DBNull value; the
                            ' row's Try then logs the error and the node keeps its previous colour
                            ' and icon.
                            SetComputerCacheInfo(CInt(dr.Item("ComputerID")), CInt(dr.Item("ClientID")), CInt(dr.Item("LocationID")), CDate(dr.Item("LastContact")), dr.Item("OS").ToString, CInt(dr.Item("Flags")), dr.Item("Username").ToString, dr.Item("Name").ToString, CInt(dr.Item("DefaultRedirector")), CLng(dr.Item("IdleTime")), dr.Item("ServiceVersion").ToString)

                            ' Colour precedence: bit 32768 wins over bit 1, which wins over probe
                            ' membership. For example Flags = 32769 gives DarkRed and Flags = 1
                            ' gives Orange.
                            If Not dr.IsNull("Flags") AndAlso (CInt(dr.Item("Flags")) And 32768) = 32768 Then
                                nodeColor = Color.DarkRed
                            ElseIf Not dr.IsNull("Flags") AndAlso (CInt(dr.Item("Flags")) And 1) = 1 Then
                                nodeColor = Color.Orange
                            ElseIf objCache.ProbePCs.Contains(CInt(dr.Item("ComputerID"))) Then
                                nodeColor = Color.DarkBlue
                            End If

                            ' Membership in LatePCs overrides any earlier colour. This path takes
                            ' the colour from the configured "NavOffline" value, whereas the
                            ' new-node path uses Gray.
                            If objCache.LatePCs.Contains(CInt(dr.Item("ComputerID"))) Then
                                nodeColor = Color.FromArgb(CInt(objConfig.Colors.Item("NavOffline")))
                            End If

                            ' The tip receives the machine name plus the same user suffix built
                            ' for the label. The BIOS, address and scanner arguments are empty
                            ' here, so those lines are left out of the tip.
                            SetComputerTip(CInt(dr.Item("ComputerID")), CInt(dr.Item("Flags")), dr.Item("Domain").ToString, dr.Item("Name").ToString + LastUser, IIf(dr.Table.Columns.Contains("OS"), dr.Item("OS").ToString, "").ToString, "", "", "", "")
                            ImageIndex = objCache.GetComputerIcon(CInt(dr.Item("ComputerID")), Nothing)

                            ' Each property is compared before it is set, so only values that
                            ' really changed are written back to the node.
                            With n
                                If .ForeColor <> nodeColor Then .ForeColor = nodeColor
                                If .ImageIndex <> ImageIndex Then .ImageIndex = ImageIndex
                                If .SelectedImageIndex <> ImageIndex Then .SelectedImageIndex = ImageIndex
                            End With

                        Else
                            ' Builds the label exactly as the update path does, so new and
                            ' existing nodes follow the same naming rules.
                            Dim LastUser As String = ""
                            If Not dr.IsNull("FriendlyName") AndAlso dr.Item("FriendlyName").ToString.Length > 1 Then
                                nodeName += dr.Item("FriendlyName").ToString.Replace("\", "")
                            Else
                                nodeName += dr.Item("Name").ToString
                            End If
                            If dr.Item("Domain").ToString.StartsWith("DC:") Then
                                nodeName += "-DC"
                            End If
                            If Not dr.IsNull("Username") AndAlso dr.Item("Username").ToString.IndexOf(":") > -1 Then
                                Try
                                    LastUser = (dr.Item("Username").ToString.Split(":"c)(0)).Split(","c)(0)
                                    If LastUser.IndexOf("\"c) > -1 Then LastUser = LastUser.Split("\"c)(1)
                                    LastUser = " - " + LastUser
                                    nodeName += LastUser
                                Catch

                                End Try
                            ElseIf Not dr.IsNull("LastLogin") AndAlso dr.Item("LastLogin").ToString <> "" Then
                                LastUser = dr.Item("LastLogin").ToString
                                If LastUser.IndexOf("\"c) > -1 Then LastUser = LastUser.Split("\"c)(1)
                                LastUser = " ~ " + LastUser
                                nodeName += LastUser
                            End If

                            If bShowIDs = True Then
                                nodeName += " (" & dr.Item("ComputerID").ToString & ")"
                            End If


                            ' In this branch n is always Nothing, so the check always passes. The
                            ' parent is the location node cached under LocationID + 0.2.
                            If n Is Nothing Then
                                If objCache.SavedNodes.ContainsKey(CInt(dr.Item("locationID")) + 0.2) Then
                                    n = DirectCast(objCache.SavedNodes(CInt(dr.Item("locationID")) + 0.2), TreeNode)
                                Else

                                    n = Nothing
                                End If

                                SetComputerCacheInfo(CInt(dr.Item("ComputerID")), CInt(dr.Item("ClientID")), CInt(dr.Item("LocationID")), CDate(dr.Item("LastContact")), dr.Item("OS").ToString, CInt(dr.Item("Flags")), dr.Item("Username").ToString, dr.Item("Name").ToString, CInt(dr.Item("DefaultRedirector")), CLng(dr.Item("IdleTime")), dr.Item("ServiceVersion").ToString)

                                SetComputerTip(CInt(dr.Item("ComputerID")), CInt(dr.Item("Flags")), dr.Item("Domain").ToString, dr.Item("Name").ToString + LastUser, IIf(dr.Table.Columns.Contains("OS"), dr.Item("OS").ToString, "").ToString, "", "", "", "")

                                Dim CID As Integer = CInt(dr.Item("computerID"))
                                ' The effective permission is the client-level value ORed with the
                                ' row's per-computer Permission, e.g. 4 Or 1 = 5. It is written
                                ' into ComputerPerm, replacing any older entry, so that the
                                ' ComputerAccess checks further down see the current value.
                                Dim ComputerPriv As Long = CLng(g_Permissions.ClientPerm(CInt(dr.Item("ClientID"))))
                                ComputerPriv = ComputerPriv Or CLng(dr.Item("Permission"))

                                If g_Permissions.ComputerPerm.ContainsKey(CID) Then
                                    g_Permissions.ComputerPerm(CID) = ComputerPriv
                                Else
                                    g_Permissions.ComputerPerm.Add(CID, ComputerPriv)
                                End If

                                ' AndAlso binds tighter than OrElse. The middle test therefore
                                ' reads as UpTime < 0, or (LastContact present and at least 10
                                ' minutes old). The first test catches contacts at least 4 days
                                ' old. Every branch adds a child labelled nodeName to the location
                                ' node and moves n to that child.
                                If Not dr.IsNull("LastContact") AndAlso DateDiff(DateInterval.Day, CDate(dr.Item("LastContact")), LTNow(True)) >= 4 Then
                                    n = n.Nodes.Add(nodeName)
                                ElseIf CInt(dr.Item("UpTime")) < 0 OrElse Not dr.IsNull("LastContact") AndAlso DateDiff(DateInterval.Minute, CDate(dr.Item("LastContact")), LTNow(True)) >= 10 Then
                                    n = n.Nodes.Add(nodeName)
                                Else
                                    Dim n2 As New TreeNode(nodeName)
                                    n.Nodes.Add(n2)
                                    n = n2
                                End If

                                ' Registering the node under ComputerID + 0.3 lets the next
                                ' refresh find it at the SavedNodes lookup and take the update
                                ' path instead of building it again.
                                If Not objCache.SavedNodes.ContainsKey(CInt(dr.Item("ComputerID")) + 0.3) Then
                                    objCache.AddNode(CInt(dr.Item("ComputerID")), clsCache.NodeType.Computers, n)
                                Else
                                    objCache.SavedNodes(CInt(dr.Item("ComputerID")) + 0.3) = n
                                End If

                                Dim ImageIndex As Integer = 50
                                Dim nodeColor As Color = Color.Black

                                ' Same colour precedence as the update path; only the late colour
                                ' differs.
                                Dim Tips As String = ""
                                If Not dr.IsNull("Flags") AndAlso (CInt(dr.Item("Flags")) And 32768) = 32768 Then
                                    nodeColor = Color.DarkRed
                                ElseIf Not dr.IsNull("Flags") AndAlso (CInt(dr.Item("Flags")) And 1) = 1 Then
                                    nodeColor = Color.Orange
                                ElseIf objCache.ProbePCs.Contains(CInt(dr.Item("ComputerID"))) Then
                                    nodeColor = Color.DarkBlue
                                End If

                                If objCache.LatePCs.Contains(CInt(dr.Item("ComputerID"))) Then
                                    nodeColor = Color.Gray
                                End If

                                ImageIndex = objCache.GetComputerIcon(CInt(dr.Item("ComputerID")), Nothing)

                                ' The computer node and its direct Alerts, History, Scripts and
                                ' Monitors children carry the ComputerID in Tag.
                                With n
                                    .Tag = CID
                                    .ForeColor = nodeColor
                                    .ImageIndex = ImageIndex
                                    .SelectedImageIndex = ImageIndex
                                End With

                                ' Alerts and Monitors are always added. History and Scheduled
                                ' Scripts appear only when ComputerAccess grants the matching
                                ' permission for this computer.
                                Dim Child As TreeNode = n.Nodes.Add(FormLocalizer.GetString("Global.Alerts"))
                                With Child
                                    .Tag = CID
                                    .ImageIndex = 26
                                    .SelectedImageIndex = 26
                                End With

                                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.History, CID) Then
                                    Child = n.Nodes.Add(FormLocalizer.GetString("Global.History"))
                                    With Child
                                        .Tag = CID
                                        .ImageIndex = 33
                                        .SelectedImageIndex = 33
                                    End With
                                End If

                                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Scripting, CID) Then
                                    Child = n.Nodes.Add(FormLocalizer.GetString("Global.ScheduledScripts"))
                                    With Child
                                        .Tag = CID
                                        .ImageIndex = 34
                                        .SelectedImageIndex = 34
                                    End With
                                End If

                                Child = n.Nodes.Add(FormLocalizer.GetString("Global.Monitors"))
                                With Child
                                    .Tag = CID
                                    .ImageIndex = 35
                                    .SelectedImageIndex = 35
                                End With

                                ' Inserting at index 0 places Dataviews above the Alerts, History,
                                ' Scripts and Monitors nodes added before it.
                                Dim nParent As New TreeNode(FormLocalizer.GetString("Global.Dataviews"), 105, 105)
                                n.Nodes.Insert(0, nParent)

                                ' Each leaf under Dataviews stores a fixed integer in Tag, which
                                ' other code reads to tell the views apart. Grouping nodes
                                ' (Tickets, EventLogs, Scripts) get Tag Nothing, and their own
                                ' children hold the integers. Icons alternate between 107 and 108
                                ' down each list.
                                Dim sChild As TreeNode
                                Child = nParent.Nodes.Add(FormLocalizer.GetString("Global.Tickets"))
                                With Child
                                    .Tag = Nothing
                                    sChild = New TreeNode(FormLocalizer.GetString("Global.New"), 108, 108)
                                    sChild.Tag = 2
                                    .Nodes.Add(sChild)
                                    sChild = New TreeNode(FormLocalizer.GetString("Global.Open"), 107, 107)
                                    sChild.Tag = 3
                                    .Nodes.Add(sChild)
                                    sChild = New TreeNode(FormLocalizer.GetString("Global.Stalled"), 108, 108)
                                    sChild.Tag = 5
                                    .Nodes.Add(sChild)
                                    sChild = New TreeNode(FormLocalizer.GetString("Global.Finished"), 107, 107)
                                    sChild.Tag = 6
                                    .Nodes.Add(sChild)
                                    sChild = New TreeNode(FormLocalizer.GetString("Global.All"), 108, 108)
                                    sChild.Tag = 4
                                    .Nodes.Add(sChild)
                                    .ImageIndex = 106
                                    .SelectedImageIndex = 106
                                End With
                                Child = nParent.Nodes.Add(FormLocalizer.GetString("Processes"))
                                With Child
                                    .Tag = 27
                                    .ImageIndex = 108
                                    .SelectedImageIndex = 108
                                End With
                                Child = nParent.Nodes.Add(FormLocalizer.GetString("Services"))
                                With Child
                                    .Tag = 21
                                    .ImageIndex = 107
                                    .SelectedImageIndex = 107
                                End With
                                Child = nParent.Nodes.Add(FormLocalizer.GetString("Software"))
                                With Child
                                    .Tag = 35
                                    .ImageIndex = 108
                                    .SelectedImageIndex = 108
                                End With
                                Child = nParent.Nodes.Add(FormLocalizer.GetString("Hotfixes"))
                                With Child
                                    .Tag = 17
                                    .ImageIndex = 107
                                    .SelectedImageIndex = 107
                                End With

                                Child = nParent.Nodes.Add(FormLocalizer.GetString("EventLogs"))
                                With Child
                                    .Tag = Nothing
                                    sChild = New TreeNode(FormLocalizer.GetString("ApplicationLog"), 107, 107)
                                    sChild.Tag = 43
                                    .Nodes.Add(sChild)
                                    sChild = New TreeNode(FormLocalizer.GetString("SystemLog"), 108, 108)
                                    sChild.Tag = 44
                                    .Nodes.Add(sChild)
                                    sChild = New TreeNode(FormLocalizer.GetString("SecurityLog"), 107, 107)
                                    sChild.Tag = 45
                                    .Nodes.Add(sChild)
                                    sChild = New TreeNode(FormLocalizer.GetString("Syslog"), 108, 108)
                                    sChild.Tag = 46
                                    .Nodes.Add(sChild)
                                    sChild = New TreeNode(FormLocalizer.GetString("WindowsUpdateLog"), 107, 107)
                                    sChild.Tag = 47
                                    .Nodes.Add(sChild)
                                    .ImageIndex = 106
                                    .SelectedImageIndex = 106
                                End With
                                Child = nParent.Nodes.Add(FormLocalizer.GetString("HardDisks"))
                                With Child
                                    .Tag = 85
                                    .ImageIndex = 107
                                    .SelectedImageIndex = 107
                                End With
                                Child = nParent.Nodes.Add(FormLocalizer.GetString("Printers"))
                                With Child
                                    .Tag = 34
                                    .ImageIndex = 108
                                    .SelectedImageIndex = 108
                                End With

                                Child = nParent.Nodes.Add(FormLocalizer.GetString("StartupItems"))
                                With Child
                                    .Tag = 147
                                    .ImageIndex = 107
                                    .SelectedImageIndex = 107
                                End With

                                Child = nParent.Nodes.Add(FormLocalizer.GetString("HardwareChanges"))
                                With Child
                                    .Tag = 126
                                    .ImageIndex = 108
                                    .SelectedImageIndex = 108
                                End With

                                Child = nParent.Nodes.Add(FormLocalizer.GetString("ScheduledTasks"))
                                With Child
                                    .Tag = 123
                                    .ImageIndex = 107
                                    .SelectedImageIndex = 107
                                End With
                                Child = nParent.Nodes.Add(FormLocalizer.GetString("Global.Monitors"))
                                With Child
                                    .Tag = 40
                                    .ImageIndex = 108
                                    .SelectedImageIndex = 108
                                End With
                                Child = nParent.Nodes.Add(FormLocalizer.GetString("Global.Scripts"))
                                With Child
                                    .Tag = Nothing
                                    sChild = New TreeNode(FormLocalizer.GetString("Running"), 108, 108)
                                    sChild.Tag = 113
                                    .Nodes.Add(sChild)
                                    sChild = New TreeNode(FormLocalizer.GetString("Queued"), 107, 107)
                                    sChild.Tag = 117
                                    .Nodes.Add(sChild)
                                    sChild = New TreeNode(FormLocalizer.GetString("Logs"), 108, 108)
                                    sChild.Tag = 114
                                    .Nodes.Add(sChild)
                                    sChild = New TreeNode(FormLocalizer.GetString("Scheduled"), 108, 108)
                                    sChild.Tag = 118
                                    .Nodes.Add(sChild)
                                    .ImageIndex = 106
                                    .SelectedImageIndex = 106
                                End With
                                Child = nParent.Nodes.Add(FormLocalizer.GetString("Commands"))
                                With Child
                                    .Tag = 148
                                    .ImageIndex = 108
                                    .SelectedImageIndex = 108
                                End With
                            End If

                        End If
                    Catch ex As Exception
                        ' Logging inside the loop lets processing continue with the next row.
                        LogEvent("Refresh Tree Error: " & ex.Message)
                    End Try
                Next
                ' The counter grows by 1000 on each call that returns rows.
                LimitCounter = LimitCounter + 1000
            Else
                ' When the query returns no rows while the counter is non-zero, it is reset and
                ' the method runs once more. That second call cannot recurse again, because the
                ' counter is then zero.
                If LimitCounter <> 0 Then
                    LimitCounter = 0
                    UpdateClientNodes(objdb)
                End If
            End If
            ' If the query gave Nothing, Dispose throws and the empty Catch absorbs it.
            Try
                ds.Dispose()
            Catch

            End Try
            ds = Nothing
            sClients = Nothing
        Catch ex As Exception
            LogEvent("Refresh Main Tree Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the multi-line hover text for one computer from the cache's status sets and the given
    ''' details, and stores it in objCache.TreeTips under ComputerID + 0.1. Null or empty detail
    ''' arguments are skipped. Any exception is swallowed, which leaves the previous tip in place.
    ''' </summary>
    Public Sub SetComputerTip(ByVal ComputerID As Integer, ByVal Flags As Integer, ByVal Domain As String, ByVal Name As String, ByVal OS As String, ByVal BiosName As String, ByVal LocalAddress As String, ByVal RouterAddress As String, ByVal Virusscanner As String)
        Try
            Dim sFlags As String = ""
            Dim sTips As String = ""
            ' Offline takes precedence over late. Idle, activity, tunnel, master, probe and
            ' flag-bit states are only listed for a computer that is neither offline nor late.
            If objCache.OfflinePCs.Contains(ComputerID) Then
                sFlags += " Agent Offline,"
            ElseIf objCache.LatePCs.Contains(ComputerID) Then
                sFlags += " Computer Turned Off,"
            Else
                ' Idle is checked before RunningTray, so a computer in both shows only " User
                ' Idle,".
                If objCache.IdlePCs.Contains(ComputerID) Then
                    sFlags += " User Idle,"
                ElseIf objCache.RunningTray.Contains(ComputerID) Then
                    sFlags += " User Active,"
                End If
                If objCache.TunnelActivePCs.Contains(ComputerID) Then sFlags += " Tunnel Active,"
                If objCache.MasterPCs.Contains(ComputerID) Then sFlags += " Master Computer,"
                If objCache.ProbePCs.Contains(ComputerID) Then sFlags += " Probe,"
                ' Flags bit 1 is the same bit that colours the tree node orange.
                If (Flags And 1) = 1 Then sFlags += " FasTalk Active,"
            End If
            ' Each status fragment starts with a space and ends with a comma. Trimming the final
            ' comma gives a line such as " User Idle, Master Computer, FasTalk Active".
            If sFlags <> "" Then sTips += sFlags.TrimEnd(","c) & vbNewLine

            ' With a domain the line reads " CORP\PC01 - alice"; without one only the name is
            ' shown.
            If Not Domain Is Nothing AndAlso Domain <> "" Then
                sTips += " " & Domain & "\" & Name & vbNewLine
            Else
                sTips += " " & Name & vbNewLine
            End If
            If Not OS Is Nothing AndAlso OS <> "" Then sTips += " " & OS & vbNewLine
            ' Runs of spaces in the BIOS name are shortened: four spaces first become two after
            ' the triple replace, then one after the double replace, before the result is trimmed.
            If Not BiosName Is Nothing AndAlso BiosName <> "" Then sTips += " " & BiosName.Replace("   ", " ").Replace("  ", " ").Trim & vbNewLine
            If Not LocalAddress Is Nothing AndAlso LocalAddress <> "" Then sTips += " Local: " & LocalAddress & vbNewLine
            If Not RouterAddress Is Nothing AndAlso RouterAddress <> "" Then sTips += " Router: " & RouterAddress & vbNewLine

            ' The scanner line is added only for a numeric value above zero that exists as a key
            ' in objCache.VirusScanners; the text shown is that entry's value.
            If Not Virusscanner Is Nothing AndAlso Virusscanner <> "" AndAlso IsNumeric(Virusscanner) AndAlso CInt(Virusscanner) > 0 AndAlso objCache.VirusScanners.ContainsKey(CInt(Virusscanner)) Then
                sTips += " Scanner: " & objCache.VirusScanners.Item(CInt(Virusscanner)).ToString & vbNewLine
            End If

            ' Tips are keyed by ComputerID + 0.1, so each refresh replaces the computer's earlier
            ' text instead of adding a second entry.
            If objCache.TreeTips.ContainsKey(ComputerID + 0.1) Then
                objCache.TreeTips(ComputerID + 0.1) = sTips
            Else
                objCache.TreeTips.Add(ComputerID + 0.1, sTips)
            End If
        Catch ex As Exception
        End Try

    End Sub

#End Region

End Class
