' Event handlers for the main form that act on the database and the local install. Two clear
' client permissions and write an audit entry for each client. One installs an expansion package:
' it runs the chosen executable inside a private temp folder, then acts on the command.ini or
' addin.ini that the package leaves behind. One opens a MySQL command-line client against the
' configured server. All of them share the form's database objects and configuration, and the
' install steps share the "_LTExpand" temp folder.
Imports MireVia.modMain
Imports System.IO
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Web
Imports System.Text.RegularExpressions
Imports EvvaLin.Interfaces
Imports EvvaLin.Interfaces.Objects
Imports EvvaLin.Interfaces.Localization

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the selected node's Tag as the ClientID to keep and sets Permissions to 0 for every
    ''' other client, writing one audit entry per client.
    ''' </summary>
    Private Sub ClearAllPermissions_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim objNode As TreeNode = getSelectedNode(sender, e)
            If objNode IsNot Nothing Then
                If MsgBox("Clear Permissions for all clients but this one?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' A Tag that is not numeric makes CInt throw, and the Catch below reports it
                    ' before any update runs.
                    objDB.SQLString = "select ClientID From Clients Where ClientID<>" & CInt(objNode.Tag.ToString)
                    Dim objData As DataSet = objDB.ExecuteDataTable(objDB.SQLString)
                    If objData IsNot Nothing Then
                        ' If there are no other clients, nothing is updated and nothing is
                        ' audited.
                        If objData.Tables(0).Rows.Count > 0 Then
                            For Each objRow As DataRow In objData.Tables(0).Rows
                                ' Each client is updated in its own statement. A failure partway
                                ' leaves the earlier clients cleared and audited and the later
                                ' ones untouched.
                                objDB.Execute("Update Clients Set Permissions=0 Where ClientID=" & CInt(objRow.Item("ClientID")))
                                g_Audit.AuditAction("Cleared", gObjectType.Action, CInt(objRow.Item("ClientID")), objDB, GenerateUpdateBackup(FormLocalizer.GetString("Global.Clients"), CInt(objRow.Item("ClientID")), "ClientID", objDB))
                            Next
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Same as the handler above, but only for the client whose ID is in the selected node's Tag.
    ''' </summary>
    Private Sub ClearPermissions_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim objNode As TreeNode = getSelectedNode(sender, e)
            If objNode IsNot Nothing Then
                If MsgBox("Clear Permissions for this client?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    objDB.Execute("Update Clients Set Permissions=0 Where ClientID=" & CInt(objNode.Tag.ToString))
                    g_Audit.AuditAction("Cleared", gObjectType.Action, CInt(objNode.Tag.ToString), objDB, GenerateUpdateBackup(FormLocalizer.GetString("Global.Clients"), CInt(objNode.Tag.ToString), "ClientID", objDB))
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Installs an expansion package once the user accepts the warning. The chosen executable is
    ''' copied into an emptied temp folder and run until it exits. Then either command.ini drives
    ''' file copies and SQL scripts, or addin.ini drives shell commands and registry writes. When
    ''' both files exist, command.ini wins.
    ''' </summary>
    Private Sub ExpandSystem(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If MsgBox("Expanding your system with third party products introduces the risk of data corruption and system failure. All Problems/Issues incurred because of this Add-In must be reported to the author of said Add-In as Evvalin Software accepts no responsibility and provides no support for third party Add-Ins. Do you agree to accept responsibility for all consequences as a result of this Add-In.", MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.Yes Then
                Dim strdll As String = modUtil.getFile("Expansion Files|*.exe")
                If strdll.Length > 0 Then
                    If File.Exists(strdll) Then
                        ' Keeps only the file name, e.g. "C:\pkg\tool.exe" gives "tool.exe".
                        Dim strFile As String = strdll.Substring(strdll.LastIndexOf("\") + 1)
                        Try
                            ' Clears leftovers from an earlier run. Errors, such as a folder that
                            ' does not exist yet or has no matching files, are ignored.
                            Kill(Path.GetTempPath & "_LTExpand" & "\*.*")
                        Catch
                        End Try
                        Try
                            Directory.CreateDirectory(Path.GetTempPath & "_LTExpand")
                        Catch
                        End Try
                        Try
                            ' Runs again after creation so the folder is empty either way.
                            ' Otherwise File.Copy below would throw if a file of the same name
                            ' remained.
                            Kill(Path.GetTempPath & "_LTExpand" & "\*.*")
                        Catch
                        End Try
                        ' The launched package inherits this working directory, so relative output
                        ' lands in the temp folder.
                        ChDir(Path.GetTempPath & "_LTExpand")

                        File.Copy(strdll, Path.GetTempPath & "_LTExpand" & "\" & strFile)
                        ' Wait is True, so execution blocks here until the package process exits.
                        ' The " /y" argument is passed to it.
                        Shell(Path.GetTempPath & "_LTExpand" & "\" & strFile & " /y", AppWinStyle.MinimizedFocus, True)
                        Dim strExpandName As String
                        If File.Exists(Path.GetTempPath & "_LTExpand\command.ini") Then
                            Dim inifile As New IniFile(Path.GetTempPath & "_LTExpand/command.ini")
                            Dim Flag As Integer = 0
                            ' Keys are read as File0, File1, and so on until one is missing. A gap
                            ' in the numbering ends the loop early.
                            strExpandName = inifile.GetString("Command", ("File" & Flag), "NotFound")
                            Dim strPath As String = "Apps\"

                            Do Until strExpandName = "NotFound"
                                ' An entry "tool.dll|Apps\Extra" gives the name "tool.dll" and the
                                ' path "Apps\Extra\". Without a pipe, the path falls back to
                                ' "Apps\".
                                If strExpandName.IndexOf("|"c) > -1 Then
                                    Dim TmpArray As String() = strExpandName.Split("|"c)
                                    strExpandName = TmpArray(0)
                                    strPath = TmpArray(1).TrimEnd("\"c) & "\"
                                Else
                                    strPath = "Apps\"
                                End If
                                ' The source must resolve inside the temp folder and the target
                                ' inside ElnoLin\Transfer. Entries such as "..\x" fail the check
                                ' and are skipped without notice.
                                If IsInsideFolder(Path.GetTempPath & "_LTExpand", Path.GetTempPath & "_LTExpand" & "\" & strExpandName) AndAlso IsInsideFolder(objConfig.Main.Item("ElnoLin").ToString() & "\Transfer", objConfig.Main.Item("ElnoLin").ToString() & "\Transfer\" & strPath & strExpandName) Then
                                    ' Files already present at the destination are left as they
                                    ' are, never overwritten.
                                    If File.Exists(Path.GetTempPath & "_LTExpand" & "\" & strExpandName) And Not File.Exists(objConfig.Main.Item("ElnoLin").ToString() & "\Transfer\" & strPath & strExpandName) Then
                                        If Not Directory.Exists(objConfig.Main.Item("ElnoLin").ToString() & "\Transfer\" & strPath) Then
                                            Directory.CreateDirectory(objConfig.Main.Item("ElnoLin").ToString() & "\Transfer\" & strPath)
                                        End If
                                        File.Copy(Path.GetTempPath & "_LTExpand" & "\" & strExpandName, objConfig.Main.Item("ElnoLin").ToString() & "\Transfer\" & strPath & strExpandName)
                                    End If
                                End If
                                Flag = Flag + 1
                                strExpandName = inifile.GetString("Command", ("File" & Flag), "NotFound")
                            Loop
                            Flag = 0
                            ' Holds the first result of each script that produced one, for use as
                            ' %IDM1%, %IDM2%, and so on in later scripts.
                            Dim arrJobids As ArrayList = New ArrayList()
                            ' SQL keys are numbered from SQL0, just like the File keys.
                            Dim strSQL As String = inifile.GetString("Command", ("SQL" & Flag), "NotFound")
                            While strSQL <> "NotFound"
                                If IsInsideFolder(Path.GetTempPath & "_LTExpand", Path.GetTempPath & "_LTExpand/" & strSQL) AndAlso File.Exists(Path.GetTempPath & "_LTExpand/" & strSQL) Then
                                    Dim objReader As New StreamReader(Path.GetTempPath & "_LTExpand/" & strSQL)
                                    Dim SQLData As String = objReader.ReadToEnd()
                                    objReader.Close()
                                    ' Adding a leading newline lets the first statement match the
                                    ' pattern, which requires a preceding newline.
                                    SQLData = vbCrLf & SQLData
                                    ' Each match starts right after a newline, with a first
                                    ' character other than '#', and runs to the next ';'. Lines
                                    ' that start with '#' therefore never begin a statement.
                                    Dim m As MatchCollection = Regex.Matches(SQLData, "\n[^\#][^\;]+\;")
                                    Dim objTestStrings As New ArrayList
                                    For Each objMatch As Match In m
                                        ' Each result is stored in order, so a later statement in
                                        ' the same script can use %ID1% for the first statement's
                                        ' result, %ID2% for the second, and so on.
                                        objTestStrings.Add(objDB.ExecuteSQLL(ReplaceIDs(objTestStrings, objMatch.Value, arrJobids)))
                                    Next
                                    ' Only scripts with at least one statement add an entry, so
                                    ' the %IDM% numbers count those scripts, not the SQL keys.
                                    If objTestStrings.Count > 0 Then arrJobids.Add(objTestStrings(0))
                                End If
                                Flag = Flag + 1
                                strSQL = inifile.GetString("Command", ("SQL" & Flag), "NotFound")
                            End While
                        Else
                            If File.Exists(Path.GetTempPath & "_LTExpand\addin.ini") Then
                                Dim inifile As New IniFile(Path.GetTempPath & "_LTExpand" & "\addin.ini")
                                ' Shell keys are numbered from 1. Each command has environment
                                ' variables expanded and runs to completion before the next. The
                                ' first empty value stops the loop.
                                Dim Flag As Integer = 1
                                Dim strExpandCommand As String = inifile.GetString("Addin", ("Shell" & Flag), "")
                                Do Until strExpandCommand = ""
                                    Shell(System.Environment.ExpandEnvironmentVariables(strExpandCommand), AppWinStyle.NormalFocus, True)
                                    Flag = Flag + 1
                                    strExpandCommand = inifile.GetString("Addin", ("Shell" & Flag), "")
                                Loop
                                Flag = 1
                                Dim strReg As String = inifile.GetString("Addin", ("Reg" & Flag), "")
                                ' Every Reg entry, from Reg1 onward, is passed to RegWrite with
                                ' the value 0.
                                Do Until strReg = ""
                                    Dim val As Integer = 0
                                    modRegistry.RegWrite(strReg, val)
                                    Flag = Flag + 1
                                    strReg = inifile.GetString("Addin", ("Reg" & Flag), "")
                                Loop
                            End If
                        End If
                        Try
                            ' An exception in any earlier step goes to the outer Catch. That
                            ' reports it and removes the temp folder, but skips the refresh.
                            Directory.Delete(Path.GetTempPath & "_LTExpand", True)
                        Catch
                        End Try
                        ' Only reached when no earlier step threw, so the message and the tree
                        ' refresh appear only on success.
                        MsgBox("Update Complete")
                        refreshNodes(True, True)
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Try
                Directory.Delete(Path.GetTempPath & "_LTExpand", True)
            Catch
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Normalizes both paths and checks that the candidate starts with the base folder plus a
    ''' trailing separator. With that separator, "C:\T\_LTExpandX\a" does not count as inside
    ''' "C:\T\_LTExpand". The comparison ignores case, and any path that GetFullPath rejects returns
    ''' False.
    ''' </summary>
    Private Function IsInsideFolder(ByVal strBase As String, ByVal strCandidate As String) As Boolean
        Try
            Dim strRoot As String = Path.GetFullPath(strBase).TrimEnd("\"c, "/"c) & "\"
            Return Path.GetFullPath(strCandidate).StartsWith(strRoot, StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Fills %IDn% from IDs and %IDMn% from sIDs, both 1-based. It then sets any placeholder
    ''' numbered 1 to 40 that is still unfilled to "0". Example: with IDs = {17}, "x=%ID1% and
    ''' y=%ID2%" becomes "x=17 and y=0". "%ID1%" never matches inside "%IDM1%", so the two sets stay
    ''' separate.
    ''' </summary>
    Private Function ReplaceIDs(ByVal IDs As ArrayList, ByVal SQL As String, ByVal sIDs As ArrayList) As String
        Try
            For i As Integer = 0 To IDs.Count - 1
                SQL = SQL.Replace("%ID" & (i + 1) & "%", IDs.Item(i).ToString())
            Next
            For i As Integer = 0 To sIDs.Count - 1
                SQL = SQL.Replace("%IDM" & (i + 1) & "%", sIDs.Item(i).ToString())
            Next
            For i As Integer = 1 To 40
                SQL = SQL.Replace("%ID" & i & "%", "0")
                SQL = SQL.Replace("%IDM" & i & "%", "0")
            Next
            Return SQL
        Catch
            Return SQL
        End Try
    End Function
    ''' <summary>
    ''' Opens the MySQL command-line client against the configured server. The password goes in the
    ''' MYSQL_PWD environment variable rather than in the arguments.
    ''' </summary>
    Private Sub SQLPrompt(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Connections configured as http or https URLs are refused here.
            If objConfig.ServerName.ToLower.StartsWith("http") Then
                MessageBox.Show("Cannot run the Mysql Prompt across http connections.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            Dim MySqlClientPath As String = GetMySqlClientPath(objdbMain)
            If String.IsNullOrEmpty(MySqlClientPath) Then
                MessageBox.Show("Unable to find MySql client program.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            ' GetAsyncKeyState returns a negative value while the key is held down. So on a server
            ' install, holding Shift switches to the root account, whose password is stored in the
            ' registry.
            If (objConfig.Server AndAlso (LibWrap.GetAsyncKeyState(Keys.ShiftKey) < 0)) Then

                Dim regkey As RegistryKey = Registry.LocalMachine.OpenSubKey(String.Format("SOFTWARE{0}\EvvaLin\Agent", RegPath), False)
                Dim lp As New EvvaLinSecurity("<ENCRYPTION_PASSPHRASE>")
                If (regkey IsNot Nothing) Then
                    ' If the registry value is missing, the encrypted default decrypts back to
                    ' "pass".
                    Dim MysPass As String = CStr((lp.Decrypt(CStr(regkey.GetValue("MysqlPass", lp.Encrypt("pass"))))))
                    Dim s As Process = New Process
                    s.StartInfo.UseShellExecute = False
                    s.StartInfo.FileName = System.Environment.ExpandEnvironmentVariables(MySqlClientPath)
                    s.StartInfo.EnvironmentVariables("MYSQL_PWD") = MysPass
                    s.StartInfo.Arguments = String.Format(" -h {0} -u root Evvalin", objConfig.ServerName.ToLower().Replace("https://", "").Replace("http://", "").Replace("/", "").Replace(":", ""))
                    s.Start()
                    regkey.Close()
                End If
                regkey = Nothing

            Else
                Dim s As Process = New Process
                s.StartInfo.UseShellExecute = False
                s.StartInfo.FileName = System.Environment.ExpandEnvironmentVariables(MySqlClientPath)
                ' Without Shift, or when not on a server, the configured user name and password
                ' are used.
                s.StartInfo.EnvironmentVariables("MYSQL_PWD") = objConfig.Password
                ' Embedded double quotes are escaped, so the name stays one quoted argument.
                s.StartInfo.Arguments = String.Format(" -h {0} -u ""{1}"" Evvalin", objConfig.ServerName.ToLower().Replace("https://", "").Replace("http://", "").Replace("/", "").Replace(":", ""), CStr(objConfig.Username).Replace("""", "\"""))
                s.Start()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the node update through the objdbtmr connection, and any exception is discarded.
    ''' </summary>
    Friend Sub UpdateClientNodes()
        Try
            UpdateClientNodes(objdbtmr)
        Catch
        End Try
    End Sub
End Class
