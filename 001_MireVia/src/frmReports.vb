' Lets the user see, import and delete the report entries kept in the Reports table. On load, the
' form sets its icon, calls getObjectBounds and fills both the combo box and the list from one
' query. Importing copies a .rpt file into the Reports folder under the configured main path and
' inserts a row. Deleting removes only rows and leaves the files in place. Each change is audited
' and then followed by LoadReports, so both controls match the table again.
Imports EvvaLinCommon

Public Class frmReports
    Private m_Report As Hashtable
    Private m_ReportName As String
    Private m_LastReportID As Integer
    Private m_LastReport As Integer
    Private tTip As ToolTip

    ''' <summary>
    ''' m_ReportName is set before InitializeComponent. The form becomes an MDI child of the given
    ''' parent only after the designer setup has run.
    ''' </summary>
    Public Sub New(parent As Form, Optional reportName As String = "")

        ' This call is required by the Windows Form Designer.
        m_ReportName = reportName
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MdiParent = parent
    End Sub

    ''' <summary>
    ''' Tooltips are attached only when the ShowToolTips window setting converts to True. Each call
    ''' creates a new ToolTip, and RemoveAll clears it before the texts are set.
    ''' </summary>
    Private Sub refreshToolTips()
        With Me
            tTip = New ToolTip
            If CBool(objConfig.Windows("ShowToolTips")) Then
                tTip.RemoveAll()
                SetupToolTip(tTip, Text, ToolTipType.Default)
                tTip.SetToolTip(.cbxReportID, Justify("Click the color box to change the color of alerts, missing drives, etc.", 30))
                tTip.SetToolTip(.btnDelete, Justify("Uncheck this to disable the FasTalk warning displayed when opening computer windows.", 30))
                tTip.SetToolTip(.Button1, Justify("This will prompt you for crystal report file and will copy that file to ElnoLin\Reports, Don't bypass this step and just copy the report as it will not be installed.", 30))
            End If
        End With
    End Sub

    Private Sub frmReports_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' GetHicon creates an unmanaged icon handle that Icon.FromHandle does not own. The form
        ' keeps a clone, and DestroyIcon frees the handle so it is not leaked.
        Dim hIcon As IntPtr = DirectCast(objFrmMain.imgListNav.Images(20), System.Drawing.Bitmap).GetHicon
        Me.Icon = CType(System.Drawing.Icon.FromHandle(hIcon).Clone(), System.Drawing.Icon)
        LibWrap.DestroyIcon(hIcon)
        ' Paired with setObjectBounds in the Closing handler.
        getObjectBounds(Me)
        LoadReports()
    End Sub

    ''' <summary>
    ''' Both controls are filled from the same query result, so they hold the same names in the same
    ''' order. The permission checks can only disable buttons. Because this runs after every change,
    ''' a denied button stays disabled.
    ''' </summary>
    Private Sub LoadReports()
        cbxReportID.Text = ""
        cbxReportID.Items.Clear()
        Dim reports = objdbfrm.GetValues("Select Name From Reports;")
        cbxReportID.Items.AddRange(reports.ToArray)
        lstReportList.Items.Clear()
        lstReportList.Items.AddRange(reports.ToArray)
        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.allowModifyCrystalReports) Then
            Button1.Enabled = False
        End If
        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.allowDeleteCrystalReports) Then
            btnDelete.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Saves the bounds, then passes sender and event args on to g_OpenWindows.Close.
    ''' </summary>
    Private Sub frmReports_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        setObjectBounds(Me)
        g_OpenWindows.Close(sender, e)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
        Try
            ' Answering No exits with nothing changed. Only the database row goes; the .rpt file
            ' stays in the Reports folder.
            If MsgBox("Delete report " & cbxReportID.Text & "?" & vbCrLf & "You will have to manually delete the report from " & objConfig.Main("ElnoLin").ToString & "\Reports\", vbYesNo, "Delete Report") = MsgBoxResult.No Then Exit Sub
            objdbfrm.SQLString = "Delete From reports Where reports.name='" & CheckString(cbxReportID.Text, "", True) & "';"
            objdbfrm.Execute(objdbfrm.SQLString)
            ' A deletion is recorded under the Modified action, keyed by report name.
            g_Audit.AuditAction(cbxReportID.Text, Auditing.Actions.Modified, 0, objdbfrm, "")
            LoadReports()
        Catch ex As Exception
            MsgBox("Error deleting report " & cbxReportID.Text & ".", MsgBoxStyle.Critical)
            LogEvent("Delete Report: " & ex.Message)
        Finally
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Try
            Dim reportFile As String
            reportFile = getFile("Reports (*.rpt)|*.rpt")
            ' An empty path from getFile is treated as a cancel, and nothing is copied or
            ' inserted.
            If reportFile.Length > 0 Then
                Cursor = Cursors.WaitCursor
                ' An existing file with the same name is not overwritten, but the insert still
                ' runs. The new row then points at whatever file is already there.
                If Not IO.File.Exists(objConfig.Main("ElnoLin").ToString & "\Reports\" & IO.Path.GetFileName(reportFile)) Then
                    IO.File.Copy(reportFile, objConfig.Main("ElnoLin").ToString & "\Reports\" & IO.Path.GetFileName(reportFile))
                End If
                objdbfrm.SQLString = "insert into reports (Name, FolderID,Guid) "
                ' FolderID falls back to "0". Any exception reading the selected tree node's Tag,
                ' such as when no node is selected, is swallowed.
                Dim parentNode As String = "0"
                Try
                    parentNode = objFrmMain.treeMain.SelectedNode.Tag
                Catch
                End Try
                ' The stored name is the file name without its extension. For example,
                ' C:\x\Sales.rpt is stored as 'Sales' and copied as Sales.rpt. The Guid comes from
                ' the database's UUID().
                objdbfrm.SQLString &= "values ('" & CheckString(IO.Path.GetFileNameWithoutExtension(reportFile), "", True) & "','" & parentNode & "',UUID());"
                ' A positive affected-row count means success. Zero is reported to the user as an
                ' already existing report.
                If objdbfrm.Execute(objdbfrm.SQLString) > 0 Then
                    g_Audit.AuditAction(reportFile, Auditing.Actions.Added, 0, objdbfrm, "")
                    LoadReports()
                    FullTreeRefresh()
                    MsgBox("Added new report: " & IO.Path.GetFileNameWithoutExtension(reportFile))
                Else
                    MsgBox("Report already Exists and cannot be imported.", MsgBoxStyle.Critical)
                End If
            End If
        Catch ex As Exception
            MsgBox("Error adding report. Please make sure your L:\Reports\ folder is accessible. Check log for actual error in %programdata%\EvvaLin Client\Logs\")
            LogEvent("Add New Report: " & ex.Message)
        Finally
            ' Restores the cursor on every path, including a cancelled file choice.
            Cursor = Cursors.Arrow
        End Try
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem1.Click
        Try

            If lstReportList.SelectedItems.Count < 1 Then Exit Sub
            If MsgBox("Delete reports?" & vbCrLf & "You will have to manually delete the report from " & objConfig.Main("ElnoLin").ToString & "\Reports\", vbYesNo, "Delete Report") = MsgBoxResult.No Then Exit Sub
            Dim reportName As String
            ' Each selected name is deleted and audited separately, so a failure partway through
            ' leaves the earlier deletions in place. The Catch block therefore reloads the lists
            ' inside its own Try, so a second error cannot escape the handler.
            For Each reportName In lstReportList.SelectedItems
                objdbfrm.SQLString = "Delete From reports Where reports.name='" & CheckString(reportName, "", True) & "';"
                objdbfrm.Execute(objdbfrm.SQLString)
                g_Audit.AuditAction(reportName, Auditing.Actions.Modified, 0, objdbfrm, "")
            Next
            LoadReports()
        Catch ex As Exception
            MsgBox("Error deleting reports. Some of the selected reports may not have been deleted.", MsgBoxStyle.Critical)
            LogEvent("Delete Reports: " & ex.Message)
            Try
                LoadReports()
            Catch
            End Try
        Finally

        End Try
    End Sub

    Private Sub frmReports_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            ' F1 opens help for this form's name, F6 and F8 both close the form, F7 spell-checks
            ' when a checker exists, and F12 searches. Any exception is swallowed.
            Select Case e.KeyCode
                Case Keys.F1
                    OpenHelp(Me.Name)
                Case Keys.F6
                    Me.Close()
                Case Keys.F7
                    If g_SpellCheck IsNot Nothing Then g_SpellCheck.SpellCheck(Me)
                Case Keys.F8
                    Me.Close()
                Case Keys.F12
                    Search(Me)
            End Select
        Catch

        End Try
    End Sub
End Class
