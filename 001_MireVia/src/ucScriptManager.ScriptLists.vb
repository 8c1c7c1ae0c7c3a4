' Implements the script manager control's script tree and two of its database-backed lists. On
' load it builds the tree's context menu, then fills the tree from the cached folder dataset and
' the cached script dataset. Folders are linked to their parents through a hashtable keyed by
' FolderID, and scripts are then hung under those folder nodes. The running-scripts and script-log
' loaders each build a LabListViewProperties query from a field list, a join body and a WHERE
' clause. That clause is assembled from the filter combos and getScriptFilter, and the result is
' handed to a LabListView that does the querying. m_isLoading is raised in the constructor and
' lowered only once the tree is filled.
Imports MireVia.modMain
Imports ILabListView = EvvaLin.Interfaces.ILabListView
Imports IxbeDor
Imports EvvaLin.Areas.CloudWorker

Partial Public Class ucScriptManager
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        ' Set before InitializeComponent so the flag is already True while the designer wires up
        ' controls and until ucScriptManager_Load finishes filling the tree.
        m_isLoading = True
        InitializeComponent()
    End Sub

#Region "Admin Form"

    ''' <summary>
    ''' Drops the control's references to its menu and tracked nodes and resets the ID-display and
    ''' loading flags once the control is disposed.
    ''' </summary>
    Private Sub ucScriptManager_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        m_ShowIDs = False
        m_isLoading = False
        m_checkedNode = Nothing
        m_copiedNode = Nothing
        m_mnuScripts = Nothing
    End Sub

    Private Sub ucScriptManager_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The two debug tabs are removed from the tab control on every load; the empty Catch
            ' keeps a failed removal from stopping the rest of the load.
            tcMain.TabPages.Remove(tpDebug)
            tcMain.TabPages.Remove(tpNewDebug)
        Catch ex As Exception

        End Try
        ' The menu is built before the tree is filled, so the tree already carries its context
        ' menu when the nodes appear.
        buildMenus()

        LoadScriptList()
        ' The loading flag is lowered only after LoadScriptList returns, so it spans the whole
        ' tree fill.
        m_isLoading = False

        ' Runs the tab click handler with the load's own arguments so the currently selected tab
        ' gets its content without a real click.
        tcMain_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Initializes Menu for script management
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub buildMenus()
        ' A new ContextMenuStrip is created on each call, replacing any earlier one held in
        ' m_mnuScripts.
        m_mnuScripts = New ContextMenuStrip()
        ' All items share MenuHandler; the last argument gives each a distinct Name, and that name
        ' is what can tell the items apart inside the shared handler.
        Dim mnuScriptNew As ToolStripItem = New ToolStripMenuItem("Add New Script", My.Resources.Script_New, AddressOf MenuHandler, "mnuScriptNew")
        m_mnuScripts.Items.Add(mnuScriptNew)
        Dim mnuScriptEdit As ToolStripItem = New ToolStripMenuItem("Modify Script", My.Resources.Script_Edit, AddressOf MenuHandler, "mnuScriptEdit")
        m_mnuScripts.Items.Add(mnuScriptEdit)
        ' Adding the text "-" to a ToolStripItemCollection inserts a separator rather than a
        ' clickable item.
        m_mnuScripts.Items.Add("-")
        Dim mnuFolderNew As ToolStripItem = New ToolStripMenuItem("Add New Folder", My.Resources.ScriptFolder_New, AddressOf MenuHandler, "mnuFolderNew")
        m_mnuScripts.Items.Add(mnuFolderNew)
        m_mnuScripts.Items.Add("-")
        Dim mnuCopy As ToolStripItem = New ToolStripMenuItem("Copy ", My.Resources.Script_Copy, AddressOf MenuHandler, "mnuCopy")
        m_mnuScripts.Items.Add(mnuCopy)
        Dim mnuPaste As ToolStripItem = New ToolStripMenuItem("Paste ", My.Resources.Script_Paste, AddressOf MenuHandler, "mnuPaste")
        m_mnuScripts.Items.Add(mnuPaste)
        m_mnuScripts.Items.Add("-")
        Dim mnuDelete As ToolStripItem = New ToolStripMenuItem("Delete ", My.Resources.Delete_002, AddressOf MenuHandler, "mnuDelete")
        m_mnuScripts.Items.Add(mnuDelete)
        Dim mnuRename As ToolStripItem = New ToolStripMenuItem("Rename", Nothing, AddressOf MenuHandler, "mnuRename")
        m_mnuScripts.Items.Add(mnuRename)

        ' Clearing these locals only drops the local references; the items stay owned by
        ' m_mnuScripts.
        mnuScriptNew = Nothing
        mnuScriptEdit = Nothing
        mnuFolderNew = Nothing
        mnuCopy = Nothing
        mnuPaste = Nothing
        mnuDelete = Nothing
        mnuRename = Nothing

        ' Attaching the strip to treeMain makes it the right-click menu for every node in the
        ' script tree.
        treeMain.ContextMenuStrip = m_mnuScripts
    End Sub


    ''' <summary>
    ''' Load Script List into Script Manager window
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadScriptList()
        Cursor = Cursors.WaitCursor

        ' Without the ScriptConfidentiality permission the method returns with the cursor restored
        ' and the tree left exactly as it was.
        If Not g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.ScriptConfidentiality) Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        If objFrmMain IsNot Nothing Then treeMain.ImageList = objFrmMain.imgListNav

        Dim objFolders As DataSet
        ' Maps each folder's integer FolderID to its TreeNode so later folder rows and script rows
        ' can find their parent node.
        Dim openedDirs As New System.Collections.Hashtable
        Dim I As Integer

