Imports System.IO
Imports System.Web
Imports EvvaLinCommon

Public Class frmDistributedApps
    ''' <summary>
    ''' Identifies the availableapps row this form edits; 0 means a new entry is being created, and
    ''' GetData overwrites it with whichever ID it last loaded.
    ''' </summary>
    Private m_AppID As Integer
    Public Sub New(parent As Form, Optional ByVal AppID As Integer = 0)
        ' This call is required by the Windows Form Designer.
        m_AppID = AppID
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Assigned from objdbfrm in the Load handler, so it is Nothing before Load runs; every query,
    ''' export and audit call on this form goes through it.
    ''' </summary>
    Dim objDB As db
    Dim tTip As ToolTip
    ''' <summary>
    ''' Builds a fresh ToolTip on each call, but fills it only when the ShowToolTips setting is
    ''' true, so with tips off no control gets help text; Justify wraps each hint at 30 characters.
    ''' </summary>
    Private Sub refreshToolTips()
        With Me
            tTip = New ToolTip
            If CBool(objConfig.Windows("ShowToolTips")) Then
                tTip.RemoveAll()
                SetupToolTip(tTip, Text, modToolTips.ToolTipType.Default)
                tTip.SetToolTip(.txtCmdArgs, Justify("Arguments to pass to the above file when its installed.", 30))
                tTip.SetToolTip(.txtDescription, Justify("Enter a description of this app.", 30))
                tTip.SetToolTip(.txtFileBrowse, Justify("This program should be a self extracting exe or setup file.", 30))
                tTip.SetToolTip(.txtName, Justify("The name that will display in the treeview.", 30))
                tTip.SetToolTip(.txtPostInstall, Justify("Command to execute when the main program finishes. This could be the install process after the archive has extracted.", 30))
                tTip.SetToolTip(.txtRegFile, Justify("The changes to make to the registry after install, this is in regedit format.", 30))
                tTip.SetToolTip(.txtUnInstall, Justify("Command to execute to remove the program from the system.", 30))
                tTip.SetToolTip(.btnRegFile, Justify("Registry file to load as the registry changes.", 30))
            End If
        End With
    End Sub
    Private Sub CloseMe()
        Me.Close()
    End Sub
    Private Sub frmDistributedApps_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Uses entry 17 of the main navigation image list as this form's icon.
        Me.Icon = modMainHelper.GetListIcon(objFrmMain.imgListNav, 17)
        objDB = objdbfrm
        Settings.getObjectBounds(Me)
        refreshToolTips()
        ' A zero ID opens the form in add mode, and adding needs the EditEvvaLinApps permission.
        If m_AppID = 0 Then
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditEvvaLinApps) = False Then
                MsgBox("You do not have permission to insert new items.", MsgBoxStyle.Critical)
                ' The close is posted through BeginInvoke so it runs after the Load handler has
                ' returned, not from inside it.
                Me.BeginInvoke(New MethodInvoker(AddressOf CloseMe))
                Exit Sub
            End If
            btnAddNew.Text = "Add New"
            ' The Tag, not the caption, selects the INSERT or UPDATE branch in btnAddNew_Click.
            btnAddNew.Tag = "NEW"
        Else
            btnAddNew.Text = "Save"
            btnAddNew.Tag = "SAVE"
            ' Users without edit rights can still view an existing entry, but the save and browse
            ' buttons are disabled.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditEvvaLinApps) = False Then
                btnAddNew.Enabled = False
                btnRegFile.Enabled = False
                btnFileBrowse.Enabled = False
            End If
            LoadData(m_AppID)
        End If

    End Sub
    ''' <summary>
    ''' Waits 100 ms, then clears the description selection and brings the form forward; any failure
    ''' is ignored.
    ''' </summary>
    Private Sub DeselectText()
        Try
            System.Threading.Thread.Sleep(100)
            txtDescription.Select(0, 0)
            Me.BringToFront()
            Me.Focus()
            Me.Activate()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Before reloading, an enabled save button is treated as unsaved changes; if SaveMessage
    ''' returns True the reload is abandoned and the edits stay.
    ''' </summary>
    Sub LoadData(ByVal AppID As Integer)
        Try
            If btnAddNew.Enabled = True Then
                If SaveMessage() = True Then
                    Exit Sub
                End If
            End If
            ' If the full query fails, GetData is retried with removeReg set, so the other fields
            ' still load without the registry column.
            If GetData(AppID) = False Then
                GetData(AppID, True)
            End If
            ' Filling the text boxes fires TextChanged, which enables the save button; disabling
            ' it afterwards marks the freshly loaded data as unchanged.
            btnAddNew.Enabled = False
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Returns True whenever a DataSet came back, even one with no rows; returns False only if the
    ''' query returned Nothing or threw, in which case the fields are left as they were.
    ''' </summary>
    Private Function GetData(ByVal AppID As Integer, Optional ByVal removeReg As Boolean = False) As Boolean
        Dim bGotResults As Boolean = False
        Try
            m_AppID = AppID
            Dim dsResults As DataSet
            If removeReg Then
                objDB.SQLString = "select Name,Filename,Arguments,postinstall,Uninstall,description From availableapps where AppID= " & m_AppID
            Else
                ' AddReg is stored compressed, so it is uncompressed and converted to latin1 text
                ' in the query before it is decoded on the client.
                objDB.SQLString = "select Name,Filename,Arguments,postinstall,Uninstall,description,convert(UNCOMPRESS(AddReg) using latin1) From availableapps where AppID= " & m_AppID
            End If
            dsResults = objDB.ExecuteDataTable(objDB.SQLString)

            If dsResults Is Nothing = False Then
                If dsResults.Tables(0).Rows.Count > 0 Then
                    For Each drRow As DataRow In dsResults.Tables(0).Rows
                        txtName.Text = drRow.Item(0).ToString()
                        txtFileBrowse.Text = drRow.Item(1).ToString()
                        txtCmdArgs.Text = drRow.Item(2).ToString()
                        txtPostInstall.Text = UnescapeCommand(drRow.Item(3).ToString())
                        txtUnInstall.Text = UnescapeCommand(drRow.Item(4).ToString())
                        txtDescription.Text = drRow.Item(5).ToString()
                        ' Reverses the save encoding in the opposite order: first the %% and %1
                        ' escapes are undone, then the URL encoding.
                        If removeReg = False Then txtRegFile.Text = HttpUtility.UrlDecode(UnescapeCommand(drRow.Item(6).ToString()))
                    Next
                End If
                bGotResults = True
            End If
            ' If dsResults is Nothing, Dispose throws here, and this inner Try swallows it so the
            ' function still returns False.
            Try
                dsResults.Dispose()
            Catch
            End Try
            dsResults = Nothing
        Catch
        End Try
        Return bGotResults
    End Function
    ''' <summary>
    ''' Turns "%%" into "%" and "%1" into "|"; a "%" followed by anything else, or at the end of the
    ''' string, is copied unchanged. For example, "a%1b%%c" becomes "a|b%c".
    ''' </summary>
    Private Function UnescapeCommand(ByVal s As String) As String
        Dim sb As New System.Text.StringBuilder()
        Dim i As Integer = 0
        While i < s.Length
            If s(i) = "%"c AndAlso i + 1 < s.Length AndAlso (s(i + 1) = "%"c OrElse s(i + 1) = "1"c) Then
                sb.Append(If(s(i + 1) = "%"c, "%"c, "|"c))
                i += 2
            Else
                sb.Append(s(i))
                i += 1
            End If
        End While
        Return sb.ToString()
    End Function
    ''' <summary>
    ''' Uses the same unsaved-changes check as LoadData, but here a True from SaveMessage cancels
    ''' the close.
    ''' </summary>
    Private Sub frmDistributedApps_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            If btnAddNew.Enabled = True Then
                If SaveMessage() = True Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            g_OpenWindows.Close(sender, e)
            Settings.setObjectBounds(Me)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Opens the URL stored under CCSilentInstallURL in the configuration, or the built-in default
    ''' if none is set.
    ''' </summary>
    Private Sub lnkSwitchSite_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            objFrmMain.OpenWindow_Link(objConfig.Prop("CCSilentInstallURL", "http://www.msfn.org/board/index.php?s=c5796be6f1dbe3841dca0c88e53a8842&showtopic=12657"), Nothing, False)
        Catch
        End Try

    End Sub
    Private Sub btnFileBrowse_Click(sender As Object, e As EventArgs) Handles btnFileBrowse.Click
        Try
            ' An empty result means the dialog was cancelled, so the current path is kept.
            Dim strBrowse As String = getFile("Executable (*.exe)|*.exe|Archive(*.zip)|*.zip|Registry(*.reg)|*.reg|All Files (*.*)|*.*")
            If strBrowse.Length > 0 Then txtFileBrowse.Text = strBrowse
        Catch
        End Try
    End Sub
    Private Sub btnRegFile_Click(sender As Object, e As EventArgs) Handles btnRegFile.Click
        Try
            ' Replaces the registry text with the whole contents of the chosen .reg file.
            Dim strBrowse As String = getFile("Registry(*.reg)|*.reg")
            If strBrowse.Length > 0 Then
                Dim reader = New StreamReader(strBrowse)
                If reader Is Nothing Then Exit Sub
                txtRegFile.Text = reader.ReadToEnd()
                reader.Close()
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Puts the caret at the end with nothing selected, so the end of a long path or command is
    ''' what shows.
    ''' </summary>
    Private Sub txtCmdArgs_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles txtFileBrowse.MouseEnter, txtCmdArgs.MouseEnter, txtPostInstall.MouseEnter
        Try
            Dim tx As TextBox = CType(sender, TextBox)
            tx.SelectionStart = tx.Text.Length
            tx.SelectionLength = 0
        Catch
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the installer into the server's Transfer\Apps share, then inserts or updates the
    ''' database row according to the button's Tag, and closes the form only if every step
    ''' succeeded.
    ''' </summary>
    Private Sub btnAddNew_Click(sender As Object, e As EventArgs) Handles btnAddNew.Click
        Try
            Dim sFileName As String
            ' Only the part after the last backslash is stored; for example, "C:\setup\app.exe"
            ' gives "app.exe", and a name with no backslash is used as is.
            If txtFileBrowse.Text.IndexOf("\") = -1 Then
                sFileName = txtFileBrowse.Text
            Else
                sFileName = txtFileBrowse.Text.Substring(txtFileBrowse.Text.LastIndexOf("\") + 1)
            End If

            If Not Directory.Exists(objConfig.Main("ElnoLin").ToString & "\Transfer\Apps\") Then
                Dim msg As String = String.Format("Unable to save new tool. Please make sure you can access your EvvaLin server's shared folder at {0} and try again.", objConfig.Main("ElnoLin").ToString)
                MessageBox.Show(msg, "Error Saving Tool", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The copy happens only when no file with that name is in the share yet, so an
            ' existing file of the same name is kept rather than replaced.
            If Not File.Exists(objConfig.Main("ElnoLin").ToString & "\Transfer\Apps\" & sFileName) Then
                If File.Exists(txtFileBrowse.Text) Then File.Copy(txtFileBrowse.Text, objConfig.Main("ElnoLin").ToString & "\Transfer\Apps\" & sFileName, True)
            End If
            Dim addAll As String
            Select Case btnAddNew.Tag.ToString()
                Case "SAVE"
                    ' Rows whose ID is below the HostedAPPLock setting are read-only here. For
                    ' example, with a lock of 100, AppID 42 is refused and AppID 150 can be saved.
                    If CInt(objConfig.Prop("HostedAPPLock", "0")) > m_AppID Then
                        MsgBox("This item is controlled by a Master system and cannot be changed here.", MsgBoxStyle.Critical, "Edit Access Denied")
                        Exit Sub
                    End If
                    Dim strSql As String = "Update availableapps SET "
                    strSql += "Name=" & CheckString(txtName.Text, ",", True)
                    strSql += "FileName=" & CheckString(sFileName, ",", True)
                    strSql += "Arguments=" & CheckString(txtCmdArgs.Text, ",", True)
                    ' "%" must be doubled before "|" becomes "%1"; the other way round, the "%" of
                    ' each "%1" would be doubled as well. For example, "50%|x" becomes "50%%%1x",
                    ' which UnescapeCommand turns back into "50%|x".
                    strSql += "postinstall=" & CheckString(txtPostInstall.Text.Replace("%", "%%").Replace("|", "%1"), ",", True)
                    ' The registry text is URL-encoded and escaped, then wrapped in the SQL
                    ' Compress call; the "),"suffix closes that call and separates it from the
                    ' next column.
                    strSql += "AddReg=Compress(" & CheckString(HttpUtility.UrlEncode(txtRegFile.Text).Replace("%", "%%").Replace("|", "%1"), "),", True)
                    strSql += "Uninstall=" & CheckString(txtUnInstall.Text.Replace("%", "%%").Replace("|", "%1"), ",", True)
                    strSql += "Description=" & CheckString(txtDescription.Text, " ", True)
                    strSql += " Where AppID=" & m_AppID
                    ' The audit entry, with a backup of the current row, is written before the
                    ' UPDATE runs, so the backup holds the values from before the change.
                    g_Audit.AuditAction(Me.Tag.ToString & "-" & Me.Text, 37, m_AppID, objDB, GenerateUpdateBackup("availableapps", m_AppID, "AppID", objDB))
                    objDB.Execute(strSql)
                Case "NEW"
                    addAll = "Insert into availableapps (Name,FileName,Arguments,postinstall,AddReg,Uninstall,Description) Values("
                    addAll &= CheckString(txtName.Text, ",", True)
                    addAll &= CheckString(sFileName, ",", True)
                    addAll &= CheckString(txtCmdArgs.Text, ",", True)
                    addAll &= CheckString(txtPostInstall.Text.Replace("%", "%%").Replace("|", "%1"), ",", True)
                    addAll &= "Compress(" & CheckString(HttpUtility.UrlEncode(txtRegFile.Text).Replace("%", "%%").Replace("|", "%1"), "),", True)
                    addAll &= CheckString(txtUnInstall.Text.Replace("%", "%%").Replace("|", "%1"), ",", True)
                    addAll &= CheckString(txtDescription.Text, ")", True)
                    ' The value ExecuteSQLL returns is passed to the audit where the update branch
                    ' passes m_AppID; the tree is then rebuilt so the new entry appears.
                    g_Audit.AuditAction(Me.Tag.ToString & "-" & Me.Text, 35, objDB.ExecuteSQLL(addAll), objDB, "")
                    FullTreeRefresh()
            End Select
            ' Disabling the button before Me.Close keeps the Closing handler from asking to save
            ' again.
            btnAddNew.Enabled = False
        Catch ex As Exception
            LogEvent(String.Format("There was an error saving tool information: {0}", ex.Message))
            MessageBox.Show(String.Format("There was an error saving tool information: {0}", ex.Message), "Error Saving Tool", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' After an error the form stays open, so the user's input is not lost.
            Exit Sub
        End Try
        Me.Close()
    End Sub
    ''' <summary>
    ''' Required fields turn MistyRose while empty. Any edit enables saving, but only for users who
    ''' have edit rights.
    ''' </summary>
    Private Sub All_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDescription.TextChanged, txtName.TextChanged, txtFileBrowse.TextChanged
        Try
            Dim tb As TextBox = CType(sender, TextBox)
            If tb.Text.Length <= 0 Then
                tb.BackColor = Drawing.Color.MistyRose
            Else
                tb.BackColor = SystemColors.Window
            End If
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditEvvaLinApps) = True Then
                btnAddNew.Enabled = True
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' A file name ending in ".exe" (upper or lower case) produces an expansion package that
    ''' bundles the installer from the share; any other name gets a plain SQL export of this row.
    ''' </summary>
    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Try
            Dim sExport As Button = CType(sender, Button)
            Dim saveFileDialog1 As String = saveFile("SQL File|*.sql|EvvaLin Expansion|*.exe", "")
            If saveFileDialog1.Length > 0 Then
                If saveFileDialog1.ToLower.EndsWith(".exe") Then
                    objDB.MakeExpansion("availableapps", "AppID", m_AppID.ToString(), True, saveFileDialog1, objConfig.Main("ElnoLin").ToString & "\Transfer\Apps\" & Path.GetFileName(txtFileBrowse.Text))
                Else
                    objDB.ExportTable("availableapps", "AppID", m_AppID.ToString(), True, saveFileDialog1, False, "", "", "", "")
                End If
                MsgBox("Export Successful", MsgBoxStyle.Information)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' F5 reloads (still subject to the unsaved-changes prompt), F6 saves, F8 cancels, F11 finds
    ''' this entry in the tree, F7 runs the spell check if one is loaded, F1 opens help and F12
    ''' opens search.
    ''' </summary>
    Private Sub frmDistributedApps_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.F1

                    OpenHelp(Me.Name)

                Case Keys.F5
                    LoadData(m_AppID)
                Case Keys.F7
                    If Not g_SpellCheck Is Nothing Then g_SpellCheck.SpellCheck(Me)
                Case Keys.F8
                    btnCancel.PerformClick()
                Case Keys.F6
                    btnAddNew.PerformClick()
                Case Keys.F11 ' Find in Treeview
                    FindInTree(m_AppID, Me.Name)
                Case Keys.F12
                    Search(Me)
            End Select
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Optional fields get no empty-field colouring; any edit to them only enables saving, and only
    ''' for users who have edit rights.
    ''' </summary>
    Private Sub txtCmdArgs_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtCmdArgs.TextChanged, txtRegFile.TextChanged, txtPostInstall.TextChanged, txtUnInstall.TextChanged
        Try
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditEvvaLinApps) = True Then
                btnAddNew.Enabled = True
            End If
        Catch
        End Try
    End Sub

End Class
