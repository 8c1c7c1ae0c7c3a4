' Shows one stored dataview in a list control and lets the user save its layout. The constructors
' record which dataview to show and in what context (type, ID, extra where, workspace), and Load
' then calls the parameterless UpdateList. UpdateList reads the DataViews row, configures
' lstDataView from it, builds the link menus and refreshes the list. The ViewID overload and the
' DataViewID setter switch the same form to another dataview, using LoadingList to refuse nested
' reloads. The two Save handlers write the list's current where, columns and sorting back to
' DataViews, either as a new row or over the current one.
Imports System.Windows.Forms

Public Class frmDataView

    Dim mViewID As Integer
    ''' <summary>
    ''' mID and mType are passed to the link menus and form part of the list's settings name.
    ''' </summary>
    Dim mID As Integer
    Dim mType As Integer
    Dim mName As String
    ''' <summary>
    ''' Extra where text; it replaces the stored SQLWhere only when mExtraWhereOnly is True, and is
    ''' always passed on to LabListview_LinkMenus.
    ''' </summary>
    Dim mWhere As String
    Dim mExtraWhereOnly As Boolean
    ''' <summary>The dataview opens without its Save menu items.</summary>
    Dim mDisableSave As Boolean
    ''' <summary>The workspace the dataview was opened from (Empty: none).</summary>
    Dim mWorkspaceGuid As Guid
    Public LoadingList As Boolean


    ''' <summary>
    ''' Tag is read with ToString here and in Load, so it must be set before the form loads or
    ''' closes. Bounds are saved under the same Tag condition under which Load restores them.
    ''' </summary>
    Private Sub frmDataView_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        lstDataView.SaveListInfo()
        If Me.Tag.ToString <> "Dataview Main" Then
            Settings.setObjectBounds(Me)
        End If


        g_OpenWindows.Close(sender, e)
    End Sub
    Private Sub frmDataView_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F1 Then
            OpenHelp(Name)
        End If
    End Sub
    Private Sub frmDataView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor

        ' Icon.FromHandle does not own the handle, so the icon is cloned before DestroyIcon frees
        ' the handle made by GetHicon.
        Dim hIcon As IntPtr = CType(objFrmMain.imgListNav.Images(105), System.Drawing.Bitmap).GetHicon()
        Me.Icon = CType(System.Drawing.Icon.FromHandle(hIcon).Clone(), System.Drawing.Icon)
        LibWrap.DestroyIcon(hIcon)

        If Me.Tag.ToString <> "Dataview Main" Then

            Settings.getObjectBounds(Me)

        End If
        lstDataView.m_objdb = objdbfrm

        ' The Save items are added only when the form was not built with disableSave and the user
        ' holds the DeleteTickets permission.
        If Not mDisableSave AndAlso g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.DeleteTickets) Then
            lstDataView.AddOptionsMenuItem(New ToolStripMenuItem("Save Dataview as..", My.Resources.Save, AddressOf SaveDataviewAs))
            lstDataView.AddOptionsMenuItem(New ToolStripMenuItem("Save Dataview", My.Resources.Save, AddressOf SaveDataview))
        End If

        UpdateList()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub SaveDataviewAs(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strSQL As String
        Dim strName As String
        ' A cancelled or empty InputBox returns "", which ends the save. The name is checked
        ' case-insensitively against the current dataview's name only.
        strName = InputBox("Enter name to save Dataview as", "Save Dataview", "Copy of " & mName, " "c, Nothing)
        If strName = "" Then Exit Sub
        If strName.ToLower = mName.ToLower Then
            MsgBox("Dataview cannot be the same name.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' INSERT ... SELECT: the first six columns take the list's current values, and the
        ' remaining columns are copied from the current DataViews row.
        strSQL = "Insert Into DataViews (`Name`, `SQLWhere`, `ColumnList`,`SortOrder`,`SortField`, `GroupField`,`FieldList`, `HiddenList`, `SQLBody`, `IDColumn`,  `FolderID`, `ClientLink`, `ComputerLink`,   `FilterControl`, `FormatControl`, `LocationLink`, `IconControl`) (Select "
        strSQL &= CheckString(strName, ",", True)
        ' The list's active filters are appended to its where, so they become part of the saved
        ' dataview.
        strSQL &= CheckString(lstDataView.SQLWhere & lstDataView.GetFilterList(), ",", True)
        strSQL &= CheckString(lstDataView.ColumnListing, ",", True)
        strSQL &= CheckString(lstDataView.SortOrder.ToString, ",", True)
        strSQL &= CheckString(lstDataView.SortField, ",", True)
        strSQL &= CheckString(lstDataView.GroupField, ",", True)
        strSQL &= "`FieldList`, `HiddenList`, `SQLBody`, `IDColumn`,  `FolderID`, `ClientLink`, `ComputerLink`,   `FilterControl`, `FormatControl`, `LocationLink`, `IconControl` From DataViews Where DataViewID=" & mViewID & ")"


        objdbfrm.Execute(strSQL)
        FullTreeRefresh()

    End Sub
    Private Sub SaveDataview(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Dataviews whose ID is below the configured lock are blocked. For example, with a lock of
        ' 500, view 120 is denied and view 600 may be saved; with the default "0", no view with a
        ' non-negative ID is blocked.
        If CInt(objConfig.Prop("HostedDataViewLock", "0")) > mViewID Then
            MsgBox("This item is controlled by a Master system and cannot be changed here.", MsgBoxStyle.Critical, "Edit Access Denied")
        Else
            If MsgBox("Editing this dataview will change it for everyone who uses it. Are you sure you want to continue?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim strSQL As String

                strSQL = "Update DataViews SET "
                strSQL &= "SQLWhere=" & CheckString(lstDataView.SQLWhere & lstDataView.GetFilterList(), ",", True)
                strSQL &= "ColumnList=" & CheckString(lstDataView.ColumnListing, ",", True)
                strSQL &= "SortOrder=" & CheckString(lstDataView.SortOrder.ToString, ",", True)
                strSQL &= "SortField=" & CheckString(lstDataView.SortField, ",", True)
                ' GroupField passes a space instead of a comma because it ends the SET list just
                ' before Where.
                strSQL &= "GroupField=" & CheckString(lstDataView.GroupField, " ", True)
                strSQL &= "  Where DataViewID=" & mViewID & " "

                objdbfrm.Execute(strSQL)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Event-handler signature, so the refresh can be attached to menu items or buttons.
    ''' </summary>
    Public Sub RefreshList(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshList()
    End Sub

    Public Sub RefreshList()
        lstDataView.RefreshList()
    End Sub


    Public Sub UpdateList(ByVal ViewID As Integer, ByVal ViewType As Integer, ByVal ID As Integer, Optional ByVal ExtraWhere As String = "", Optional ByVal extraWhereOnly As Boolean = False, Optional ByVal workspaceGuid As Guid = Nothing)
        ' The workspace is stored before the LoadingList check, so even a call that is refused
        ' changes mWorkspaceGuid.
        mWorkspaceGuid = workspaceGuid
        If LoadingList Then Exit Sub
        LoadingList = True

        Try
            mViewID = ViewID
            mID = ID
            mType = ViewType
            mWhere = ExtraWhere
            mExtraWhereOnly = extraWhereOnly

            ' Called while the list still holds the previous dataview, before ClearList and before
            ' UpdateList sets a new SettingsName.
            lstDataView.SaveListInfo()
            lstDataView.ClearList()
            UpdateList()
        Catch : End Try
        LoadingList = False
    End Sub

    Public Sub UpdateList()
        Dim strClientLink As String = ""
        Dim strComputerLink As String = ""
        Dim strLocationLink As String = ""
        Dim curRow As DataRow
        Dim strSQL As String
        Dim LinkWhere As String = ""

        Me.Cursor = Cursors.WaitCursor

        strSQL = "Select `DataViewID`, `Name`, `FieldList`, `ColumnList`, `HiddenList`, `SQLBody`, `IDColumn`, `SQLWhere`, `ClientLink`, `ComputerLink`, `SortField`, `GroupField`, `SortOrder`,FilterControl,FormatControl,LocationLink,IconControl,UserClassName From DataViews Where DataViewID=" & mViewID & " Limit 1"
        Dim ds As DataSet = objdbfrm.ExecuteDataTable(strSQL)

        ' If no row is found, the list keeps its current setup, and the link menus are built with
        ' empty link strings.
        If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
            For Each curRow In ds.Tables(0).Rows

                If CBool(objConfig.Prop("QAMode", "False")) = False Then
                    Me.Text = curRow("Name").ToString & " Data Summary"
                End If

                mName = curRow("Name").ToString

                With lstDataView
                    If Me.MdiParent Is Nothing Then
                        ' For example, "Open Tickets" with type 2 and ID 15 gives "DVOpen
                        ' Tickets_2_15" standalone and "MAINDVOpen Tickets_2_15" inside an MDI
                        ' parent. A workspace appends "_" plus the GUID's 32 hex digits.
                        .SettingsName = "DV" & curRow("Name").ToString & "_" & mType & "_" & mID
                    Else
                        .SettingsName = "MAINDV" & curRow("Name").ToString & "_" & mType & "_" & mID
                    End If
                    ' A dataview of a workspace keeps its own list settings.
                    If mWorkspaceGuid <> Guid.Empty Then .SettingsName &= "_" & mWorkspaceGuid.ToString("N")


                    ' An empty column splits into a list holding one empty string, not an empty
                    ' list.
                    .FieldList = New ArrayList(curRow("FieldList").ToString.Trim().Split(New Char() {","c}))

                    .ColumnList = New ArrayList(curRow("ColumnList").ToString.Trim().Split(New Char() {","c}))

                    .HiddenList = New ArrayList(curRow("HiddenList").ToString.Trim().Split(New Char() {","c}))

                    .SQLBody = curRow("SQLBody").ToString.Trim


                    ' With extraWhereOnly, the caller's where fully replaces the stored one.
                    If mExtraWhereOnly = True Then
                        .SQLWhere = mWhere
                    Else
                        .SQLWhere = curRow("SQLWhere").ToString.Trim
                    End If

                    .IDColumn = curRow("IDColumn").ToString.Trim

                    .SortField = curRow("SortField").ToString.Trim
                    .GroupField = curRow("GroupField").ToString.Trim
                    .SortOrder = CInt(curRow("SortOrder"))

                    Dim tmpStr As String = curRow("FormatControl").ToString.Trim()

                    ' Only these exact stored format strings are rewritten; any other
                    ' FormatControl text passes through unchanged. Hex(...).Substring(2) drops the
                    ' first two hex digits, so FF11CC11 becomes 11CC11. The Monitor Status rule
                    ' also gains an extra Initializing entry.
                    tmpStr = tmpStr.Replace("Monitor Status,1,FFFFFF,FF1111,2,,0,,,1,Success,0,000000,11CC11,1", "Monitor Status,1,FFFFFF," & Hex(objConfig.Colors("AgentFail")).Substring(2) & ",2,,0,,,1,Success,0,000000," & _
    Hex(objConfig.Colors("AgentOK")).Substring(2) & ",1,1,Initializing,0,FFFFFF,808080,1")

                    ' The priority threshold comes from TicketHighPriority, defaulting to 15.
                    ' Ticket age below uses TicketOldHours, defaulting to 1.
                    tmpStr = tmpStr.Replace("Ticket Priority #,A,,,2,,0,,,3,15,0,FFFFFF,CC0000,2,3,18,1,FFFFFF,CC0000,2", "Ticket Priority #,A,,,2,,0,,,3," & objConfig.Prop("TicketHighPriority", "15").ToString & ",1," & Hex(objConfig.Colors("HighPriority")).Substring(2) & ",,2")

                    tmpStr = tmpStr.Replace("Ticket Age in Hours,A,,,1,,0,, hrs", "Ticket Age in Hours,A,,,1,,0,, hrs,3," & objConfig.Prop("TicketOldHours", "1").ToString & ",1," & Hex(objConfig.Colors("TicketOld")).Substring(2) & ",,2")


                    .FormatControl = tmpStr
                    .FilterControl = curRow("FilterControl").ToString.Trim()

                    strClientLink = curRow("ClientLink").ToString.Trim
                    strComputerLink = curRow("ComputerLink").ToString.Trim
                    strLocationLink = curRow("LocationLink").ToString.Trim
                    LinkWhere = curRow("UserClassName").ToString.Trim
                    ' A blank IconControl detaches the image list so that no icons are drawn.
                    If Not (curRow("IconControl").ToString.Trim = "") Then
                        .ImageList = objFrmMain.imgListNav
                        .IconControl = curRow("IconControl").ToString.Trim

                    Else
                        .ImageList = Nothing
                        .IconControl = ""
                    End If
                End With
            Next


        End If

        ' Wrapped so that a Nothing result from ExecuteDataTable does not throw here.
        Try
            ds.Dispose()
        Catch
        End Try

        ds = Nothing

        Call LabListview_LinkMenus(lstDataView, strComputerLink, strClientLink, strLocationLink, mType, mID, mWhere, LinkWhere)

        lstDataView.RefreshList()

        Me.Cursor = Cursors.Default

    End Sub

    Public Property DataViewID() As Integer
        Get
            Return mViewID
        End Get
        Set(ByVal value As Integer)
            ' Reloads with the current type, ID and where, but resets extraWhereOnly to False. The
            ' omitted workspace argument becomes Guid.Empty, which clears the workspace.
            UpdateList(value, mType, mID, mWhere, False)
        End Set
    End Property

    Public Sub New(ByVal ViewID As Integer, ByVal ViewType As Integer, ByVal ID As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        mViewID = ViewID
        ' These fields are only stored here; Load reads them when it calls UpdateList.
        ' mDisableSave stays False and the workspace stays Empty.
        mID = ID
        mType = ViewType
        mWhere = ""
        mExtraWhereOnly = False

    End Sub
    Public Sub New(ByVal ViewID As Integer, ByVal ViewType As Integer, ByVal ID As Integer, ByVal ExtraWhere As String, Optional ByVal extraWhereOnly As Boolean = False)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        mViewID = ViewID
        mID = ID
        mType = ViewType
        mWhere = ExtraWhere
        mExtraWhereOnly = extraWhereOnly

    End Sub

    ''' <summary>
    ''' A dataview that may not be saved (disableSave), of a workspace when workspaceGuid is given.
    ''' </summary>
    Public Sub New(ByVal ViewID As Integer, ByVal ViewType As Integer, ByVal ID As Integer, ByVal ExtraWhere As String, ByVal extraWhereOnly As Boolean, ByVal disableSave As Boolean, Optional ByVal workspaceGuid As Guid = Nothing)
        ' The extra fields are set after chaining, and in any case before Load runs, where
        ' mDisableSave decides whether the Save items appear.
        Me.New(ViewID, ViewType, ID, ExtraWhere, extraWhereOnly)
        mDisableSave = disableSave
        mWorkspaceGuid = workspaceGuid
    End Sub

End Class