#Region "folders"
        objFolders = objCache.RSScriptFolders
        If objFolders IsNot Nothing Then
            If objFolders.Tables(0).Rows.Count > 0 Then
                ' The root's children are cleared only when at least one folder row exists.
                treeMain.Nodes(0).Nodes.Clear()
                Dim parentNode As TreeNode = Nothing
                Dim mnuItem As MenuItem = Nothing
                Dim currentNodeName As String = ""
                Dim nxtNode As TreeNode

                For Each ObjDSRow As DataRow In objFolders.Tables(0).Rows
                    Try
                        ' A parent is found only if its row came earlier in the dataset; otherwise
                        ' the folder is placed directly under the root node. For example, if a
                        ' child folder with ParentID 5 is read before folder 5, it lands under the
                        ' root.
                        If openedDirs.ContainsKey(CInt(ObjDSRow("ParentID"))) = True Then
                            parentNode = DirectCast(openedDirs.Item(CInt(ObjDSRow("ParentID"))), TreeNode)
                        Else
                            parentNode = treeMain.Nodes(0)
                        End If

                        nxtNode = New TreeNode(ObjDSRow("Name").ToString)
                        ' Inserting at index 0 reverses row order among siblings. Rows A then B
                        ' under the same parent display as B above A.
                        parentNode.Nodes.Insert(0, nxtNode)
                        parentNode = nxtNode
                        With parentNode
                            .Tag = ObjDSRow("FolderID").ToString
                            ' Folder nodes use image 95 from the navigation image list for both
                            ' normal and selected states, while scripts below use 63.
                            .ImageIndex = 95
                            .SelectedImageIndex = 95
                        End With
                        ' A duplicate FolderID makes Hashtable.Add throw, and the empty Catch
                        ' swallows it. The duplicate node stays in the tree, but later children
                        ' attach to the first node registered under that ID.
                        openedDirs.Add(CInt(ObjDSRow("FolderID")), parentNode)
                    Catch
                    End Try
                Next

                currentNodeName = Nothing
                mnuItem = Nothing
                parentNode = Nothing

                Try
                    objFolders.Dispose()
                Catch
                End Try
            End If
        End If
        objFolders = Nothing

#End Region

