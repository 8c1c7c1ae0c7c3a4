''' <summary>
''' Shows, for one chosen user, a read-only tree of what that user may reach, plus a text pane that
''' lists the matching rights. LoadUser rebuilds the whole tree. It adds the fixed root and Admin
''' nodes and builds a PermissionsManager for the user. It then fills scripts, clients with their
''' locations, computers and contacts, groups, and the Admin lists from queries and cached datasets.
''' Along the way it records per-client, per-computer and per-group permission masks in that
''' manager. Each node's ImageIndex doubles as its kind, and tvMain_AfterSelect reads that index and
''' the node's Tag to ask the same manager which rights to print. Load fills the user combo,
''' selecting an entry drives LoadUser, and F5 repeats it for the current user.
''' </summary>
Public Class frmUserPerm
    ''' <summary>
    ''' These are root positions of the fixed top-level nodes, in the order LoadUser adds them: 0
    ''' Control Center, 1 Operations, 2 Admin, 3 Scripts, 4 Contacts, 5 Clients, 6 Groups. The
    ''' Scripts root is reached with a literal 3 rather than a constant, so reordering the roots
    ''' means changing these values and that literal together.
    ''' </summary>
    Private Const GroupNode As Integer = 6
    Private Const ClientNode As Integer = 5
    Private Const contactNode As Integer = 4
    Private Const AdminNode As Integer = 2
    ''' <summary>
    ''' Database helper used for every query in LoadUser. It is set from objdbfrm in Load, so
    ''' LoadUser can only query after Load has run.
    ''' </summary>
    Private objdb As db
    ''' <summary>
    ''' Permission state for the user currently on display. It is replaced on each LoadUser and read
    ''' by tvMain_AfterSelect, so the text pane always reflects the last user loaded.
    ''' </summary>
    Private p As EvvaLinCommon.PermissionsManager
    ''' <summary>
    ''' The user being shown. Both the constructor and LoadUser set it, and F5 reloads it.
    ''' </summary>
    Private m_UserId As Integer
    ''' <summary>
    ''' The requested user is stored before InitializeComponent, and ModCombos runs after it because
    ''' it works on the form's controls. The tree is not built here; it is built when Load selects
    ''' the user in the combo.
    ''' </summary>
    Public Sub New(ByVal UserId As Integer)
        m_UserId = UserId
        InitializeComponent()
        ModCombos(Me)
    End Sub

    Private Sub frmUserPerm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Image 15 of the main navigation list becomes the form icon. Icon.FromHandle does not
        ' take ownership of the HICON returned by GetHicon, so the icon is cloned and the native
        ' handle is then released with DestroyIcon.
        Dim hIcon As IntPtr = CType(objFrmMain.imgListNav.Images(15), System.Drawing.Bitmap).GetHicon
        Me.Icon = CType(System.Drawing.Icon.FromHandle(hIcon).Clone(), System.Drawing.Icon)
        LibWrap.DestroyIcon(hIcon)
        Me.Cursor = Cursors.WaitCursor
        ' objdb must be assigned before the combo selection below, because that selection calls
        ' LoadUser, which queries through objdb.
        objdb = objdbfrm
        getObjectBounds(Me)
        ' Sharing the main tree's image list keeps icon indices identical. LoadUser and
        ' AfterSelect treat those indices as node kinds.
        Me.tvMain.ImageList = objFrmMain.treeMain.ImageList
        cbxUsers.Items.AddRange(objCache.Userslist.ToArray)
        ' Setting SelectedIndex raises SelectedIndexChanged, which builds the tree through
        ' LoadUser. With a UserId of zero or less nothing is selected, and the tree stays empty
        ' until an entry is picked.
        If m_UserId > 0 Then
            cbxUsers.SelectedIndex = FindInCombo(cbxUsers, m_UserId, -1)
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cbxUsers_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxUsers.SelectedIndexChanged
        ' The ID of the chosen combo entry becomes the user whose permissions are displayed.
        LoadUser(GetIDFromCombo(cbxUsers))
    End Sub
    ''' <summary>
    ''' Rebuilds the tree from scratch for UserID. Each section runs in its own Try, so a failure in
    ''' one leaves the others intact. Script, client and group failures are logged; failures in the
    ''' Admin lists are swallowed. The order matters: the PermissionsManager is created before any
    ''' section, and the client section writes client and computer masks into it that its own
    ''' History and Scheduled Scripts checks read immediately afterwards.
    ''' </summary>
    Public Sub LoadUser(ByVal UserID As Integer)
        m_UserId = UserID
        Me.tvMain.Nodes.Clear()
        With Me.tvMain.Nodes

            .AddRange(New System.Windows.Forms.TreeNode() _
             {New System.Windows.Forms.TreeNode("EvvaLin Control Center", 0, 0), _
           New System.Windows.Forms.TreeNode("Operations", 103, 103), _
          New System.Windows.Forms.TreeNode("Admin", 14, 14)})
        End With
        ' Admin children are later addressed by position: 0 Users, 1 Tools and Tweaks, 2
        ' Schedules, 3 Reports, 4 Custom Commands, 5 Templates. Adding or reordering one shifts
        ' every index used below.
        tvMain.Nodes(AdminNode).Nodes.Add(New System.Windows.Forms.TreeNode("Users", 15, 15))
        tvMain.Nodes(AdminNode).Nodes.Add(New System.Windows.Forms.TreeNode("Tools and Tweaks", 16, 16))
        tvMain.Nodes(AdminNode).Nodes.Add(New System.Windows.Forms.TreeNode("Schedules", 18, 18))
        tvMain.Nodes(AdminNode).Nodes.Add(New System.Windows.Forms.TreeNode("Reports", 20, 20))
        tvMain.Nodes(AdminNode).Nodes.Add(New System.Windows.Forms.TreeNode("Custom Commands", 21, 21))
        tvMain.Nodes(AdminNode).Nodes.Add(New System.Windows.Forms.TreeNode("Templates", 24, 24))
        tvMain.Nodes.Add(New System.Windows.Forms.TreeNode("Scripts", 63, 63))

        ' Contacts, Clients and Groups must land at positions 4, 5 and 6 to match the constants.
        ' Clients and Groups are added by text alone and get their icons in their own sections.
        tvMain.Nodes.Add(New System.Windows.Forms.TreeNode("Contacts", 27, 27))
        tvMain.Nodes.Add("Clients")
        tvMain.Nodes.Add("Groups")
        ' The repository supplies the user's classes and system rights to the manager. The
        ' sections below both consult the manager and write per-object masks into it.
        Dim mc As New EvvaLinCommon.ManagedSqlContext(New ManagedSQLConnection(objConfig))
        Dim r As New EvvaLinCommon.PermissionRepository(objConfig, New EvvaLinConnection.EvvaLinConnectionFactory(), mc)
        ' A fresh manager replaces the previous user's one. From here on p describes UserID for
        ' every section and for AfterSelect.
        p = New EvvaLinCommon.PermissionsManager(UserID, r)
        Try
            ' Image 63 marks both the Scripts root and each individual script, so AfterSelect
            ' prints the same script rights for either.
            tvMain.Nodes(3).ImageIndex = 63
            tvMain.Nodes(3).SelectedImageIndex = 63
            tvMain.Nodes(3).Nodes.Clear()
            ' Scripts
            'Place Folders on thier own nodes
            If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Script_Access) = True Then
                ' ht maps a FolderID to its placed TreeNode. Later passes use it to find parents,
                ' and scripts use it to find their folder.
                Dim ht As New Hashtable
                Dim rs As DataSet
                ' ParentID<>0 is 0 for root folders, so they are read first. Name DESC together
                ' with Insert(0) below leaves each level in ascending name order. A folder whose
                ' parent has not been placed yet is retried in a later pass, one level deeper each
                ' time; a row whose parent never appears is skipped.
                rs = objdb.ExecuteDataTable("select FolderID,ParentID,Name from ScriptFolders  order by ParentID<>0,Name DESC;")
                If rs IsNot Nothing AndAlso rs.Tables(0).Rows.Count > 0 Then
                    ' Pending holds the rows still to be placed. Example: root A(1), child B(2,
                    ' parent 1), grandchild C(3, parent 2). Pass 1 places A, while B and C wait
                    ' because A only enters ht after the pass. Pass 2 places B, pass 3 places C,
                    ' and Pending is then empty.
                    Dim Pending As New ArrayList(rs.Tables(0).Rows)
                    Do While Pending.Count > 0
                        ' New placements collect in Placed and are merged into ht only after the
                        ' pass, which is what limits each pass to one level.
                        Dim Placed As New Hashtable
                        Dim Waiting As New ArrayList
                        For Each dr As DataRow In Pending
                            Try
                                Dim objNode As TreeNode = Nothing
                                Dim objMenu As MenuItem = Nothing
                                Dim strCommand As String = ""
                                If CInt(dr("ParentID")) = 0 Then
                                    objNode = Me.tvMain.Nodes(3)
                                ElseIf ht.ContainsKey(CInt(dr("ParentID"))) Then
                                    objNode = DirectCast(ht(CInt(dr("ParentID"))), TreeNode)
                                Else
                                    Waiting.Add(dr)
                                    Continue For
                                End If
                                Dim NewNode As New TreeNode(dr("Name").ToString())
                                ' Inserting at the front also puts folders ahead of the scripts
                                ' that are appended to the same parent later.
                                objNode.Nodes.Insert(0, NewNode)
                                objNode = NewNode
                                With objNode
                                    ' Tag holds the folder ID as a string, and image 62 marks the
                                    ' node as a folder. The empty-folder cleanup below relies on
                                    ' that image.
                                    .Tag = dr("FolderID").ToString()
                                    .ImageIndex = 62
                                    .SelectedImageIndex = 62
                                End With
                                ' Placed.Add throws on a repeated FolderID, and the empty Catch
                                ' then drops only that row.
                                Placed.Add(CInt(dr("FolderID")), objNode)
                            Catch
                            End Try
                        Next
                        For Each key As Object In Placed.Keys
                            ' Only keys not already present in ht are merged.
                            If Not ht.ContainsKey(key) Then ht.Add(key, Placed(key))
                        Next
                        ' The loop ends as soon as a pass places nothing, which shows up as
                        ' Waiting being the same size as Pending.
                        If Waiting.Count = Pending.Count Then Exit Do
                        Pending = Waiting
                    Loop
                End If
                Try
                    ' The empty Catch absorbs the NullReferenceException raised when the query
                    ' returned Nothing.
                    rs.Dispose()
                Catch
                End Try
                rs = Nothing
                ' Super admins see every script. Other users see scripts whose EditPermission set
                ' contains one of their class IDs, plus scripts whose EditPermission is exactly
                ' '0,' or empty.
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Is_Super_Admin) = True Then
                    objdb.SQLString = "select ScriptID,ScriptName as Name,ComputerScript,FolderID from LT_Scripts Order by ScriptName"
                Else
                    If p.User.UserClasses.Count > 1 Then
                        ' With several classes, the CSV is split into one FIND_IN_SET per class.
                        ' For classes 3 and 5, "3,5" becomes FIND_IN_SET('3',EditPermission) OR
                        ' FIND_IN_SET('5',EditPermission) after the Replace.
                        objdb.SQLString = "select ScriptID,ScriptName as Name,ComputerScript,FolderID from LT_Scripts Where  (FIND_IN_SET('" + EvvaLinCommon.SqlHelper.IntegerListToCSV(p.User.UserClasses).Replace(",", "',EditPermission) OR FIND_IN_SET('") + "',EditPermission) or EditPermission like '0,' or EditPermission like '' or EditPermission like '0,') Order by ScriptName"
                    Else
                        objdb.SQLString = "select ScriptID,ScriptName as Name,ComputerScript,FolderID from LT_Scripts Where  (FIND_IN_SET('" + EvvaLinCommon.SqlHelper.IntegerListToCSV(p.User.UserClasses) + "',EditPermission) or EditPermission like '0,' or EditPermission like ''  or EditPermission like '0,') Order by ScriptName"
                    End If
                End If


                rs = objdb.ExecuteDataTable(objdb.SQLString)
                If rs IsNot Nothing AndAlso rs.Tables(0).Rows.Count > 0 Then
                    For Each dr As DataRow In rs.Tables(0).Rows
                        ' ScriptID is read by position from column 0 and stored as a string Tag.
                        Dim ScriptID As Integer = CInt(dr(0))
                        Dim objNode As TreeNode
                        ' A script whose FolderID matches no placed folder sits directly under the
                        ' Scripts root.
                        If ht.ContainsKey(CInt(dr("FolderID"))) Then
                            objNode = DirectCast(ht(CInt(dr("FolderID"))), TreeNode)
                        Else
                            objNode = tvMain.Nodes(3)
                        End If

                        Dim Name As String = dr("Name").ToString
                        ' Scripts with an empty name get no node.
                        If Name.Length > 0 Then
                            Dim NewScript As TreeNode = objNode.Nodes.Add(Name)
                            With NewScript
                                .Tag = ScriptID.ToString()
                                .ImageIndex = 63
                                .SelectedImageIndex = 63
                            End With
                        End If
                    Next dr
                End If
                Try
                    rs.Dispose()
                Catch
                End Try
                rs = Nothing


                ht.Clear()
                ht = Nothing
                'Remove all empty Folders
                Dim nodelist As New ArrayList
                ' Empty folders are gathered first and removed afterwards, so the indexed loop
                ' never walks a collection that is shrinking. Only direct children of the Scripts
                ' root are checked. An empty subfolder stays, and a folder that holds only
                ' subfolders does not count as empty.
                For f As Integer = 0 To tvMain.Nodes(3).Nodes.Count - 1
                    If tvMain.Nodes(3).Nodes(f).Nodes.Count = 0 AndAlso tvMain.Nodes(3).Nodes(f).ImageIndex = 62 Then
                        nodelist.Add(tvMain.Nodes(3).Nodes(f))
                    End If
                Next
                If nodelist.Count > 0 Then
                    For Each TNode As TreeNode In nodelist
                        tvMain.Nodes.Remove(TNode)
                    Next

                End If
                nodelist.Clear()
                nodelist = Nothing
            End If
        Catch ex As Exception
            g_Logger.LogEventHandler("None", ex)
        End Try

        Try
            'clients node must be a two level tree, but dataset is flat
            Dim rs As DataSet
            ' One table holds clients, locations and computers, with the kind encoded in the
            ' fraction of a Double key. Client 7 is 7.1, location 7 is 7.2 and computer 7 is 7.3,
            ' so same-numbered IDs of different kinds never collide. Every lookup must add the
            ' same fraction. Hashtable.Add throws on a repeated key, which ends this whole section
            ' through its outer Catch.
            Dim nodesByKey As New Hashtable
            ' Beneath each client node sit its Contacts child and its locations, and beneath each
            ' location sit its computers. The flat result sets are stitched together through
            ' nodesByKey.
            Dim i As Integer = ClientNode
            tvMain.Nodes(i).ImageIndex = 29
            tvMain.Nodes(i).SelectedImageIndex = 29
            tvMain.Nodes(i).Nodes.Clear()
            ' The per-computer and per-client masks are refilled here, and ComputerAccess and
            ' ClientAccess read them later.
            p.ComputerPerm.Clear()
            p.ClientPerm.Clear()
            ' The UserSec join lists only clients the user has a row for. The subquery BIT_ORs the
            ' Permission of every Permissions row that matches the client's permid and one of the
            ' user's classes, so a right held by any class is set. When no row matches the result
            ' is NULL, which is stored below as 0.
            rs = objdb.ExecuteDataTable("Select Distinct Clients.ClientID,Name,(Select BIT_OR(p.Permission) from Permissions p where p.permid=clients.permissions and p.ClassID in (" + EvvaLinCommon.SqlHelper.IntegerListToCSV(p.User.UserClasses) + ") group by p.permid) as permission,Flags From Clients  JOIN UserSec ON UserSec.UserID=" & p.User.UserID & " AND UserSec.ClientID=Clients.ClientID order by name;")
            Dim ClientID As Integer
            Dim cNode As TreeNode
            Dim Name As String
            If rs IsNot Nothing AndAlso rs.Tables(0).Rows.Count > 0 Then
                For Each dr As DataRow In rs.Tables(0).Rows
                    Name = dr("Name").ToString
                    ' Client nodes carry the ClientID as the query returned it in Tag. Image 30
                    ' marks them for AfterSelect.
                    cNode = tvMain.Nodes(i).Nodes.Add(Name)
                    With cNode
                        .Tag = dr("clientID")
                        .ImageIndex = 30
                        .SelectedImageIndex = 30
                   
                    End With
                    ' Each client's Contacts child is added before its locations, so it is always
                    ' child 0. The contacts section relies on that index.
                    Dim Cont As TreeNode = cNode.Nodes.Add("Contacts")
                    With Cont
                        .Tag = 0
                        .ImageIndex = 27
                        .SelectedImageIndex = 27
                    End With
                    nodesByKey.Add(CInt(dr("ClientID")) + 0.1, cNode)
                    ClientID = CInt(dr("ClientID"))
                    ' A client with no matching permission row still gets an entry with mask 0, so
                    ' later ClientAccess checks find its key.
                    If dr.IsNull("Permission") = False Then
                        p.ClientPerm.Add(ClientID, Convert.ToInt64(dr("Permission")))
                    Else
                        p.ClientPerm.Add(ClientID, 0)
                    End If
                Next

            End If
            Try
                rs.Dispose()
            Catch
            End Try
            rs = Nothing
            ' Only locations in p.LocationList are fetched. A location whose client node does not
            ' exist is left out, and its computers are left out with it.
            rs = objdb.ExecuteDataTable("Select LocationID,ClientID,Name From Locations Where LocationID in (" + p.LocationList + ") order by name")
            Dim locNode As TreeNode
            If rs IsNot Nothing AndAlso rs.Tables(0).Rows.Count > 0 Then
                For Each dr As DataRow In rs.Tables(0).Rows
                    Name = dr("Name").ToString
                    If nodesByKey.ContainsKey(CInt(dr("clientID")) + 0.1) Then
                        cNode = DirectCast(nodesByKey(CInt(dr("clientID")) + 0.1), TreeNode)
                    Else
                        cNode = Nothing
                    End If
                    If cNode IsNot Nothing Then
                        locNode = cNode.Nodes.Add(Name)
                        With locNode
                            .Tag = dr("locationID")
                            .ImageIndex = 31
                            .SelectedImageIndex = 31
                        End With
                        nodesByKey.Add(CInt(dr("locationID")) + 0.2, locNode)

                    End If
                Next
            End If
            Try
                rs.Dispose()
            Catch
            End Try

            rs = Nothing

            ' Computers come from the user's UserSec rows. Servers sort first, because the LIKE
            ' test orders true ahead of false, then computers sort by name. UserSec.Permission is
            ' the computer's mask and is used as it stands.
            rs = objdb.ExecuteDataTable("select distinct Computers.ComputerID,LocationID,Computers.ClientID,Name,Usersec.Permission From Computers  JOIN UserSec ON UserSec.UserID=" + CStr(p.User.UserID) + " AND UserSec.ComputerID=Computers.ComputerID  order by OS LIKE '%server%' DESC, name;")

            If rs IsNot Nothing AndAlso rs.Tables(0).Rows.Count > 0 Then
                Dim compNode As TreeNode
                For Each dr As DataRow In rs.Tables(0).Rows
                    Name = dr("Name").ToString
                    If nodesByKey.ContainsKey(CInt(dr("locationID")) + 0.2) Then
                        locNode = DirectCast(nodesByKey(CInt(dr("locationID")) + 0.2), TreeNode)
                    Else
                        locNode = Nothing
                    End If
                    ' A computer whose location is not in the tree gets no node and no
                    ' ComputerPerm entry, so its rights appear nowhere.
                    If locNode IsNot Nothing Then
                        compNode = locNode.Nodes.Add(Name)
                        nodesByKey.Add(CInt(dr("ComputerID")) + 0.3, compNode)
                        Dim CompID As Integer = CInt(dr("computerID"))

                        ' The mask is stored before the ComputerAccess checks below, which read
                        ' it. A NULL Permission makes CLng throw, which ends the section through
                        ' the outer Catch.
                        p.ComputerPerm.Add(CompID, CLng(dr("Permission")))

                        With compNode
                            .Tag = CompID
                            .ImageIndex = 49
                            .SelectedImageIndex = .ImageIndex
                        End With
                        ' History and Scheduled Scripts children appear only when the computer's
                        ' mask grants the matching right. Both carry the computer ID in Tag.
                        If p.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.Read_History, CompID) = True Then

                            Dim ptr As TreeNode = compNode.Nodes.Add("History")
                            With ptr
                                .Tag = CompID
                                .ImageIndex = 33
                                .SelectedImageIndex = 33
                            End With

                        End If
                        If p.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.Schedule_Scripts, CompID) = True Then

                            Dim scriptsNode As TreeNode = compNode.Nodes.Add("Scheduled Scripts")
                            With scriptsNode
                                .Tag = CompID
                                .ImageIndex = 34
                                .SelectedImageIndex = 34
                            End With

                        End If

                    End If
                Next dr
            End If
            Try
                rs.Dispose()
            Catch
            End Try
            rs = Nothing
            'Contacts
            If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Contact_Access) = True Then
                ' Contacts are listed only with the Contact_Access right, and only for clients the
                ' user has UserSec rows for.
                rs = objdb.ExecuteDataTable("select DISTINCT contacts.ContactID, contacts.FirstName, contacts.LastName,Contacts.ClientID from contacts Join UserSec on UserSec.UserID=" + CStr(p.User.UserID) + " AND Contacts.ClientID=UserSec.ClientID Order by contacts.LastName,contacts.FirstName")
                If rs IsNot Nothing AndAlso rs.Tables(0).Rows.Count > 0 Then
                    For Each dr As DataRow In rs.Tables(0).Rows
                        Try
                            Dim contNode As TreeNode
                            ' A contact whose client is in the tree goes under that client's
                            ' Contacts child (child 0). Otherwise it goes under the Contacts root.
                            If nodesByKey.ContainsKey(CInt(dr("ClientID")) + 0.1) Then
                                contNode = DirectCast(nodesByKey(CInt(dr("ClientID")) + 0.1), TreeNode)
                                contNode = contNode.Nodes(0)
                            Else
                                contNode = Me.tvMain.Nodes(contactNode)
                            End If
                            ' The display text is the first name, a space, then the last name. Tag
                            ' holds the ContactID as an Integer.
                            Name = dr(1).ToString + " " + dr(2).ToString
                            contNode = contNode.Nodes.Add(Name)
                            With contNode
                                .Tag = CInt(dr(0))
                                .ImageIndex = 28
                                .SelectedImageIndex = 28
                            End With
                        Catch
                        End Try
                    Next dr
                End If
                Try
                    rs.Dispose()
                Catch
                End Try
                rs = Nothing
            End If
        Catch ex As Exception
            g_Logger.LogEventHandler("FillLientNodes ", ex)
        End Try
        'groups node must be a two level tree, but data is flat
        Try
            Me.tvMain.Nodes(GroupNode).ImageIndex = 37
            Me.tvMain.Nodes(GroupNode).SelectedImageIndex = 37
            Me.tvMain.Nodes(GroupNode).Nodes.Clear()
            ' Group masks are refilled here. Each group whose node gets added receives an entry,
            ' with 0 when its BIT_OR was NULL.
            p.GroupPerm.Clear()
            Dim hGrps As New Hashtable

            Dim rs As DataSet
            'Get the master groups
            rs = objdb.ExecuteDataTable("select GroupID,ParentID,Name,FullName,(Select BIT_OR(p.Permission) from Permissions p where p.permid=mastergroups.permissions and p.ClassID in (" + EvvaLinCommon.SqlHelper.IntegerListToCSV(p.User.UserClasses) + ") group by p.permid) as permission,Control,ControlID from mastergroups " & IIf(p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Group) = True, "", "Where FIND_IN_SET(GroupID,'" & p.Parents & p.AccessGroups & "')") & " ORDER BY DEPTH,FullName;")

            If rs IsNot Nothing AndAlso rs.Tables(0).Rows.Count > 0 Then
                For Each dr As DataRow In rs.Tables(0).Rows
                    Try
                        Dim GrpNod As TreeNode = Nothing
                        Dim GroupName As String = dr("Name").ToString
                        ' ParentID 0 attaches to the Groups root. If a row's parent was not
                        ' placed, GrpNod stays Nothing and Nodes.Add throws. The row's Catch then
                        ' skips it, and its descendants are skipped in turn.
                        If CInt(dr("ParentID")) = 0 Then
                            GrpNod = Me.tvMain.Nodes(GroupNode)
                        ElseIf hGrps.ContainsKey(CInt(dr("ParentID"))) Then
                            GrpNod = DirectCast(hGrps(CInt(dr("ParentID"))), TreeNode)
                        End If
                        Dim tmp As New TreeNode(GroupName)
                        GrpNod.Nodes.Add(tmp)
                        GrpNod = tmp
                        If dr.IsNull("Permission") = False Then

                            p.GroupPerm.Add(CInt(dr("GroupID")), Convert.ToInt64(dr("Permission")))
                        Else
                            p.GroupPerm.Add(CInt(dr("GroupID")), 0)
                        End If
                        With GrpNod
                            ' Wrapping both sides in commas makes the match exact. With
                            ' AccessGroups "4,12", the string ",4,12," contains ",12," but not
                            ' ",2,". Groups reached only as ancestors get a Nothing Tag, which
                            ' marks them as path nodes; the icon is the same in both cases.
                            If ("," & p.AccessGroups & ",").IndexOf("," & dr("GroupID").ToString & ",") > -1 Or p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Group) = True Then
                                .Tag = dr("GroupID").ToString
                                .ImageIndex = 37
                                .SelectedImageIndex = 37
                            Else
                                .Tag = Nothing
                                .ImageIndex = 37
                                .SelectedImageIndex = 37
                            End If
                        End With
                        ' hGrps maps GroupID to its node, both for child groups and for the group
                        ' computers placed below.
                        hGrps.Add(CInt(dr("GroupID")), GrpNod)
                    Catch
                    End Try
                Next dr
            End If
            Try
                rs.Dispose()
            Catch
            End Try
            rs = Nothing

            Dim groupComputers As DataSet
            ' Computers attach to groups through subgroups membership. Unless the user can view
            ' all groups, only memberships of p.AccessGroups are read, so groups reached only as
            ' ancestors stay empty. A computer in several listed groups appears under each of
            ' them.
            groupComputers = objdb.ExecuteDataTable("select computers.ComputerID,Computers.Name,GroupID from subgroups join computers Using (computerid)  " & IIf(p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_view_all_groups_clients) = True, "", "Where FIND_IN_SET(GroupID,'" & p.AccessGroups & "')") & " Order by OS LIKE '%server%' DESC,Computers.Name")
            If groupComputers IsNot Nothing AndAlso groupComputers.Tables(0).Rows.Count > 0 Then
                For Each dr As DataRow In groupComputers.Tables(0).Rows
                    Dim GrpNod As TreeNode = Nothing
                    If hGrps.ContainsKey(CInt(dr("GroupID"))) Then
                        GrpNod = DirectCast(hGrps(CInt(dr("GroupID"))), TreeNode)
                    Else
                        GrpNod = Nothing
                    End If
                    ' Memberships of groups that were not placed are skipped.
                    If GrpNod IsNot Nothing Then
                        Dim ComputerID As Integer = CInt(dr(0))
                        Dim Name As String = dr("Name").ToString
                        Dim compNode As TreeNode = GrpNod.Nodes.Add(Name)
                        ' Here Tag holds the ComputerID as a string, whereas computer nodes in the
                        ' client tree hold an Integer. Both use image 49, so AfterSelect handles
                        ' them the same way.
                        compNode.Tag = ComputerID.ToString

                        With compNode
                            .ImageIndex = 49
                            .SelectedImageIndex = .ImageIndex
                        End With

                    End If
                Next dr
            End If
            Try
                groupComputers.Dispose()
            Catch
            End Try
            groupComputers = Nothing
            hGrps.Clear()
            hGrps = Nothing

        Catch ex As Exception
            g_Logger.LogEventHandler("None", ex)
        End Try
        ' Add lists of tools, users, contacts, etc to their respective nodes.

        Try
            Dim t As TreeNode
            ' Users are listed under Admin child 0, and only with Can_add_remove_users. Without
            ' Can_view_all_users and with the LimitUsersToSameFolder setting on, the list shrinks
            ' to users who share the folder of p.User, the user being displayed.
            t = Me.tvMain.Nodes(AdminNode).Nodes(0)
            t.Nodes.Clear()
            If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_add_remove_users) = True Then
                Dim rs As DataSet
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_view_all_users) = False Then
                    If objConfig.Prop("LimitUsersToSameFolder", "False") = True Then
                        'Limit view of users to Folder
                        rs = objdb.ExecuteDataTable("select users.Name as username, users.UserID, users.Permissions,users.FolderID,userfolders.name as FolderName from users  left join userfolders on users.folderid=userfolders.folderid Where users.userid>0 AND Users.FolderID=(SELECT FolderID FROM Users WHERE USerID=" + p.User.UserID.ToString + ") order by userfolders.name,users.Name")
                    Else
                        rs = objdb.ExecuteDataTable("select users.Name as username, users.UserID, users.Permissions,users.FolderID,userfolders.name as FolderName from users  left join userfolders on users.folderid=userfolders.folderid Where users.userid>0 order by userfolders.name,users.Name")
                    End If
                Else
                    rs = objdb.ExecuteDataTable("select users.Name as username, users.UserID, users.Permissions,users.FolderID,userfolders.name as FolderName from users  left join userfolders on users.folderid=userfolders.folderid Where users.userid>0 order by userfolders.name,users.Name")
                End If


                If rs IsNot Nothing AndAlso rs.Tables(0).Rows.Count > 0 Then
                    For Each dr As DataRow In rs.Tables(0).Rows
                        Try
                            ' A row that fails is skipped. Tag holds the UserID as a string.
                            With t.Nodes.Add(dr("username").ToString)
                                .Tag = dr("UserID").ToString
                                .ImageIndex = 15
                                .SelectedImageIndex = 15
                            End With
                        Catch
                        End Try
                    Next dr
                End If
                Try
                    rs.Dispose()
                Catch
                End Try
                rs = Nothing
            End If
        Catch ex As Exception

        End Try
        Try
            Dim t As TreeNode
            t = Me.tvMain.Nodes(AdminNode).Nodes(1)
            With t
                .ImageIndex = 16
                .SelectedImageIndex = 16
                .Nodes.Clear()
            End With
            If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_use_tools) = True Then
                ' Tools come from the cached objCache.RSApps and are shown only with
                ' Can_use_tools. Tag holds the AppID.
                Dim rs As DataSet = objCache.RSApps
                If rs IsNot Nothing AndAlso rs.Tables(0).Rows.Count > 0 Then
                    For Each dr As DataRow In rs.Tables(0).Rows
                        With t.Nodes.Add(dr("Name").ToString)
                            .Tag = CInt(dr("AppID"))
                            .ImageIndex = 17
                            .SelectedImageIndex = 17
                        End With
                    Next
                End If
                Try
                    rs.Dispose()
                Catch
                End Try
                rs = Nothing
            End If
        Catch ex As Exception

        End Try
        'load custom commands
        Try
            Dim t As TreeNode
            t = Me.tvMain.Nodes(AdminNode).Nodes(4)
            t.Nodes.Clear()
            If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Script_Access) = True Then
                ' Custom commands come from the cache and are read by column position: column 0 is
                ' the display name and column 1 is the ID stored in Tag. The list is gated on
                ' Script_Access.
                Dim rs As DataSet = objCache.RSCustomCommands
                If rs IsNot Nothing AndAlso rs.Tables(0).Rows.Count > 0 Then
                    For Each dr As DataRow In rs.Tables(0).Rows
                        With t.Nodes.Add(dr(0).ToString)
                            .Tag = CInt(dr(1))
                            .ImageIndex = 21
                            .SelectedImageIndex = 21
                        End With

                    Next

                End If
                rs = Nothing
            End If
        Catch ex As Exception

        End Try

        'Schedules
        Try
            Dim t As TreeNode
            t = Me.tvMain.Nodes(AdminNode).Nodes(2)
            t.Nodes.Clear()
            ' Schedules come from the cache and are gated on Can_view_current_schedule. Tag holds
            ' the ScheduleID.
            If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_view_current_schedule) = True Then

                Dim rs As DataSet = objCache.RSSchedule
                If rs IsNot Nothing Then
                    If rs.Tables(0).Rows.Count > 0 Then
                        For Each dr As DataRow In rs.Tables(0).Rows
                            With t.Nodes.Add(dr("Name").ToString)
                                .Tag = CInt(dr("ScheduleID"))
                                .ImageIndex = 19
                                .SelectedImageIndex = 19

                            End With
                        Next
                    End If
                End If

                rs = Nothing
            End If
        Catch ex As Exception

        End Try
        'Templates
        Try
            Dim t As TreeNode
            t = Me.tvMain.Nodes(AdminNode).Nodes(5)
            t.Nodes.Clear()
            ' Templates use the same Can_view_current_schedule gate as schedules. Tag holds the
            ' TemplateID.
            If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_view_current_schedule) = True Then

                Dim rs As DataSet = objCache.RSTemplates
                If rs IsNot Nothing Then
                    If rs.Tables(0).Rows.Count > 0 Then
                        For Each dr As DataRow In rs.Tables(0).Rows
                            With t.Nodes.Add(dr("Name").ToString)
                                .Tag = CInt(dr("TemplateID"))
                                .ImageIndex = 25
                                .SelectedImageIndex = 25
                            End With
                        Next
                    End If
                End If
                rs = Nothing
            End If
        Catch ex As Exception

        End Try

        ' the root node for reports is child 3 of admin (2)
        Try
            Dim NodeIndex As Integer = 3
            Dim nod As TreeNode = Me.tvMain.Nodes(AdminNode).Nodes(NodeIndex)
            With nod
                .Nodes.Clear()
                .ImageIndex = 20
                .SelectedImageIndex = 20
            End With
            If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_view_reports) = True Then
                Dim ReportSet As DataSet = objCache.RSReports
                If ReportSet IsNot Nothing Then
                    If ReportSet.Tables(0).Rows.Count > 0 Then
                        For Each dr As DataRow In ReportSet.Tables(0).Rows
                            ' Underscores in report names are shown as spaces. Tag holds the
                            ' ReportID.
                            With nod.Nodes.Add(dr("Name").ToString.Replace("_", " "))
                                .Tag = CInt(dr("ReportID"))
                                .ImageIndex = 20
                                .SelectedImageIndex = 20
                            End With
                        Next
                    End If
                End If
                ReportSet = Nothing
            End If

        Catch ex As Exception
        End Try
        ' The pane shows global rights until a node is selected; AfterSelect then replaces this
        ' text.
        Dim ResultsStr As String = vbCrLf & "--- Globals ---" & vbCrLf
        If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Is_Super_Admin) = True Then
            ResultsStr &= "User Is Super Admin****" & vbCrLf
            ResultsStr &= "All Permissions and Client Limits are Disabled" & vbCrLf & vbCrLf
        End If
        If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_view_shared_hyperlinks) = True Then
            ResultsStr &= "Can View Shared Hyperlinks" & vbCrLf
        End If
        txtResults.Text = ResultsStr

    End Sub
    ''' <summary>
    ''' Builds a SQL condition that limits TableName rows to what P1 may see. It returns an empty
    ''' string for a super admin, when P1 holds the table's view-all right, when the ID list is
    ''' empty, or when anything throws. The table name picks the list and column: networkdevices
    ''' uses LocationList and LocationID, computers uses ComputerList and ComputerID, anything else
    ''' uses ClientList and ClientID. Example: TableName "Computers", ComputerList "3,9," and PreFix
    ''' "AND" give " AND Computers.ComputerID in (3,9) ".
    ''' </summary>
    Friend Function ClientWhere2(Optional ByVal PreFix As String = "", Optional ByVal crystal As Boolean = False, Optional ByVal TableName As String = "Computers", Optional ByVal Primary As Boolean = False, Optional ByVal P1 As EvvaLinCommon.PermissionsManager = Nothing) As String
        Dim strReturn As String
        Dim IDFieldName As String = "ClientID"
        Dim TempStr As String = ""
        Try
            If P1.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Is_Super_Admin) = True Then
                'User is a Super Administrator
                Return TempStr
            End If
            ' The comparison ignores case, but the emitted condition uses TableName exactly as
            ' passed.
            If TableName.ToLower = "networkdevices" Then
                If P1.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_view_all_net_monitors_for_comps_outside_groups) = True Then
                    Return TempStr
                Else
                    ' TrimEnd removes every trailing comma before the list goes inside IN (...).
                    TempStr = P1.LocationList.TrimEnd(CChar(","))
                    IDFieldName = "LocationID"
                End If
            ElseIf TableName.ToLower = "computers" Then
                If P1.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_view_all_groups_clients) = True Then
                    Return TempStr
                Else
                    TempStr = P1.ComputerList.TrimEnd(CChar(","))
                    IDFieldName = "ComputerID"
                End If
            Else
                If P1.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_view_all_locs_clients) = True Then
                    Return TempStr
                Else
                    TempStr = P1.ClientList.TrimEnd(CChar(","))
                End If
            End If

            If TempStr <> "" Then
                TempStr = " " & TableName & "." & IDFieldName & " in (" & TempStr & ") "
            End If

            If TempStr <> "" Then
                strReturn = " " & PreFix & TempStr
            Else
                strReturn = ""
            End If
        Catch
            Return ""
        End Try
        Return strReturn
    End Function

    Private Sub frmUserPerm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Saves the window bounds and reports the close to g_OpenWindows. Any error there is
        ' ignored, so it does not stop the form from closing.
        Try
            setObjectBounds(Me)
            g_OpenWindows.Close(sender, e)
        Catch
        End Try
    End Sub

    Private Sub tvMain_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvMain.AfterSelect
        ' The node's ImageIndex picks which rights to print, and its Tag supplies the object ID
        ' for the per-client and per-computer checks. Node kinds without a case here leave the
        ' pane empty: folders (62), groups (37), History (33), Scheduled Scripts (34) and the
        ' roots using 0, 14, 29 and 103.
        Dim t As TreeNode = tvMain.SelectedNode
        Dim ResultsStr As String = ""
        Select Case t.ImageIndex
            ' The Tools node (16) and a single tool (17) print the same system-wide rights.
            Case 16
                'Tools
                ResultsStr = vbCrLf & "--- Tools ---" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_use_tools) = True Then ResultsStr &= "Read and Use Tools" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_add_remove_tools) = True Then ResultsStr &= "Add and Edit Tools" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_delete_tools) = True Then ResultsStr &= "Delete Tools" & vbCrLf
            Case 17
                'Tool
                ResultsStr = vbCrLf & "--- Tools ---" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_use_tools) = True Then ResultsStr &= "Read and Use Tools" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_add_remove_tools) = True Then ResultsStr &= "Add and Edit Tools" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_delete_tools) = True Then ResultsStr &= "Delete Tools" & vbCrLf
            Case 15
                'Users
                ResultsStr = vbCrLf & "--- Users ---" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_add_remove_users) = True Then ResultsStr &= "Read User Accounts" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_Modify_Users) = True Then ResultsStr &= "Add and Edit Users" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_delete_users) = True Then ResultsStr &= "Delete Users" & vbCrLf
            Case 21
                'Custom Commands
                ResultsStr = vbCrLf & "--- Custom Commands ---" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Script_Access) = True Then ResultsStr &= "Read and Use Custom Commands" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Script_Modification) = True Then ResultsStr &= "Add and Edit Custom Commands" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Script_Deletion) = True Then ResultsStr &= "Delete Custom Commands" & vbCrLf
            Case 20
                'Reports
                ResultsStr = vbCrLf & "--- Reports ---" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_view_reports) = True Then ResultsStr &= "Read and Use Reports" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_add_edit_reports) = True Then ResultsStr &= "Add and Edit Reports" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_delete_reports) = True Then ResultsStr &= "Delete Reports" & vbCrLf
            Case 18, 19
                'Schedules
                ResultsStr = vbCrLf & "--- Schedules ---" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_view_current_schedule) = True Then ResultsStr &= "Read Schedules" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_modify_and_setup_schedules) = True Then ResultsStr &= "Add and Edit Schedules" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_delete_groups) = True Then ResultsStr &= "Delete Schedules" & vbCrLf
            Case 24, 25
                'Templates
                ResultsStr = vbCrLf & "--- Templates ---" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_view_current_schedule) = True Then ResultsStr &= "Read Templates" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_modify_and_setup_schedules) = True Then ResultsStr &= "Add and Edit Templates" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_delete_groups) = True Then ResultsStr &= "Delete Templates" & vbCrLf
            ' For a client node, Tag is its ClientID. It is checked against the mask that
            ' ClientPerm received during LoadUser for document, password, product key and project
            ' rights.
            Case 30
                'Client
                ResultsStr = vbCrLf & "--- Clients ---" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_view_clients) = True Then ResultsStr &= "Read Clients Information" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_modify_clients) = True Then ResultsStr &= "Add and Edit Clients" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Can_delete_clients) = True Then ResultsStr &= "Delete Clients" & vbCrLf
                ResultsStr &= vbCrLf & "--- Documents ---" & vbCrLf
                If p.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.Read_Documents, t.Tag) = True Then ResultsStr &= "Read Documents" & vbCrLf
                If p.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.Write_Documents, t.Tag) = True Then ResultsStr &= "Add and Edit Documents" & vbCrLf
                If p.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.Delete_Documents, t.Tag) = True Then ResultsStr &= "Delete Documents" & vbCrLf
                ResultsStr &= vbCrLf & "--- Passwords ---" & vbCrLf
                If p.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.Read_Passwords, t.Tag) = True Then ResultsStr &= "Read Passwords" & vbCrLf
                If p.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.Write_Passwords, t.Tag) = True Then ResultsStr &= "Add and Edit Passwords" & vbCrLf
                If p.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.Delete_Passwords, t.Tag) = True Then ResultsStr &= "Delete Passwords" & vbCrLf
                ResultsStr &= vbCrLf & "--- Product Keys ---" & vbCrLf
                If p.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.Read_Licenses, t.Tag) = True Then ResultsStr &= "Read Product Keys and Licensing" & vbCrLf
                If p.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.Write_Licenses, t.Tag) = True Then ResultsStr &= "Add and Edit Product Keys and Licensing" & vbCrLf
                If p.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.Delete_Licenses, t.Tag) = True Then ResultsStr &= "Delete  Product Keys and Licensing" & vbCrLf
                ResultsStr &= vbCrLf & "--- Projects ---" & vbCrLf
                If p.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.Read_Projects, t.Tag) = True Then ResultsStr &= "Read Projects" & vbCrLf
                If p.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.Write_Projects, t.Tag) = True Then ResultsStr &= "Add and Edit Projects" & vbCrLf
                If p.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.Delete_Projects, t.Tag) = True Then ResultsStr &= "Delete Projects" & vbCrLf

            Case 31
                'Location
                ResultsStr = vbCrLf & "--- Location ---" & vbCrLf
                ' A location node's parent is its client, so location rights are read from the
                ' client's mask.
                If p.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.Read_Location, t.Parent.Tag) = True Then ResultsStr &= "Read Location Information" & vbCrLf
                If p.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.Write_Location, t.Parent.Tag) = True Then ResultsStr &= "Add and Edit Locations" & vbCrLf
                If p.ClientAccess(EvvaLinCommon.PermissionsManager.ClientPermissions.Delete_Location, t.Parent.Tag) = True Then ResultsStr &= "Delete Locations" & vbCrLf
            ' Computer nodes from both trees land here. The Access right gates only the
            ' tool-specific lines (VNC, redirector, file explorer, registry, command prompt,
            ' sniffer, tool installs), and the remaining lines are checked regardless. The script
            ' scheduling lines also need the system Script_Access right.
            Case 49
                'Computers
                ResultsStr = vbCrLf & "--- " & t.Text & " ---" & vbCrLf
                'add special computer permission to results
                If p.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.Access, t.Tag) = True Then
                    ResultsStr &= "Sending Commands Allowed" & vbCrLf
                    If p.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.Use_VNC, t.Tag) = True Then
                        ResultsStr &= "VNC Allowed" & vbCrLf
                    End If
                    If p.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.Use_Redirector, t.Tag) = True Then
                        ResultsStr &= "Redirector Allowed" & vbCrLf
                    End If
                    If p.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.Use_FileExplorer, t.Tag) = True Then
                        ResultsStr &= "File Explorer Allowed" & vbCrLf
                    End If
                    If p.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.Use_Regedit, t.Tag) = True Then
                        ResultsStr &= "Registry Editor Allowed" & vbCrLf
                    End If
                    If p.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.Use_CMD, t.Tag) = True Then
                        ResultsStr &= "Command Prompt Allowed" & vbCrLf
                    End If
                    If p.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.Use_Sniffer, t.Tag) = True Then
                        ResultsStr &= "Network Sniffing Allowed" & vbCrLf
                    End If
                    If p.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.Install_Tools, t.Tag) = True Then
                        ResultsStr &= "Install Tools and Tweaks" & vbCrLf
                    End If
                Else
                    ResultsStr &= "Sending Commands Forbidden" & vbCrLf
                End If
                If p.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.Edit_Computer, t.Tag) = True Then
                    ResultsStr &= "Edit Computer Information" & vbCrLf
                End If
                If p.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.Edit_Template, t.Tag) = True Then
                    ResultsStr &= "Edit Template Configuration" & vbCrLf
                End If
                If p.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.Read_History, t.Tag) = True Then
                    ResultsStr &= "View History" & vbCrLf
                End If
                If p.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.Others_History, t.Tag) = True Then
                    ResultsStr &= "View Other Users Commands" & vbCrLf
                End If
                If p.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.Clear_Alerts, t.Tag) = True Then
                    ResultsStr &= "Clear Alerts" & vbCrLf
                End If
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Script_Access) = True Then
                    If p.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.Schedule_Scripts, t.Tag) = True Then
                        ResultsStr &= "Schedule Scripts" & vbCrLf
                    End If
                    If p.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.Remove_Scripts, t.Tag) = True Then
                        ResultsStr &= "Delete Scheduled Scripts" & vbCrLf
                    End If
                End If
                If p.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.Read_Network_Monitors, t.Tag) = True Then
                    ResultsStr &= "Read Network Monitors" & vbCrLf
                End If
                If p.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.Can_Add_and_Edit_Network_Monitors, t.Tag) = True Then
                    ResultsStr &= "Add and Edit Network Monitors" & vbCrLf
                End If
                If p.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.Can_Remove_Network_Monitors, t.Tag) = True Then
                    ResultsStr &= "Delete Network Monitors" & vbCrLf
                End If
            ' Image 63 covers both the Scripts root and each script, and the rights printed are
            ' system-wide rather than per script.
            Case 63
                'Scripts
                ResultsStr = vbCrLf & "--- Scripts ---" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Script_Access) = True Then ResultsStr &= "Read and Use Scripts" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Script_Modification) = True Then ResultsStr &= "Add and Edit Scripts" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Script_Deletion) = True Then ResultsStr &= "Delete Scripts" & vbCrLf
            ' 27 is the Contacts root or a client's Contacts child, and 28 is a single contact.
            ' All of them print the same system-wide rights.
            Case 27, 28
                'Contacts
                ResultsStr = vbCrLf & "--- Contacts ---" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Contact_Access) = True Then ResultsStr &= "Read Contact Information" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Contact_Modification) = True Then ResultsStr &= "Add and Edit Contacts" & vbCrLf
                If p.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Contact_Deletion) = True Then ResultsStr &= "Delete Contacts" & vbCrLf
        End Select
        txtResults.Text = ResultsStr
    End Sub

    Private Sub frmUserPerm_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Try
            ' F5 rebuilds the tree for the current user, creating a fresh PermissionsManager. F6
            ' and F8 close the form, and F1 opens help for it. F2, F3, F4 and F7 are caught but do
            ' nothing.
            Select Case e.KeyCode
                Case Keys.F5
                    LoadUser(m_UserId)
                Case Keys.F8
                    Me.Close()
                Case Keys.F6
                    Me.Close()
                Case Keys.F1
                    OpenHelp(Me.Name)
                Case Keys.F2
                Case Keys.F3
                Case Keys.F4
                Case Keys.F7

            End Select
        Catch
        End Try
    End Sub
End Class
