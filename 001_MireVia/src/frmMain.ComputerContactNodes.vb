' Builds the child nodes of the client tree: computers in a group, retired assets at a location,
' and contacts of a client. Each method queries objDB, turns each row into a TreeNode whose Tag
' holds the row's ID, collects the nodes in an ArrayList and attaches them with one AddRange call.
' Along the way the methods refresh shared caches: computer cache info and tooltips,
' objCache.TreeTips, objCache.Contacts and SavedNodes, and the per-computer permission map in
' g_Permissions. The retired and contact fillers clear the target first and show a wait cursor,
' while the group filler only appends to whatever children already exist.
Imports EvvaLinCommon

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Utilities"

#Region "Client Tree"

    ''' <summary>
    ''' Appends one node per computer that is in subgroup GroupID and also has a UserSec row for the
    ''' current user, ordered by client, location, then name. It does not clear targetNode, so a
    ''' caller that wants a fresh list must remove the old children itself.
    ''' </summary>
    Private Sub FillGroupNodeComputers(ByVal targetNode As TreeNode, ByVal GroupID As Integer)
        Try

            'must be a valid group destination
            If targetNode.Tag Is Nothing Then Exit Sub

            'get computers assigned to this specific group
            Dim subgroupComputers As DataSet = objDB.ExecuteDataTable("select subgroups.ComputerID," & _
                                                                      "Computers.ClientID,Computers.LocationID,Computers.Username," & _
                                                                      "Computers.LastUserName as LastLogin,Computers.Name" & _
                                                                      ",Computers.LastContact,Computers.OS,Computers.Flags" & _
                                                                       objConfig.ComputerFriendlyName & _
                                                                       ",Computers.ServiceVersion,Usersec.Permission" & _
                                                                      ",Computers.Tempfiles,Computers.IdleTime,Computers.DefaultRedirector " & _
                                                                      "from subgroups " & _
                                                                      "join UserSec on UserSec.computerid=subgroups.computerid " & _
                                                                      "Join Computers on Computers.ComputerID=UserSec.ComputerID " & _
                                                                      "Where usersec.userid=" & g_Permissions.User.UserID & " and subgroups.groupid=" & GroupID & " " & _
                                                                      "Order by " & _
                                                                      "Computers.ClientID,Computers.LocationID,Computers.Name")

            ' A Nothing or empty result skips node building; the Dispose further down has its own
            ' Try, so a Nothing dataset does not reach the outer handler.
            If Not subgroupComputers Is Nothing AndAlso subgroupComputers.Tables(0).Rows.Count > 0 Then

                'computers will be added to this list
                Dim computerNodes As New ArrayList

                'loop thru each computer in this group that the user is allowed to see
                For Each rowComp As DataRow In subgroupComputers.Tables(0).Rows

                    'get the computerID
                    Dim CID As Integer = CInt(rowComp(0))
                    ' User stays empty unless a username suffix is appended below, and the same
                    ' suffix is reused in the tooltip passed to SetComputerTip.
                    Dim User As String = ""

                    'get the text for the node
                    Dim nodeText As String
                    ' FriendlyName is a column spliced in through objConfig.ComputerFriendlyName,
                    ' and it is used only when longer than one character, with backslashes
                    ' removed; e.g. client "ClientA", location "Main", name "PC01" gives
                    ' "ClientA-Main-PC01".
                    If Not rowComp.IsNull("FriendlyName") AndAlso rowComp.Item("FriendlyName").ToString.Length > 1 Then
                        nodeText = getClientName(CInt(rowComp.Item(1)), "Not Selected") & "-" & getLocationName(CInt(rowComp.Item(2)), "Not Selected") & "-" & rowComp.Item("FriendlyName").ToString.Replace("\", "")
                    Else
                        nodeText = getClientName(CInt(rowComp.Item(1)), "Not Selected") & "-" & getLocationName(CInt(rowComp.Item(2)), "Not Selected") & "-" & rowComp.Item("Name").ToString
                    End If

                    ' The suffix is chosen by priority: the uninstalled marker first, then a
                    ' current Username containing ':', then LastLogin; e.g. Username
                    ' "DOM\bob,x:..." becomes "DOM\bob,x", then "DOM\bob", then " - bob".
                    If rowComp.Item("TempFiles").ToString = "-1" Then
                        'Waiting removal of Agent
                        nodeText &= " * UNINSTALLED"
                    ElseIf Not rowComp.IsNull("Username") AndAlso rowComp.Item("Username").ToString.IndexOf(":") > -1 Then
                        Try
                            'add the username?
                            User = rowComp.Item("Username").ToString.Split(":"c)(0).Split(","c)(0)
                            If User.IndexOf("\"c) > -1 Then User = User.Split("\"c)(1)
                            User = " - " & User
                            nodeText &= User
                        Catch
                        End Try
                    ElseIf Not rowComp.IsNull("LastLogin") AndAlso rowComp.Item("LastLogin").ToString <> "" Then
                        ' The last login is prefixed with " ~ " rather than " - ", so it reads
                        ' differently from a currently logged-in user.
                        User = rowComp.Item("LastLogin").ToString
                        If User.IndexOf("\"c) > -1 Then User = User.Split("\"c)(1)
                        User = " ~ " & User
                        nodeText &= User
                    End If

                    'Added the computerid to the tag
                    If bShowIDs Then nodeText &= " (" & CID & ")"

                    'add to the cache listing
                    SetComputerCacheInfo(CInt(rowComp.Item("ComputerID")), CInt(rowComp.Item("ClientID")), CInt(rowComp.Item("LocationID")), CDate(rowComp.Item("LastContact")), rowComp.Item("OS").ToString, CInt(rowComp.Item("Flags")), rowComp.Item("Username").ToString, rowComp.Item("Name").ToString, CInt(rowComp.Item("DefaultRedirector")), CLng(rowComp.Item("IdleTime")), rowComp.Item("ServiceVersion").ToString)

                    'add to the node listing
                    Dim nodeAdd As New TreeNode(nodeText)

                    'get the color
                    Dim nodeColor As Color = Color.Black
                    ' Color precedence is the 32768 flag, then the 1 flag, then membership in
                    ' ProbePCs; e.g. Flags=32769 gives DarkRed even though bit 1 is also set.
                    If Not rowComp.IsNull("Flags") AndAlso (CInt(rowComp.Item("Flags")) And 32768) = 32768 Then
                        'windows firewall disabled
                        nodeColor = Color.DarkRed

                    ElseIf Not rowComp.IsNull("Flags") AndAlso (CInt(rowComp.Item("Flags")) And 1) = 1 Then
                        'antivirus issue
                        nodeColor = Color.Orange
                    ElseIf objCache.ProbePCs.Contains(CInt(rowComp.Item("ComputerID"))) Then
                        nodeColor = Color.DarkBlue
                    End If
                    ' The offline color is checked last and overrides any color chosen above, so a
                    ' late or uninstalled machine never shows the flag colors.
                    If objCache.LatePCs.Contains(CInt(rowComp.Item("ComputerID"))) OrElse rowComp.Item("TempFiles").ToString = "-1" Then
                        'offline
                        nodeColor = Color.FromArgb(CInt(objConfig.Colors("NavOffline")))
                    End If

                    ' The Tag is the ID as a String, whereas contact nodes store an Integer and
                    ' retired nodes the raw column value, so code reading Tag must know the node
                    ' kind.
                    With nodeAdd
                        'add the computerid
                        .Tag = CID.ToString

                        'this is the color
                        .ForeColor = nodeColor

                        'set the images
                        .ImageIndex = objCache.GetComputerIcon(CID, Nothing)
                        ' Using the same index for the selected image keeps the icon unchanged
                        ' when the node is selected.
                        .SelectedImageIndex = .ImageIndex
                    End With

                    'add the node
                    computerNodes.Add(nodeAdd)

                    'add to the tooltip listing
                    SetComputerTip(CInt(rowComp.Item("ComputerID")), CInt(rowComp.Item("Flags")), "", rowComp.Item("Name").ToString & User, IIf(rowComp.Table.Columns.Contains("OS"), rowComp.Item("OS").ToString, "").ToString, "", "", "", "")

                    'remove any info about the permissions we obtained through CLIENTS
                    Dim iPermission As Int64 = CLng(g_Permissions.ClientPerm(CInt(rowComp.Item("ClientID"))))
                    ' The client-level permission is ORed with this computer's UserSec permission
                    ' and overwrites any earlier entry; e.g. client 4 with computer 1 stores 5.
                    iPermission = iPermission Or CLng(rowComp.Item("Permission"))
                    If g_Permissions.ComputerPerm.ContainsKey(CID) Then
                        g_Permissions.ComputerPerm(CID) = iPermission
                    Else
                        g_Permissions.ComputerPerm.Add(CID, iPermission)
                    End If

                Next

                'add the computer nodes to the group
                Dim nodesToAdd(computerNodes.Count - 1) As TreeNode
                ' Building an array and making one AddRange call attaches all computers at once
                ' instead of once per row.
                computerNodes.CopyTo(nodesToAdd, 0)
                targetNode.Nodes.AddRange(nodesToAdd)
            End If

            Try
                subgroupComputers.Dispose()
            Catch
            End Try
        Catch ex As Exception
            ' Any row that throws, for instance a null LastContact in CDate, ends the whole loop
            ' before AddRange, so no computers are attached, although caches for the earlier rows
            ' are already updated.
            LogEvent(String.Format("Error loading Group Computers Tree Nodes. Ex: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the children of TargetNode with one node per retired asset at LocationID, sorted by
    ''' name, and records a multi-line tooltip for each.
    ''' </summary>
    Public Sub FillRetiredNode(ByVal TargetNode As TreeNode, ByVal LocationID As Integer)
        Try

            objFrmMain.Cursor = Cursors.WaitCursor

            Dim nodeAdd As TreeNode
            Dim tips As String
            Dim nodesToAdd() As TreeNode
            Dim nodes As New ArrayList

            ' Clearing first means repeated calls replace the children rather than duplicate them.
            TargetNode.Nodes.Clear()
            Dim retiredDB As DataSet

            'get a list of retired assets
            retiredDB = objDB.ExecuteDataTable("select ID,LocationID,Name,LocalAddress,OS,Biosname,Nic,Video,Assettag,Assetdate,RetiredDate From RetiredAssets WHERE LocationID=" & LocationID & " order by name;")

            If Not retiredDB Is Nothing AndAlso retiredDB.Tables(0).Rows.Count > 0 Then
                For Each rowAsset As DataRow In retiredDB.Tables(0).Rows

                    ' The per-row Try skips only the bad row, unlike the group filler, where one
                    ' failure drops every node.
                    Try
                        If bShowIDs Then
                            ' The text is "Name (LocalAddress)", with "-ID" appended when bShowIDs
                            ' is on.
                            nodeAdd = New TreeNode(rowAsset("Name").ToString & " (" & rowAsset("LocalAddress").ToString & ")-" & rowAsset("ID").ToString)
                        Else
                            nodeAdd = New TreeNode(rowAsset("Name").ToString & " (" & rowAsset("LocalAddress").ToString & ")")
                        End If

                        With nodeAdd
                            'add the assetid
                            .Tag = rowAsset("ID")

                            'set the images
                            .ImageIndex = 49
                            .SelectedImageIndex = 49

                        End With

                        nodes.Add(nodeAdd)

                        'build the tooltip
                        tips = " " & rowAsset("Name").ToString & vbNewLine
                        If Not rowAsset.IsNull("OS") Then tips &= " " & rowAsset("OS").ToString & vbNewLine
                        ' The chained Replace calls shrink runs of spaces; e.g. four spaces become
                        ' one (three become one, then the remaining pair becomes one).
                        If Not rowAsset.IsNull("Biosname") AndAlso rowAsset("Biosname").ToString <> "" Then tips &= " " & rowAsset("Biosname").ToString.Replace("   ", " ").Replace("  ", " ").Trim & vbNewLine
                        If Not rowAsset.IsNull("Nic") Then tips &= " MAC: " & rowAsset("Nic").ToString & vbNewLine
                        If Not rowAsset.IsNull("Video") Then tips &= " Video: " & rowAsset("Video").ToString & vbNewLine
                        If Not rowAsset.IsNull("AssetTag") Then tips &= " AssetTag: " & rowAsset("AssetTag").ToString & vbNewLine
                        If Not rowAsset.IsNull("Assetdate") Then tips &= " Assetdate : " & rowAsset("Assetdate").ToString & vbNewLine
                        If Not rowAsset.IsNull("RetiredDate") Then tips &= " RetiredDate: " & rowAsset("RetiredDate").ToString & vbNewLine
                        ' TreeTips is keyed by the asset ID plus 0.3, and Add throws on a key that
                        ' already exists; the row Try swallows that, so the node already added
                        ' above still appears but its tip is not replaced.
                        objCache.TreeTips.Add(CInt(rowAsset("ID")) + 0.3, tips)
                    Catch
                    End Try
                Next

                Try
                    ' The dataset can be disposed here because every value needed has already been
                    ' copied into nodes and tip strings.
                    retiredDB.Dispose()
                Catch
                End Try

                nodesToAdd = New TreeNode(nodes.Count - 1) {}
                nodes.CopyTo(nodesToAdd, 0)
                TargetNode.Nodes.AddRange(nodesToAdd)

                ' The TreeAutoExpand setting defaults to "False" and is converted with CBool, so
                ' it expands the node only when it is set to a true value.
                If CBool(objConfig.Prop("TreeAutoExpand", "False")) Then TargetNode.Expand()
            End If

        Catch ex2 As Exception
        End Try
        ' This runs after the Try, so the cursor is restored even when loading fails.
        objFrmMain.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Replaces the children of TargetNode with the client's contacts sorted by last then first
    ''' name, refreshing objCache.Contacts and SavedNodes for each contact.
    ''' </summary>
    Public Sub FillContactsNode(ByVal TargetNode As TreeNode, ByVal ClientID As Integer)

        Try
            'they are viewing the contacts node
            Dim nodes As New ArrayList
            objFrmMain.Cursor = Cursors.WaitCursor

            ' The node is cleared before the permission check, so a user without ViewContacts ends
            ' up with an empty node.
            TargetNode.Nodes.Clear()

            Dim contactList As DataSet

            'get the clients contacts
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ViewContacts) Then
                contactList = objDB.ExecuteDataTable("select contacts.ContactID, contacts.FirstName, contacts.LastName,Contacts.ClientID from contacts Where ClientID=" & ClientID & " Order by contacts.LastName,contacts.FirstName")
                If Not contactList Is Nothing AndAlso contactList.Tables(0).Rows.Count > 0 Then
                    For Each rowCont As DataRow In contactList.Tables(0).Rows

                        'while it is in here, grab the contact information...
                        Try

                            'add the contact as a child node
                            With TargetNode
                                If Not TargetNode Is Nothing Then
                                    Dim nodeText As String = ""

                                    If bShowIDs Then
                                        nodeText = rowCont("FirstName").ToString & " " & rowCont("LastName").ToString & " (" & rowCont("ContactID").ToString & ")"
                                    Else
                                        nodeText = rowCont("FirstName").ToString & " " & rowCont("LastName").ToString
                                    End If

                                    Dim nodeAdd As New TreeNode(nodeText)

                                    'styling information
                                    With nodeAdd
                                        .Tag = CInt(rowCont("ContactID"))
                                        .ImageIndex = 28
                                        .SelectedImageIndex = 28
                                    End With

                                    'add the node
                                    nodes.Add(nodeAdd)
                                    ' SavedNodes is keyed by ContactID plus 0.6; a new contact
                                    ' goes through objCache.AddNode, while an existing entry is
                                    ' pointed at the freshly built node so the cache tracks the
                                    ' node now in the tree.
                                    If Not objCache.SavedNodes.ContainsKey(CInt(rowCont("ContactID")) + 0.6) Then
                                        objCache.AddNode(CInt(rowCont("ContactID")), clsCache.NodeType.Contacts, nodeAdd)
                                    Else
                                        'save it for tracking later
                                        objCache.SavedNodes.Item(CInt(rowCont("ContactID")) + 0.6) = nodeAdd
                                    End If
                                End If
                            End With

                            'REFRESH cache listing
                            If objCache.Contacts.ContainsKey(CInt(rowCont("ContactID"))) Then
                                ' The contact cache holds "First Last" and is refreshed on every
                                ' fill, so renamed contacts show their new name afterwards.
                                objCache.Contacts.Item(CInt(rowCont("ContactID"))) = rowCont("FirstName").ToString & " " & rowCont("LastName").ToString
                            Else
                                objCache.Contacts.Add(CInt(rowCont("ContactID")), rowCont("FirstName").ToString & " " & rowCont("LastName").ToString)
                            End If
                        Catch
                        End Try
                    Next
                End If

                Try
                    contactList.Dispose()
                Catch
                End Try

                ' With zero rows or a Nothing result, nodes is empty and the array below has
                ' length zero, so AddRange adds nothing.
                contactList = Nothing

                Dim nodesToAdd(nodes.Count - 1) As TreeNode
                nodes.CopyTo(nodesToAdd, 0)
                nodes = Nothing

                'add children nodes
                TargetNode.Nodes.AddRange(nodesToAdd)

                If CBool(objConfig.Prop("TreeAutoExpand", "False")) Then TargetNode.Expand()
            End If
        Catch ex2 As Exception
            ' Failures of the query or AddRange are logged; per-row failures were already
            ' swallowed inside the loop.
            LogEvent(String.Format("Error Loading Contacts tree node. Ex: {0}", ex2.Message))
        End Try
        ' The cursor is reset outside the Try, so it is restored even after a logged error.
        objFrmMain.Cursor = Cursors.Default
    End Sub


#End Region

#End Region

End Class