#Region "scripts"
        Dim objscripts As DataSet = objCache.RSScriptsEdit

        If objscripts IsNot Nothing Then
            If objscripts.Tables(0).Rows.Count > 0 Then
                Dim parentNode As TreeNode
                Dim sNodeName As String
                Dim nxtNode As TreeNode
                For Each ObjDSRow As DataRow In objscripts.Tables(0).Rows
                    ' The node tag comes from the row's first column, not from the named ScriptID
                    ' column used in the label.
                    I = CInt(ObjDSRow(0))

                    ' Scripts whose FolderID matched no loaded folder fall back to the root node.
                    If openedDirs.ContainsKey(CInt(ObjDSRow("FolderID"))) = True Then
                        parentNode = DirectCast(openedDirs.Item(CInt(ObjDSRow("FolderID"))), TreeNode)
                    Else
                        parentNode = treeMain.Nodes(0)
                    End If


                    ' With m_ShowIDs set, a script named Backup with ScriptID 42 is labelled
                    ' "Backup (42)".
                    If m_ShowIDs = True Then
                        sNodeName = ObjDSRow("Name").ToString & " (" & ObjDSRow("ScriptID").ToString & ")"
                    Else
                        sNodeName = ObjDSRow("Name").ToString
                    End If

                    ' Nodes.Add appends, so scripts follow the folders already placed under the
                    ' same parent and keep their dataset order.
                    nxtNode = parentNode.Nodes.Add(sNodeName)
                    With nxtNode
                        .Tag = I.ToString
                        .ImageIndex = 63
                        .SelectedImageIndex = 63
                    End With
                Next

                Try
                Catch
                    objscripts.Dispose()
                End Try
            End If
        End If

        ' The folder lookup is needed only during this fill and is emptied before the tree is
        ' passed on.
        openedDirs.Clear()

#End Region

#Region "nodes"

        ' Called after both loops so it receives the complete tree of folders and scripts.
        objConfig.getExpandedNodes(treeMain)

