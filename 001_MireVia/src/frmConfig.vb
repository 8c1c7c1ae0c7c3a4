Imports System.text
Imports EvvaLinCommon

''' <summary>
''' frmConfig shows database rows in a list view. An integer config type picks a known table and
''' allows admin editing, where type 4 shows the Routers table. A SQL string forces type 99, which
''' shows that query's result with the edit menus disabled.
''' </summary>
Public Class frmConfig

    ''' <summary>
    ''' The Load handler assigns this from objdbfrmauto, and every query and update in the form goes
    ''' through it.
    ''' </summary>
    Dim objDB As db
    ''' <summary>
    ''' Picks the display mode in displayData: 99 is a free SQL result, values above 1 use the
    ''' per-row grid with 4 meaning routers, and 1 or less uses the name/value layout.
    ''' </summary>
    Dim mConfigType As Integer
    Dim mWhereClause As String
    ''' <summary>
    ''' displayData sets TableName and OrderBY from the config type. For config types above 1 other
    ''' than 4, the Add menu executes AddNew as a statement.
    ''' </summary>
    Dim TableName As String, OrderBY As String = "", AddNew As String = ""
    Dim tTip As ToolTip
    ''' <summary>
    ''' When this holds more than one character, displayData runs it instead of the table query it
    ''' builds.
    ''' </summary>
    Dim lSQL As String = ""

    ''' <summary>
    ''' lSQL stays empty here, so displayData runs the query it builds from the config type.
    ''' </summary>
    Sub New(ByVal ConfigType As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mConfigType = ConfigType
    End Sub
    ''' <summary>
    ''' Treats the string as a SQL statement and forces type 99, so the menus stay disabled and rows
    ''' use the SQL-result layout.
    ''' </summary>
    Sub New(ByVal ConfigType As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mConfigType = 99
        lSQL = ConfigType
    End Sub

End Class

Partial Public Class frmConfig

    ''' <summary>
    ''' Swaps the query and reloads at once. mConfigType is unchanged, so a form opened with a table
    ''' type keeps its menus and row layout while showing the new query's rows.
    ''' </summary>
    Public Sub SetSQL(ByVal SQL As String)
        lSQL = SQL
        displayData()
    End Sub

    ''' <summary>
    ''' Makes a new ToolTip on every call. Tips are attached only when the ShowToolTips window
    ''' setting is true, but tTip is always assigned so the Closing handler has something to
    ''' dispose.
    ''' </summary>
    Private Sub refreshToolTips()
        With Me
            tTip = New ToolTip
            If CBool(objConfig.Windows("ShowToolTips")) Then
                With tTip
                    .RemoveAll()
                    SetupToolTip(tTip, Me.Text, ToolTipType.Default)
                End With
            End If
        End With
    End Sub

    ''' <summary>
    ''' Saves window bounds and removes the form from g_OpenWindows before releasing the tooltip.
    ''' </summary>
    Private Sub frmConfig_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Settings.setObjectBounds(Me)
        g_OpenWindows.Close(sender, e)
        tTip.Dispose()
    End Sub

    Private Sub frmConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' KeyPreview lets the form-level KeyUp handlers see function keys pressed while the list
        ' has focus.
        Me.KeyPreview = True
        ' This must be assigned before displayData runs below, since every query uses objDB.
        objDB = objdbfrmauto
        Settings.getObjectBounds(Me)

        refreshToolTips()


        If mConfigType <> 99 And g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Administrator) Then
            AddHandler Me.lstTickets.MouseUp, AddressOf Me.lstTickets_MouseUp
        End If

        Try
            Call displayData()
        Catch ex As Exception
            MsgBox("Error in your SQL Statement. " & ex.Message, MsgBoxStyle.Critical)
        End Try
        Try
            If (Not objFrmMain Is Nothing) Then
                ' The handle from GetHicon is released with DestroyIcon only after the icon has
                ' been cloned, so the form keeps its own copy. Any failure is swallowed and the
                ' default icon stays.
                Dim hIcon As IntPtr = CType(objFrmMain.imgListNav.Images.Item("NetworkDevice.png"), System.Drawing.Bitmap).GetHicon()
                Me.Icon = CType(System.Drawing.Icon.FromHandle(hIcon).Clone(), System.Drawing.Icon)
                LibWrap.DestroyIcon(hIcon)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the list: it sets menu state, builds the query, clears the list, runs the query,
    ''' fills columns and rows by mode, then calls FinishListView. Any exception ends in an "Error
    ''' in your SQL Statement" box.
    ''' </summary>
    Friend Sub displayData()
        Try
            Dim iState As ListViewState

            ' The first two menu items are enabled for administrators outside SQL mode, and the
            ' third only in router mode (4).
            If mConfigType <> 99 And g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Administrator) Then
                Me.MenuItem1.Enabled = True
                Me.MenuItem2.Enabled = True
                If mConfigType = 4 Then
                    MenuItem3.Enabled = True
                Else
                    MenuItem3.Enabled = False
                End If
            Else
                Me.MenuItem1.Enabled = False
                Me.MenuItem2.Enabled = False
                Me.MenuItem3.Enabled = False
            End If


            Select Case mConfigType
                Case 4
                    TableName = "Routers"
                    OrderBY = " order by MFG"
                    Me.Text = "Routers"
                Case 99
                    TableName = "Config1"
                    Me.Text = "SQL Result"
            End Select

            ' Type 4 gives "Select * from Routers order by MFG;". Type 99 gives "Select * from
            ' Config1;", which lSQL then normally replaces.
            objDB.SQLString = "Select * from " & TableName & OrderBY & ";"

            If lSQL.Length > 1 Then objDB.SQLString = lSQL

            Me.lstTickets.Items.Clear()

            ' PrepareListView returns a state that FinishListView takes back after the rows are
            ' added, bracketing the bulk fill.
            iState = PrepareListView(Me.lstTickets)

            Try
                ' Errors are ignored so that a missing Tcomp table does not stop the load. The
                ' same drop runs again after the query.
                Call objDB.Execute("Drop TEMPORARY Table Tcomp;")
            Catch Ex As Exception

            End Try

            Dim objDS As DataSet
            objDS = objDB.ExecuteDataTable(objDB.SQLString)
            Dim i As Integer, i9 As Integer
            ' An empty result leaves the list cleared but keeps the old column headers. A Nothing
            ' DataSet is reported with the SQL text as the message.
            If Not objDS Is Nothing AndAlso objDS.Tables(0).Rows.Count > 0 Then
                Me.lstTickets.Columns.Clear()
                If mConfigType = 99 Then
                    ' Headers start at column index 1, so column 0 is never shown. It acts as the
                    ' row key: SQL mode skips rows where it is null, and table mode builds the
                    ' UPDATE's WHERE from it.
                    For i = 1 To objDS.Tables(0).Columns.Count - 1
                        Me.lstTickets.Columns.Add(objDS.Tables(0).Columns(i).ColumnName, 50, HorizontalAlignment.Left)
                    Next


                    For Each objRow As DataRow In objDS.Tables(0).Rows
                        If Not objRow.IsNull(0) Then
                            Dim TempItem As ListViewItem
                            ' Column 1 becomes the item text (empty when null) and the Tag.
                            ' Columns 2 onward become subitems, lining up with headers from index
                            ' 1. For a result id, name, ip, the headers are name and ip, the item
                            ' text is the name and the one subitem is the ip.
                            TempItem = Me.lstTickets.Items.Add(IIf(objRow.IsNull(1), "", objRow.Item(1).ToString).ToString)
                            TempItem.Tag = objRow.Item(1).ToString
                            For i9 = 2 To objDS.Tables(0).Columns.Count - 1
                                If objRow.IsNull(i9) Then
                                    TempItem.SubItems.Add("")
                                Else
                                    Select Case objRow.Item(i9).GetType.ToString
                                        Case "System.Int32"
                                            TempItem.SubItems.Add(objRow.Item(i9).ToString)
                                        Case "System.DateTime"
                                            Try
                                                TempItem.SubItems.Add(objRow.Item(i9).ToString)
                                            Catch
                                                TempItem.SubItems.Add("")
                                            End Try
                                        Case "System.String"
                                            TempItem.SubItems.Add(objRow.Item(i9).ToString)
                                        Case Else
                                            TempItem.SubItems.Add(objRow.Item(i9).ToString)
                                    End Select
                                End If
                            Next
                            TempItem = Nothing
                        End If
                    Next
                ElseIf mConfigType > 1 Then
                    For i = 1 To objDS.Tables(0).Columns.Count - 1
                        Me.lstTickets.Columns.Add(objDS.Tables(0).Columns(i).ColumnName, 50, HorizontalAlignment.Left)
                    Next
                    Dim MyColor As Color = Color.WhiteSmoke
                    For Each oRow As DataRow In objDS.Tables(0).Rows
                        MyColor = swapColor(MyColor)
                        Dim aItem As ListViewItem = Me.lstTickets.Items.Add(oRow.Item(1).ToString)
                        ' The Tag holds an update template keyed on column 0, with its value
                        ' passed through CheckString. For a Routers row whose first column ID
                        ' holds 7, it becomes "Update Routers Set %ColName%='%Value%' Where
                        ' ID='7';". Delete and Modify later parse this text.
                        aItem.Tag = "Update " & TableName & " Set %ColName%='%Value%' Where " & objDS.Tables(0).Columns(0).ColumnName & "='" & CheckString(oRow.Item(0).ToString, "", True) & "';"
                        aItem.UseItemStyleForSubItems = True
                        For i = 2 To objDS.Tables(0).Columns.Count - 1

                            ' No null check here; DBNull.ToString returns an empty string, so null
                            ' cells show blank.
                            Select Case oRow.Item(i).GetType.ToString
                                Case "System.Int32"
                                    aItem.SubItems.Add(oRow.Item(i).ToString)
                                Case "System.DateTime"
                                    aItem.SubItems.Add(oRow.Item(i).ToString)
                                Case "System.String"
                                    aItem.SubItems.Add(oRow.Item(i).ToString)
                                Case Else
                                    aItem.SubItems.Add(oRow.Item(i).ToString)
                            End Select
                        Next
                        aItem.BackColor = swapColor(MyColor)
                        aItem = Nothing
                        i9 += 1
                    Next
                Else
                    ' For types 1 or less, only the first row is used (Exit For). It is turned
                    ' sideways so each column becomes an item with its name and value. Each Tag is
                    ' an UPDATE with no WHERE, setting that column across the table. Values that
                    ' are not Int32, DateTime or String get no value subitem.
                    For Each objRow As DataRow In objDS.Tables(0).Rows
                        Me.lstTickets.Columns.Add("Name", 50, HorizontalAlignment.Left)
                        Me.lstTickets.Columns.Add("Value", 50, HorizontalAlignment.Left)

                        For i = 0 To objDS.Tables(0).Columns.Count - 1
                            With lstTickets.Items.Add(objDS.Tables(0).Columns(i).ColumnName)
                                .Tag = "Update " & TableName & " Set " & objDS.Tables(0).Columns(i).ColumnName & "='%Value%';"
                                Select Case objRow.Item(i).GetType.ToString
                                    Case "System.Int32"
                                        .SubItems.Add(objRow.Item(i).ToString)
                                    Case "System.DateTime"
                                        .SubItems.Add(objRow.Item(i).ToString)
                                    Case "System.String"
                                        .SubItems.Add(objRow.Item(i).ToString)
                                End Select
                            End With
                        Next

                        Exit For
                    Next
                End If
            ElseIf objDS Is Nothing Then
                ' Raised only when the DataSet itself is Nothing; an empty result is not reported.
                MsgBox(objDB.SQLString, MsgBoxStyle.Critical, "Error in your SQL Statement.")
            End If
            Try
                Call objDB.Execute("Drop TEMPORARY Table Tcomp;")
            Catch Ex As Exception

            End Try

            Try

                ' Kept in its own Try because objDS is Nothing when the query failed.
                objDS.Dispose()
            Catch : End Try
            objDS = Nothing

            FinishListView(iState, True)

        Catch ex As Exception
            MsgBox("Error in your SQL Statement. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

#Region "ListView Sorting Procedures"

    ''' <summary>
    ''' Overload with an event-handler signature that only forwards to displayData.
    ''' </summary>
    Private Sub displayData(ByVal sender As System.Object, ByVal e As System.EventArgs)
        displayData()
    End Sub

    Private Sub lstTickets_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstTickets.ColumnClick
        ' Sorting on a header click is handled by the shared SetListViewSorter.
        SetListViewSorter(sender, e)
    End Sub

#End Region

    ''' <summary>
    ''' This and frmFileExplorer_KeyUp both handle MyBase.KeyUp. Here F5 reloads and F6 or F7
    ''' closes; the other handler also closes on F6.
    ''' </summary>
    Private Sub frmAlerts_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.F5
                    displayData()
                    Exit Sub
                Case Keys.F7
                    Me.Close()
                    Exit Sub
                Case Keys.F6
                    Me.Close()
                    Exit Sub


            End Select
        Catch : End Try

    End Sub


    Private Sub lstTickets_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstTickets.MouseUp
        Try
            txtDescription.Text = ""
            ' Lists every subitem text of the first selected item, one per line. With no
            ' selection, SelectedItems(0) throws and the Catch leaves the box empty.
            For Each item As ListViewItem.ListViewSubItem In lstTickets.SelectedItems(0).SubItems
                txtDescription.Text &= item.Text & ControlChars.CrLf
            Next

        Catch : End Try
    End Sub

    Private Sub txtEditField_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditField.KeyUp
        Try
            ' Keys.Enter and Keys.Return share one value, so either test matches the same key.
            If txtEditField.Visible = True AndAlso (e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return) Then
                Me.txtEditField.Visible = False
                ' Runs the edit box's Tag as a statement, with %Value% replaced by the CheckString
                ' form of the typed text, then reloads so the list shows the stored value.
                objDB.Execute(CStr(txtEditField.Tag).Replace("%Value%", CheckString(txtEditField.Text, "", True)))
                Call displayData()
            End If
        Catch : End Try

    End Sub

    ''' <summary>
    ''' Any press in the list hides and clears the edit box and its Tag, so a later Enter cannot
    ''' apply a stale template.
    ''' </summary>
    Private Sub lstTickets_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstTickets.MouseDown
        Try
            Me.txtEditField.Visible = False
            Me.txtEditField.Text = ""
            Me.txtEditField.Tag = ""
        Catch : End Try
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Call displayData()
    End Sub

    ''' <summary>
    ''' One handler serves all three menu items, choosing by menu Text ("Add", "Delete", "Modify").
    ''' Changing an item's text silently makes it do nothing.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click, MenuItem1.Click, MenuItem3.Click
        Try
            Dim mnu As MenuItem = CType(sender, MenuItem)
            If mConfigType > 1 Then
                Select Case mnu.Text
                    Case "Add"
                        Select Case mConfigType
                            Case 4
                                With New frmRouterDialog(0)
                                    .StartPosition = FormStartPosition.CenterParent
                                    .ShowDialog()
                                    .Dispose()
                                End With
                            Case Else
                                objDB.Execute(AddNew)
                        End Select
                    Case "Delete"
                        If lstTickets.SelectedItems.Count > 0 Then
                            If MsgBox("Delete the selected Record(s)?, This cannot be undone?", MsgBoxStyle.YesNo, "DELETE") = MsgBoxResult.Yes Then
                                For Each objItem As ListViewItem In lstTickets.SelectedItems
                                    ' Reuses the Tag from "Where" onward, so the example Tag gives
                                    ' "Delete from Routers Where ID='7';". Each selected item is
                                    ' deleted with its own statement after a single confirmation.
                                    objDB.Execute("Delete from " & TableName & " " & CStr(objItem.Tag).Substring(CStr(objItem.Tag).IndexOf("Where")))
                                Next
                            End If
                        End If
                    Case "Modify"
                        If mConfigType = 4 Then
                            ' Reads the router key after the last "=" in the Tag: "'7';" is
                            ' trimmed of ";" and then "'" to give 7. A key that is not numeric
                            ' throws, and the outer Catch swallows it.
                            With New frmRouterDialog(CInt(CStr(Me.lstTickets.SelectedItems(0).Tag).Substring(CStr(Me.lstTickets.SelectedItems(0).Tag).LastIndexOf("=") + 1).Trim(";"c).Trim("'"c)))
                                .StartPosition = FormStartPosition.CenterParent
                                .ShowDialog()
                                .Dispose()
                            End With
                        End If
                End Select
                mnu = Nothing
                ' After any menu action the edit box is reset and the list reloaded, whatever the
                ' dialog returned.
                Try
                    Me.txtEditField.Visible = False
                    Me.txtEditField.Text = ""
                    Me.txtEditField.Tag = ""
                    Call displayData()
                Catch : End Try
            End If
        Catch : End Try
    End Sub

    Private Sub lstTickets_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTickets.DoubleClick
        Try
            If lstTickets.SelectedItems.Count > 0 Then
                If mConfigType = 4 Then
                    ' In router mode the dialog opens on the row key, and the list reloads only
                    ' when the dialog returns OK.
                    With New frmRouterDialog(CInt(CStr(Me.lstTickets.SelectedItems(0).Tag).Substring(CStr(Me.lstTickets.SelectedItems(0).Tag).LastIndexOf("=") + 1).Trim(";"c).Trim("'"c)))
                        .StartPosition = FormStartPosition.CenterParent
                        .ShowDialog()
                        If .DialogResult = Windows.Forms.DialogResult.OK Then displayData()
                        .Dispose()
                    End With
                End If
                ' Columns(0) is the header of result column 1, whose value is the item text. A
                ' query whose second column is TicketID opens the ticket window with that row's
                ' TicketID. A non-numeric value makes CInt throw, and the Catch ignores it.
                Select Case lstTickets.Columns(0).Text.ToLower
                    Case "ticketid"
                        objFrmMain.OpenWindow_Ticket(sender, e, CInt(lstTickets.SelectedItems(0).Text))
                    Case "computerid"
                        objFrmMain.OpenWindow_Computer(sender, e, CInt(lstTickets.SelectedItems(0).Text))
                    Case "contactid"
                        objFrmMain.OpenWindow_Contacts(sender, e, CInt(lstTickets.SelectedItems(0).Text))
                    Case "clientid"
                        objFrmMain.OpenWindow_Clients(sender, e, CInt(lstTickets.SelectedItems(0).Text))
                    Case "locationid"
                        objFrmMain.OpenWindow_Location(sender, e, CInt(lstTickets.SelectedItems(0).Text))
                    Case "deviceid"
                        objFrmMain.OpenWindow_NetDevice(sender, e, CInt(lstTickets.SelectedItems(0).Text))
                End Select
            End If
        Catch : End Try
    End Sub

    ''' <summary>
    ''' F8 and F6 close the form, and F1 opens help keyed by the form's Name.
    ''' </summary>
    Private Sub frmFileExplorer_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.F8
                    Me.Close()
                    Exit Sub
                Case Keys.F6
                    Me.Close()
                    Exit Sub
                Case Keys.F1
                    'HELP
                    OpenHelp(Me.Name)
            End Select

        Catch
        End Try
    End Sub

    Private Sub lstTickets_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstTickets.SelectedIndexChanged

    End Sub

End Class
