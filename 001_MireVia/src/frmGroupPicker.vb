Imports System.Text.RegularExpressions
Imports EvvaLinCommon

''' <summary>
''' Form showing a checkable list, either of groups linked to a computer, client or location, or of
''' client locations for a computer. Each check or uncheck is confirmed, written to the database at
''' once, and then the list is reloaded.
''' </summary>
Public Class frmGroupPicker
    ''' <summary>
    ''' Chooses which list Load_List builds and which branch Item_Checked takes: group membership or
    ''' a computer's location.
    ''' </summary>
    Enum ListType
        Groups = 0
        Locations = 1
    End Enum

    ''' <summary>
    ''' Says what m_ObjectID refers to. In Load_List, Group has no query of its own, so its list
    ''' loads with no rows checked.
    ''' </summary>
    Enum ObjectType
        Group = 0
        Client = 1
        Location = 2
        Computer = 3
    End Enum

    Dim m_ListType As ListType
    Dim m_ObjectType As ObjectType
    ''' <summary>
    ''' Guard that is True while code fills or changes the list. It makes Item_Checked ignore the
    ''' ItemChecked events raised when Checked is set programmatically, so those events cause no
    ''' prompts and no database writes.
    ''' </summary>
    Dim m_ItemEdit As Boolean = False

    ''' <summary>
    ''' Must be above zero, or the Load handler closes the form instead of filling the list.
    ''' </summary>
    Dim m_ObjectID As Int32

    Public Sub New(objectID As Int32, Optional listtype As ListType = ListType.Groups, Optional ByVal objecttype As ObjectType = ObjectType.Computer)
        InitializeComponent()
        m_ListType = listtype
        m_ObjectType = objecttype
        m_ObjectID = objectID
    End Sub

    Private Sub frmGroupPicker_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        g_OpenWindows.Close(sender, e)
    End Sub

    Private Sub frmGroupPicker_Load(sender As Object, e As EventArgs) Handles Me.Load
        Settings.getObjectBounds(Me)

        If m_ObjectID > 0 Then
            Load_List(m_ObjectID, m_ListType, m_ObjectType)
        Else
            Me.Close()
        End If
        Select Case m_ListType
            Case ListType.Groups
                Text = "Edit Groups for "
            Case ListType.Locations
                Text = "Change Location for "
        End Select

        Select Case m_ObjectType
            Case ObjectType.Group
                Text &= getGroupName(m_ObjectID)
            Case ObjectType.Client
                Text &= getClientName(m_ObjectID, "Not Selected")
            Case ObjectType.Location
                Text &= getLocationName(m_ObjectID, "Not Selected")
            Case ObjectType.Computer
                Text &= getComputerName(m_ObjectID)
        End Select

        ' Attached only after the first fill. The checks set during that load therefore never
        ' reach Item_Checked, and later reloads rely on m_ItemEdit instead.
        AddHandler lstMain.ItemChecked, AddressOf Item_Checked

    End Sub

    ''' <summary>
    ''' Clears all columns and items, builds the columns and rows for the chosen list type, then
    ''' checks and bolds each row whose ID appears in ObjectList. m_ItemEdit stays True throughout
    ''' and is reset at the end.
    ''' </summary>
    Sub Load_List(objectID As Int32, listType As ListType, objectType As ObjectType)
        Dim Dr As DataRow
        Dim ClientID As Integer
        Dim ClientName, LocationName As String
        Dim LocationID As Integer
        Dim Sql As String = ""
        Dim ObjectList As ArrayList
        m_ItemEdit = True
        ObjectList = New ArrayList
        lstMain.Clear()

        Select Case listType
            Case ListType.Groups
                Me.Icon = My.Resources.groups2
                Select Case objectType
                    Case ObjectType.Computer
                        ' Computer membership comes from subgroups. Clients and locations are
                        ' linked through mastergroups rows tagged with control 1 or 2, the same
                        ' values Item_Checked writes when it creates a link.
                        ObjectList = objDBFrm.GetValues("select GroupID from subgroups where ComputerID=" & objectID)
                    Case ObjectType.Client
                        ObjectList = objDBFrm.GetValues("select GroupID from mastergroups where controlID=" & objectID & " and control=1")
                    Case ObjectType.Location
                        ObjectList = objDBFrm.GetValues("select GroupID from mastergroups where controlID=" & objectID & " and control=2")
                End Select
                ' GetValues can yield Nothing, so an empty list takes its place and the Contains
                ' calls below still work.
                If ObjectList Is Nothing Then ObjectList = New ArrayList

                ' Excludes groups with an AutoJoinScript, and ORs together the permission bits
                ' granted to any of the user's classes. Without AllGroups access, only GroupIDs
                ' found in the concatenated Parents and AccessGroups list are shown. Ordering by
                ' FullName puts a dotted parent path such as "A" before its child "A.B".
                Sql = "select GroupID,ParentID,Name,FullName,Notes,(Select BIT_OR(p.Permission) from Permissions p where p.permid=mastergroups.permissions and p.ClassID in (" & SqlHelper.IntegerListToCSV(g_Permissions.User.UserClasses) & ")" & " group by p.permid) as permission,Control,ControlID from mastergroups" & _
                                " Where AutoJoinScript=0 " & IIf(g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.AllGroups), "", "AND FIND_IN_SET(GroupID,'" & g_Permissions.Parents & g_Permissions.AccessGroups & "')") & " ORDER BY FullName, ParentID, GroupID, depth;"
                Using RSGroups As DataSet = objDBFrm.ExecuteDataTable(Sql)
                    If RSGroups IsNot Nothing AndAlso RSGroups.Tables(0).Rows.Count > 0 Then
                        With lstMain
                            .BeginUpdate()
                            .SuspendLayout()
                            ' The name column takes the form width minus 250, but never less than
                            ' 100; a width of 600 gives 350, and a width of 300 gives 100. The
                            ' zero-width columns carry the IDs that Item_Checked reads back.
                            .Columns.Add("Group Name", Math.Max(100, Me.Width - 250), HorizontalAlignment.Left)
                            .Columns.Add("Notes", 200, HorizontalAlignment.Left)
                            .Columns.Add("GroupID", 0, HorizontalAlignment.Left)
                            .Columns.Add("ParentID", 0, HorizontalAlignment.Left)
                        End With
                        Dim Item As ListViewItem
                        For Each Dr In RSGroups.Tables(0).Rows
                            m_ItemEdit = True
                            Item = lstMain.Items.Add(CStr(Dr.Item("FullName")))
                            ' Item.Name names the item's first subitem. Item_Checked uses that
                            ' key, SubItems("FullName"), to get the group's full path, and finds
                            ' GroupID and ParentID by the subitem names set below.
                            Item.Name = "FullName"
                            Item.SubItems.Add(CStr(Dr.Item("Notes"))).Name = "Notes"
                            Item.SubItems.Add(CStr(Dr.Item("GroupID"))).Name = "GroupID"
                            Item.SubItems.Add(CStr(Dr.Item("ParentID"))).Name = "ParentID"
                            ' The match is on text, so the IDs are compared in their string form.
                            If ObjectList.Contains(Dr.Item("GroupID").ToString) Then
                                Item.Checked = True
                                ' Bold marks rows that were already linked when the list loaded.
                                Item.Font = New Font(Item.Font, FontStyle.Bold)
                            End If
                        Next

                        With lstMain
                            .View = View.Details
                            .HeaderStyle = ColumnHeaderStyle.Clickable
                            .CheckBoxes = True
                            .FullRowSelect = True
                            .ShowGroups = False
                            .Scrollable = True
                            .ResumeLayout()
                            .EndUpdate()
                        End With

                    End If
                End Using
            Case ListType.Locations
                Me.Icon = My.Resources.Locations
                ' Reads the computer's current LocationID; this holds whatever ObjectType was
                ' passed.
                ObjectList = objDBFrm.GetValues("select LocationID from computers where ComputerID=" & objectID)
                ' Rows come from the cached locations. If the cache is missing or empty, the list
                ' stays empty with no columns.
                If objCache IsNot Nothing AndAlso SqlHelper.IsDataSetPopulated(objCache.RSLocations) Then
                    With Me.lstMain
                        .BeginUpdate()
                        .SuspendLayout()
                        .Columns.Add("    Client", 200, HorizontalAlignment.Left)
                        .Columns.Add("Location", 200, HorizontalAlignment.Left)
                        .Columns.Add("LocationID", 0, HorizontalAlignment.Left)
                        .Columns.Add("ClientID", 0, HorizontalAlignment.Left)
                    End With
                    Dim Item As ListViewItem
                    For Each dr In objCache.RSLocations.Tables(0).Rows

                        ClientID = CInt(dr.Item("ClientID"))
                        LocationName = CStr(dr.Item("Name"))
                        LocationID = CInt(dr.Item("LocationID"))
                        ' The client column text is looked up from the cache by the location's
                        ' ClientID.
                        ClientName = CStr(objCache.Clients(ClientID))

                        m_ItemEdit = True
                        Item = lstMain.Items.Add(ClientName)
                        Item.Name = "Name"
                        Item.SubItems.Add(LocationName).Name = "CLName"
                        Item.SubItems.Add(LocationID.ToString).Name = "LocationID"
                        Item.SubItems.Add(ClientID.ToString).Name = "ClientID"

                        If ObjectList.Contains(LocationID.ToString) Then
                            Item.Checked = True
                            Item.Font = New Font(Item.Font, FontStyle.Bold)
                        End If
                    Next

                    With lstMain
                        .View = View.Details
                        .HeaderStyle = ColumnHeaderStyle.Clickable
                        .CheckBoxes = True
                        .FullRowSelect = True
                        .ShowGroups = False
                        .Scrollable = True
                        ' Ascending sort orders rows by their item text, which is the client name.
                        .Sorting = SortOrder.Ascending
                        .EndUpdate()
                        .ResumeLayout()
                    End With

                End If
        End Select
        ObjectList.Clear()
        ObjectList = Nothing
        ' Lowers the guard so the user's own clicks are handled again.
        m_ItemEdit = False
    End Sub


    ''' <summary>
    ''' Handles user checks. Unchecking removes a link and checking adds one, each after a Yes/No
    ''' prompt. A declined prompt restores the previous state while the guard is up, so the revert
    ''' does not re-enter this handler.
    ''' </summary>
    Private Sub Item_Checked(sender As Object, e As ItemCheckedEventArgs)
        If m_ItemEdit Then Exit Sub
        m_ItemEdit = True

        If e.Item.Checked = False Then
            Select Case m_ListType
                Case ListType.Groups
                    Dim Msg As String = ""
                    Select Case m_ObjectType
                        Case ObjectType.Computer
                            Msg = "Remove this Computer from the Group?"
                        Case ObjectType.Client
                            Msg = "Unlink this Client from the Group?"
                        Case ObjectType.Location
                            Msg = "Unlink this Location from the Group?"
                    End Select
                    If MsgBox(Msg, MsgBoxStyle.YesNo, "Remove From Group?") = MsgBoxResult.Yes Then

                        ' A computer link is a subgroups row. A client or location link is the
                        ' checked group itself, created by the check branch below, so unlinking
                        ' deletes that group through DeleteGroup. The TreeNode only carries the
                        ' name and ID passed to DeleteGroup.
                        If m_ObjectType = ObjectType.Computer Then
                            objDBFrm.Execute("Delete From SubGroups Where GroupID=" & e.Item.SubItems("GroupID").Text & " and ComputerID=" & m_ObjectID.ToString)
                        Else
                            Dim Node As New TreeNode(e.Item.SubItems("FullName").Text)
                            Node.Tag = CInt(e.Item.SubItems("GroupID").Text)
                            If DeleteGroup(CInt(Node.Tag), Node.Text) Then
                                Node.Remove()
                            End If
                            Node = Nothing
                        End If
                        ' Reloading rebuilds the checks and bold marks from the stored data rather
                        ' than from the clicked state.
                        FullTreeRefresh()
                        Load_List(m_ObjectID, m_ListType, m_ObjectType)
                    Else
                        e.Item.Checked = True
                    End If
                    Msg = Nothing
                Case ListType.Locations
                    ' A location cannot be unchecked. The computer is moved only by checking
                    ' another row, so the check is always restored.
                    e.Item.Checked = True
            End Select

        Else

            Select Case m_ListType
                Case ListType.Groups
                    Select Case m_ObjectType
                        Case ObjectType.Computer
                            If MsgBox("Add Computer to Group?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                ' Adds the membership row, queues agent command 16, then calls
                                ' sp_fixmastergroups with the group and computer IDs, in that
                                ' order.
                                objDBFrm.Execute("insert into subgroups (GroupID, ComputerID) Values(" & CheckString(e.Item.SubItems("GroupID").Text, ",", True) & CheckString(CStr(m_ObjectID), ")", True))
                                objDBFrm.Execute("INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (16, '');")
                                objDBFrm.Execute("call sp_fixmastergroups(" & CheckString(e.Item.SubItems("GroupID").Text, ",", True) & CheckString(CStr(m_ObjectID), ");", True) & "")
                                FullTreeRefresh()
                                Load_List(m_ObjectID, m_ListType, m_ObjectType)
                            Else
                                e.Item.Checked = False
                            End If
                        ' Linking creates a new child group under the checked row, named after the
                        ' client or location and tagged with Control and ControlID.
                        Case ObjectType.Client, ObjectType.Location
                            Dim Msg As String = ""
                            If m_ObjectType = ObjectType.Client Then
                                Msg = getClientName(m_ObjectID, "Not Selected")
                            End If
                            If m_ObjectType = ObjectType.Location Then
                                Msg = getLocationName(m_ObjectID, "Not Selected")
                            End If
                            If MsgBox("Link " & Msg & " to this Group?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                Dim Depth As Integer = 0
                                Try
                                    ' Depth is the number of dots in the parent's full name plus
                                    ' one; a parent named "Sites.East" has one dot, so the new
                                    ' child gets depth 2.
                                    Depth = Regex.Matches(e.Item.SubItems("FullName").Text, "\.").Count + 1
                                Catch ex As Exception
                                    MsgBox(ex.Message)
                                End Try

                                Dim NewGroupID As Integer
                                ' Copies fields from the parent row. Parents becomes the parent's
                                ' Parents plus its GroupID (",3," under group 7 becomes ",3,7,"),
                                ' and FullName becomes the parent's FullName plus "." plus the
                                ' name. Children starts as ",", and Master is 2. A result above
                                ' zero is treated as the new GroupID.
                                NewGroupID = objDBFrm.ExecuteSQLL("Insert into MasterGroups (ParentID,Parents,Name,Depth,fullname,Children,GroupType,Master,`GUID`) (select GroupID,COnvert(CONCAT(Parents,GroupID,',') using latin1),'" & CheckString(Msg, "", True) & "'," & Depth & ",Convert(CONCAT(Fullname,'." & CheckString(Msg, "", True) & "') using latin1),',',GroupType,2,uuid() from MasterGroups where GroupID=" & e.Item.SubItems("GroupID").Text & ");")
                                If NewGroupID > 0 Then
                                    Dim ControlType As String = ""
                                    If m_ObjectType = ObjectType.Client Then ControlType = "1"
                                    If m_ObjectType = ObjectType.Location Then ControlType = "2"
                                    ' Control 1 or 2 matches the values Load_List queries, so this
                                    ' group shows as checked after the reload.
                                    objDBFrm.Execute("Update MasterGroups Set Control=" & ControlType & ",ControlID=" & m_ObjectID & " Where GroupID=" & NewGroupID & ";")
                                    ' Trims the new group's Parents (",3,7," becomes "3,7") and
                                    ' appends the new ID with a trailing comma to the Children of
                                    ' each listed ancestor; with a new ID of 15, each gets "15,".
                                    objDBFrm.Execute("Update MasterGroups Set Children=CONCAT(Children,'" & NewGroupID & ",')  Where FIND_IN_SET(GroupID,'" & objDBFrm.GetValue("Select Parents from MasterGroups where groupID=" & NewGroupID & ";", "-9999").TrimStart(",").TrimEnd(",") & "');")
                                    ControlType = Nothing
                                End If
                                NewGroupID = Nothing
                                Depth = Nothing
                                FullTreeRefresh()
                                Load_List(m_ObjectID, m_ListType, m_ObjectType)
                            Else
                                e.Item.Checked = False
                            End If
                            Msg = Nothing
                    End Select
                Case ListType.Locations
                    If MsgBox("Move Computer to Location?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        ' Updates the computer's location and client and its product keys' client.
                        ' It then queues two command-105 rows whose parameters are "2" plus the
                        ' ClientID and "3" plus the LocationID; ClientID 12 gives '212'.
                        objDBFrm.Execute("update computers set LocationID=" & e.Item.SubItems("LocationID").Text & ", ClientID=" & e.Item.SubItems("ClientID").Text & " where ComputerID=" & m_ObjectID)
                        objDBFrm.Execute("Update ProductKeys Set ClientID=" & e.Item.SubItems("ClientID").Text & " Where ComputerID=" & m_ObjectID)
                        objDBFrm.Execute("insert into commands (command,parameters,computerid) values(105,'2" & e.Item.SubItems("ClientID").Text & "' ," & m_ObjectID & ");")
                        objDBFrm.Execute("insert into commands (command,parameters,computerid) values(105,'3" & e.Item.SubItems("LocationID").Text & "' ," & m_ObjectID & ");")

                        ' Unchecks every other checked row so that one location stays checked. The
                        ' guard is still up, so these changes raise no prompts.
                        For Each item As ListViewItem In CType(sender, ListView).Items
                            If item Is Nothing Then Exit For
                            If item.Checked = True And item IsNot e.Item Then
                                item.Checked = False
                            End If
                        Next
                        FullTreeRefresh()
                        Load_List(m_ObjectID, m_ListType, m_ObjectType)
                    Else
                        e.Item.Checked = False
                    End If
            End Select
        End If
        ' Lowered only after every reload and revert above, so none of their events were handled.
        m_ItemEdit = False

    End Sub

End Class