#End Region

        cbxFilterType.SelectedIndex = 0
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Passes the selected filter item's ID, the filter type text and the script filter straight to
    ''' the scheduled-scripts list, which does its own loading.
    ''' </summary>
    Private Sub loadScheduledScripts(Optional ByVal whereChanged As Boolean = False)
        Cursor = Cursors.WaitCursor
        lstScheduledScripts.loadScheduledScripts(GetIDFromCombo(cbxFilterItem), cbxFilterType.Text, getScriptFilter)
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Generates the SQL for the Running Scripts tab
    ''' </summary>
    ''' <param name="whereChanged">Determines whether or not there was a change in the select filtering options.</param>
    ''' <remarks></remarks>
    Private Sub loadRunningScripts(labList As LabListView, Optional ByVal whereChanged As Boolean = False)
        Cursor = Cursors.WaitCursor
        ' When the list is already bound to a database and the filters have not changed, it only
        ' re-runs its existing query and the properties below are not rebuilt.
        If labList.m_objdb IsNot Nothing AndAlso Not whereChanged Then
            labList.RefreshList()
            Cursor = Cursors.Default
            Exit Sub
        End If
        Dim objProps As New EvvaLin.Interfaces.ILabListView.LabListViewProperties

        ' Lists whose control name contains "Debug" get their own settings name, so the debug list
        ' and the normal list store their layouts separately.
        If labList.Name.Contains("Debug") Then
            objProps.settingsName = "Script Manager - Debug Running Scripts"
        Else
            objProps.settingsName = "Script Manager - Running Scripts"
        End If
        ' g_UsingPackedScripts chooses which script table the query reads names, version, GUID and
        ' notes from: LT_Scripts when set, Scripts otherwise. Both branches expose the same column
        ' aliases.
        If g_UsingPackedScripts Then
            '105.280.6119.x and up has a packed LT_Scripts table
            objProps.fieldlist = "clients.name as `Client Name`," &
                "locations.name as `Location Name`," &
                    "Computers.Name as `Agent Name`," &
                    "'' as `Group Name`," &
                "Convert(CONCAT(ifnull(CONCAT(scriptfolders.Name;;'\\');;'');;ifnull(CONCAT(LT_scripts.ScriptName;;'\\');;'');;LT_scripts.ScriptName;;CHAR(0);;lt_scripts.scriptid) Using Latin1) as `Script Name`," &
                    "LT_Scripts.Version as `Script Version`," &
                    "LT_Scripts.GUID as `Script GUID`," &
                    " LT_Scripts.Notes as `Script Notes`," &
                    " IF(LT_scripts.ComputerScript=1;;'No';;'Yes') as `Script Client Only`," &
                    "ScriptFolders.Name as `Script Folder`," &
                    "RunningScripts.`Start` as `Script Start`," &
                    "IF(RunningScripts.Running=1;;'Running';;'Waiting') as `Script Running`"

            ' Only these aliases are listed as columns; the other aliased fields in the field list
            ' are queried but are not among them.
            objProps.columnlist = "Client Name,Location Name,Agent Name,Script Name,Script Start,Script Running,Script Client Only"
            objProps.hiddenlist = ""
            objProps.body = "From (((((RunningScripts JOIN LT_Scripts Using (ScriptID))" &
                    " JOIN ScriptFolders Using (FolderID))" &
                    " JOIN Computers on Computers.ComputerID=RunningScripts.ComputerID)" &
                    " Join Locations on Computers.LocationID=Locations.LocationID)" &
                    " Join Clients on Clients.ClientID=Computers.ClientID)" &
                    " Left Join Contacts on Contacts.ContactID=Computers.ContactID"
            ' The base condition keeps only RunningScripts rows with running greater than zero.
            ' Because it is never empty, the filter clauses below can always be prefixed with "
            ' and ".
            objProps.where = "running > 0"
        Else
            'Pre 105.280.6119.x
            objProps.fieldlist = "clients.name as `Client Name`," &
                "locations.name as `Location Name`," &
                    "Computers.Name as `Agent Name`," &
                    "'' as `Group Name`," &
                "Convert(CONCAT(ifnull(CONCAT(scriptfolders.Name;;'\\');;'');;ifnull(CONCAT(scripts.Name;;'\\');;'');;scripts.Name;;CHAR(0);;scripts.scriptid) Using Latin1) as `Script Name`," &
                    "Scripts.Version as `Script Version`," &
                    "Scripts.GUID as `Script GUID`," &
                    " Scripts.Notes as `Script Notes`," &
                    " IF(scripts.ComputerScript=1;;'No';;'Yes') as `Script Client Only`," &
                    "ScriptFolders.Name as `Script Folder`," &
                    "RunningScripts.`Start` as `Script Start`," &
                    "IF(RunningScripts.Running=1;;'Running';;'Waiting') as `Script Running`"

            objProps.columnlist = "Client Name,Location Name,Agent Name,Script Name,Script Start,Script Running,Script Client Only"
            objProps.hiddenlist = ""
            objProps.body = "From (((((RunningScripts JOIN Scripts Using (ScriptID))" &
                    " JOIN ScriptFolders Using (FolderID))" &
                    " JOIN Computers on Computers.ComputerID=RunningScripts.ComputerID)" &
                    " Join Locations on Computers.LocationID=Locations.LocationID)" &
                    " Join Clients on Clients.ClientID=Computers.ClientID)" &
                    " Left Join Contacts on Contacts.ContactID=Computers.ContactID"
            objProps.where = "running > 0"
        End If

        ' An ID of zero or less means no item is selected, and no client, location, agent or group
        ' clause is added. With filter type Location and ID 7, the clause becomes "running > 0 and
        ' computers.LocationID=7".
        Dim intID As Integer = modUtil.GetIDFromCombo(cbxFilterItem)
        If intID > 0 Then
            Dim filterType As String = cbxFilterType.Text
            If filterType = "Client" Then
                objProps.where &= " and computers.ClientID=" & intID
            ElseIf filterType = "Location" Then
                objProps.where &= " and computers.LocationID=" & intID
            ElseIf filterType = "Agent" Then
                objProps.where &= " and runningscripts.ComputerID=" & intID
            ElseIf filterType = "Group" Then
                ' Group filtering is done with a subquery over subgroups, matching the running
                ' computer against every member of the group.
                objProps.where &= " and runningscripts.ComputerID in (select ComputerID from subgroups where GroupID=" & intID & ")"
            End If
        End If
#Region "tabControl"
        intID = 0
#End Region

#Region "toolbarItems"
        ' A script filter containing a comma is treated as a list and becomes an IN clause;
        ' otherwise it becomes an equality test. For example, "3,5" yields ScriptID in (3,5) and
        ' "3" yields ScriptID=3.
        Dim strFilter As String = getScriptFilter()
        If strFilter.Length > 0 Then
            If objProps.where.Length > 0 Then
                objProps.where &= " AND "
            End If
            If strFilter.Contains(",") Then
                objProps.where &= "runningscripts.ScriptID in (" & strFilter & ")"
            Else
                objProps.where &= "runningscripts.ScriptID=" & strFilter
            End If
        End If
        strFilter = Nothing
#End Region

        ' Running rows are keyed by ThreadID, so several threads running the same script on one
        ' agent stay distinct rows.
        objProps.idcolumn = "runningscripts.ThreadID"
        objProps.sortField = "Script Start"
        objProps.groupField = ""
        objProps.sortOrder = SortOrder.Ascending
        objProps.filterControl = ""
        objProps.formatControl = ""
        objProps.iconControl = "63"
        objProps.imageList = objFrmMain.imgListNav

        With labList
            .m_objdb = objdbfrm

            ' Existing rows are cleared only when the filters changed; otherwise the list keeps
            ' its items while the new properties are applied.
            If whereChanged = True Then .ClearList()

            .SearchVisibleColumnsToolStripMenuItem.Checked = True
            .WildCardSearchToolStripMenuItem.Checked = True
            ' Each item the list builds passes through PrepareSubItem before it is shown.
            .PrepareListItemHandler = AddressOf PrepareSubItem

            .Properties = objProps
        End With
        objProps = Nothing

        ' Properties are assigned before the refresh so the refresh runs the newly built query.
        labList.RefreshList()

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Generates the SQL for the Script Logs tab
    ''' </summary>
    ''' <param name="whereChanged">Determines whether or not there was a change in the select filtering options.</param>
    ''' <remarks></remarks>
    Private Sub loadScriptLogs(labList As LabListView, Optional ByVal whereChanged As Boolean = False)
        Cursor = Cursors.WaitCursor
        ' Same shortcut as the running list: a bound list with unchanged filters only re-runs its
        ' current query.
        If labList.m_objdb IsNot Nothing AndAlso Not whereChanged Then
            labList.RefreshList()
            Cursor = Cursors.Default
            Exit Sub
        End If

        Dim objProps As New EvvaLin.Interfaces.ILabListView.LabListViewProperties

        objProps.fieldlist = "clients.name as `Client Name`," & _
        "locations.name as `Location Name`," & _
        "Computers.Name as `Agent Name`," & _
        "Scripts.Version as `Script Version`," & _
        "Scripts.GUID as `Script GUID`," & _
        "Scripts.Name as `Script Name`," & _
        "Scripts.Notes as `Script Notes`," & _
        "IF(scripts.ComputerScript=1;;'No';;'Yes') as `Script Client Only`," & _
        "ScriptFolders.Name as `Script Folder`," & _
        "IF(h_Scripts.ScriptStatus=1;;'Failed';;IF(h_Scripts.ScriptStatus=2;;'Information';;IF(h_Scripts.ScriptStatus=3;;'Success';;'OTHER'))) as `Script Status`," & _
        "h_Scripts.Message as `Script Message`," &
        "HistoryDate as `Script Date`," &
        "Functions.Name as `Script Function Name`"

        objProps.columnlist = "Script Name,Script Status,Agent Name,Script Message,Script Date,Location Name,Client Name"
        objProps.hiddenlist = ""

        ' The runningscripts join is on ScriptID alone, so a history row can repeat once per
        ' matching running row. It is a LEFT JOIN, so history for scripts that are not running
        ' still appears, and it is what lets the debug condition test runningscripts.running.
        objProps.body = "FROM ((((((((h_Scripts" &
        " JOIN Scripts Using (ScriptID))" &
        " LEFT JOIN runningscripts on scripts.ScriptID=runningscripts.ScriptID)" &
        " LEFT JOIN ScriptFolders Using (FolderID))" &
        " JOIN Computers on Computers.ComputerID=h_Scripts.ComputerID)" &
        " JOIN Locations on Computers.LocationID=Locations.LocationID)" &
        " JOIN Clients on Clients.ClientID=Computers.ClientID)" &
        " LEFT JOIN Contacts on Contacts.ContactID=Computers.ContactID)" &
        " LEFT JOIN ScriptSteps ON ScriptSteps.StepID=h_Scripts.StepID)" &
        " LEFT JOIN functions ON functions.functionid=scriptsteps.functionid"
        If labList.Name.Contains("Debug") Then
            objProps.settingsName = "Script Manager - Debug Script Logs"
            ' The debug log list shows only history from the last 30 minutes for scripts that
            ' currently have a running row with running=1. The normal list starts with no
            ' condition at all.
            objProps.where = "runningscripts.running=1 and h_scripts.HistoryDate > date_add(now(), interval -30 minute)"
        Else
            objProps.settingsName = "Script Manager - Script Logs"
            objProps.where = ""
        End If

        Dim intID As Integer = modUtil.GetIDFromCombo(cbxFilterItem)

        If intID > 0 Then

            ' Because the normal list's condition can be empty, " AND " is added only when
            ' something precedes it. For a non-debug list with Client ID 4 and script filter "9",
            ' the result is "computers.ClientID=4 AND h_Scripts.ScriptID=9".
            If objProps.where.Length > 0 Then
                objProps.where &= " AND "
            End If

            Dim filterType As String = cbxFilterType.Text

            If filterType = "Client" Then
                objProps.where &= "computers.ClientID=" & intID

            ElseIf filterType = "Location" Then
                objProps.where &= "computers.LocationID=" & intID

            ElseIf filterType = "Agent" Then
                objProps.where &= "h_scripts.ComputerID=" & intID

            ElseIf filterType = "Group" Then
                objProps.where &= "h_scripts.ComputerID in (select ComputerID from subgroups where GroupID=" & CStr(intID) & ")"

            End If

        End If

        intID = 0


        If objProps.where.ToLower.EndsWith(" and ") Then
            objProps.where.ToLower.TrimEnd(" and ".ToCharArray)
        End If

        ' Script filtering uses h_Scripts.ScriptID with the same comma rule as the running list,
        ' and is joined with " AND " only when a condition already exists.
        Dim strFilter As String = getScriptFilter()
        If strFilter.Length > 0 Then
            If objProps.where.Length > 0 Then
                objProps.where &= " AND "
            End If
            If strFilter.Contains(",") Then
                objProps.where &= "h_Scripts.ScriptID in (" & strFilter & ")"
            Else
                objProps.where &= "h_Scripts.ScriptID=" & strFilter
            End If
        End If
        strFilter = Nothing

        ' History rows are keyed by HisID, and the key expression carries DISTINCT to go with the
        ' repeated rows the runningscripts join can produce.
        objProps.idcolumn = "DISTINCT h_Scripts.HisID"
        objProps.sortField = "Script Date"
        objProps.groupField = ""
        objProps.sortOrder = SortOrder.Ascending
        objProps.filterControl = ""
        objProps.formatControl = "Script Status,A,,,2,,0,,,1,Failed,0,FF0000,,0|Agent Status,1,FFFFFF,EE0000,2,,0,,,1,Online,0,FFFFFF,00EE00,1|Agent CPU Usage,A,,,2,,0,,%,3,90,1,FF0000,,1|Agent MAC,A,,,2,,0,,|Agent Memory Total,A,,,1,,0,,mb|Agent Memory Avail,A,,,1,,0,,mb|Agent Uptime,A,,,1,0,0,, mins|"
        objProps.iconControl = "63"
        objProps.imageList = objFrmMain.imgListNav

        With labList
            .m_objdb = objdbfrm

            ' As with the running list, existing rows are cleared only when the filters changed,
            ' before the new properties and item handler are applied.
            If whereChanged = True Then
                .ClearList()
            End If
            .SearchVisibleColumnsToolStripMenuItem.Checked = True
            .WildCardSearchToolStripMenuItem.Checked = True
            .PrepareListItemHandler = AddressOf PrepareSubItem

            .Properties = objProps
        End With
        objProps = Nothing

        ' The refresh runs only after Properties has been replaced, so it queries with the new
        ' WHERE clause and settings name.
        labList.RefreshList()

        Cursor = Cursors.Default
    End Sub

#End Region

End Class
