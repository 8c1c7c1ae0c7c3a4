Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip
Imports IxbeDor
Imports MySql.Data.MySqlClient
Imports Presentation

''' <summary>
''' Drives a restore that runs in stages. btnLoadBackup_Click lists the backup sources.
''' btnMountBackup_Click unpacks a chosen zip into a work folder. btnScanBackup_Click lists the .sql
''' dumps in that folder. From there a dump can be sourced straight into the live database, or
''' loaded into a separate restore database with btnMountTable_Click so that single rows can be
''' copied back with btnRestoreRecord_Click. Each mysql step runs through RunProcess, which treats
''' any stderr output as failure.
''' </summary>
Public Class frmDatabaseRestore
    ''' <summary>
    ''' Maps lower-case table names to TableMap entries and is filled once on load. In basic mode
    ''' only dumps named here are offered. btnScanBackup_Click writes FilePath and Tablename into
    ''' these shared entries, and the mount and restore handlers read them back.
    ''' </summary>
    Dim BasicMode As Hashtable
    ''' <summary>
    ''' Full path of the mysql client executable. It comes from GetMySqlClientPath, falls back to a
    ''' fixed install path, and can be replaced again in btnLoadBackup_Click with a copy found
    ''' beside the backup folder.
    ''' </summary>
    Dim MysqlBin As String
    ''' <summary>
    ''' Shared command-line prefix for every mysql call: user, host and -B batch mode. Callers
    ''' append an optional database name and an -e statement. The password is not part of it;
    ''' RunProcess passes it through MYSQL_PWD.
    ''' </summary>
    Dim MysqlArgs As String
    ''' <summary>
    ''' Connection string for the restore database. It is used only for MySqlHelper queries
    ''' (Describe and Select) against tables that btnMountTable_Click has loaded.
    ''' </summary>
    Dim MysqlConn As String
    ''' <summary>
    ''' Name of the single primary-key column of the mounted table. It is set in btnMountTable_Click
    ''' and used in btnRestoreRecord_Click to pick rows by the key values stored in item tags.
    ''' </summary>
    Dim SavedKey As String = ""
    ''' <summary>
    ''' Table last loaded into the restore database. btnRestoreRecord_Click copies rows from this
    ''' table into the table of the same name in the live database.
    ''' </summary>
    Dim SavedTable As String = ""

    ''' <summary>
    ''' Offers cleanup only when the table group is enabled, which btnScanBackup_Click does after
    ''' finding dumps. Cleanup drops the restore database and deletes the extracted folder. Any
    ''' failure is swallowed so the form still closes.
    ''' </summary>
    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        g_OpenWindows.Close(sender, e)
        If gbxBackupTables.Enabled Then
            If MsgBox("Cleanup all restored temporary files", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Try
                    Dim ret = RunProcess(MysqlBin, MysqlArgs & " -e""DROP DATABASE evvalinrestore;"" ")
                    ' The TableBase folder is the current backup itself, not a copy extracted by
                    ' this form, so it is never deleted. The comparison is lower-cased, so
                    ' "TABLEBASE" is kept too.
                    If txtTablebase.Text.ToLower <> "tablebase" Then
                        If Directory.Exists(txtBackupFolder.Text & "\" & txtTablebase.Text) Then
                            Directory.Delete(txtBackupFolder.Text & "\" & txtTablebase.Text, True)
                        End If
                    End If
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub


    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Setup Basic list
        BasicMode = New Hashtable
        ' Each table name is added once; Hashtable.Add throws on a duplicate key, so repeating a
        ' name here would fail the load. btnScanBackup_Click uses FriendlyName as the list label.
        ' btnMountTable_Click uses Tablename, PrimaryKey and LimitString, where a non-empty
        ' LimitString becomes a WHERE filter on the preview.
        BasicMode.Add("agents", New TableMap("Internal Monitors", "agentid", "", "", {"driveid", "clientid", "locid", "computerid"}, "CheckAction=0", "", ""))
        BasicMode.Add("alerttemplate", New TableMap("Alert Templates", "AlertActionID", "", "", {"permission", "editpermission"}, "", "AlertActionID", "alerttemplates"))
        BasicMode.Add("applicationblacklist", New TableMap("App Blacklist", "ID", "", "", {""}, "", "", ""))
        BasicMode.Add("applicationwhitelist", New TableMap("App Whitelist", "ID", "", "", {""}, "", "", ""))
        BasicMode.Add("autoservicesblacklist", New TableMap("Services Blacklist", "ServiceID", "", "", {""}, "", "", ""))
        BasicMode.Add("autostartupdefs", New TableMap("Startup Detection Defs", "AutoDefID", "", "", {""}, "", "", ""))
        BasicMode.Add("clients", New TableMap("Clients", "ClientID", "", "", {"permissions"}, "", "", ""))
        BasicMode.Add("computers", New TableMap("Computers", "computerid", "clientid", "clients", {"locationid"}, "", "computerid", "computerconfig"))
        BasicMode.Add("contacts", New TableMap("Contacts", "contactID", "clientid", "clients", {"locationid"}, "", "", ""))
        BasicMode.Add("customcommands", New TableMap("Custom Commands", "ID", "", "", {"appid"}, "", "", ""))
        BasicMode.Add("custommenus", New TableMap("Custom Menus", "MenuID", "", "", {""}, "", "", ""))
        BasicMode.Add("dataviews", New TableMap("Dataviews", "DataviewID", "", "", {"folderid"}, "", "", ""))
        BasicMode.Add("documents", New TableMap("Client Documents", "DocumentID", "", "", {""}, "", "", ""))
        BasicMode.Add("extrafield", New TableMap("Extra Data Fields", "ID", "", "", {""}, "", "extrafieldid", "extrafielddata"))
        BasicMode.Add("hudmain", New TableMap("Heads Up Displays", "HudID", "", "", {"readpermission", "editpermission"}, "", "", ""))
        BasicMode.Add("links", New TableMap("Shared Hyperlinks", "LinkID", "", "", {""}, "", "", ""))
        BasicMode.Add("locations", New TableMap("Locations", "LocationID", "ClientID", "clients", {"probeid", "groupid", "passwordid", "maintenanceid"}, "", "", ""))
        BasicMode.Add("lt_scripts", New TableMap("Scripts", "ScriptID", "folderid", "scriptfolders", {"permission", "editpermission"}, "", "", ""))
        BasicMode.Add("maintenancewindow", New TableMap("Maintenance Windows", "MaintenanceID", "", "", {""}, "", "MaintenanceID", "maintenancewindows"))
        BasicMode.Add("mastergroups", New TableMap("Groups", "GroupID", "", "", {"permissions", "maintenanceid"}, "", "", ""))
        BasicMode.Add("passwords", New TableMap("Client Passwords", "passwordid", "clientid", "clients", {"locationid"}, "", "", ""))
        BasicMode.Add("plugins", New TableMap("Plugins", "PluginID", "", "", {"Enabled"}, "", "", ""))
        BasicMode.Add("processlist", New TableMap("Process Classifications", "ID", "", "", {""}, "", "", ""))
        BasicMode.Add("productkeys", New TableMap("Product Keys", "ID", "clientid", "clients", {"computerid"}, "", "", ""))
        BasicMode.Add("properties", New TableMap("System Properties", "Name", "", "", {""}, "", "", ""))
        BasicMode.Add("redirectors", New TableMap("Redirectors", "RedirectorID", "", "", {""}, "", "redirectorid", "redirectorports"))
        BasicMode.Add("sensorchecks", New TableMap("Searches", "SensID", "", "", {"folderid"}, "querytype=4", "", ""))
        BasicMode.Add("schedules", New TableMap("Schedules", "scheduleid", "", "", {""}, "", "", ""))
        BasicMode.Add("templates", New TableMap("Templates", "templateid", "", "", {"scheduleid"}, "", "", ""))
        BasicMode.Add("tickets", New TableMap("Tickets", "TicketID", "clientid", "clients", {"computerid", "projectid", "LocationID", "UserID"}, "", "ticketid", "ticketdata"))
        BasicMode.Add("users", New TableMap("Users", "UserID", "", "", {""}, "", "", ""))
        BasicMode.Add("virusscanners", New TableMap("Virus Scanner Defs", "VScanID", "", "", {""}, "", "", ""))

        ' The form disables GroupBox1 if no client executable exists at either location, because
        ' every restore step shells out to mysql.exe.
        MysqlBin = GetMySqlClientPath(objdbMain)
        If Not File.Exists(MysqlBin) Then
            MysqlBin = System.Environment.ExpandEnvironmentVariables("%programfiles(x86)%\Evvalin\Mysql\Bin\Mysql.exe")
            If Not File.Exists(MysqlBin) Then
                MsgBox("Cannot find the MYSQL Server Exes", MsgBoxStyle.Critical)
                GroupBox1.Enabled = False
            End If
        End If
        ' An http-style server name means there is no direct MySQL host for mysql.exe to reach
        ' with -h, so the form is disabled in that case too.
        If objConfig.ServerName.ToLower.StartsWith("http") Then
            MsgBox("This must be Run on a Native MYSQL connection and will not work across http", MsgBoxStyle.Critical)
            GroupBox1.Enabled = False
        End If

        MysqlArgs = String.Format(" --user={0} -h {1} -B ", objConfig.Username, objConfig.ServerName)
        ' Pooling is off and the command timeout is 3600 seconds, so large Describe and Select
        ' calls on the restore copy can run long. Convert Zero Datetime lets zero dates in
        ' restored rows load into the DataSet instead of failing.
        Dim restoreConn As New MySqlConnectionStringBuilder(String.Format("Database=evvalinrestore;Data Source={0};Allow User Variables=True;Convert Zero Datetime=True;character set=utf8;old guids = true;default command timeout=3600;Pooling=False",
                                    objConfig.ServerName))
        ' The If operator turns a null username or password into an empty string before it is
        ' assigned to the builder.
        restoreConn.UserID = If(objConfig.Username, String.Empty)
        restoreConn.Password = If(objConfig.Password, String.Empty)
        MysqlConn = restoreConn.ConnectionString
        txtBackupFolder.Text = System.Environment.ExpandEnvironmentVariables("%programfiles%\Evvalin\Backup")

        ' btnRestoreDefault_Click sources DbaseProc.sql as one of its scripts. When that file is
        ' absent, both setup-script buttons are hidden rather than left to fail.
        If Not File.Exists(System.Environment.ExpandEnvironmentVariables("%programfiles%\Evvalin\Setup\DbaseProc.sql")) Then
            btnRestoreDefault.Visible = False
            btnCheckTables.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Fills lstTables from the .sql files in the work folder (backup folder plus txtTablebase).
    ''' The extension test is case-sensitive, so a file ending ".SQL" is skipped. In advanced mode
    ''' every dump is listed with its file path as the Tag. In basic mode only names found in
    ''' BasicMode are listed, with the TableMap as the Tag, which the mount and restore handlers
    ''' check with TypeOf.
    ''' </summary>
    Private Sub btnScanBackup_Click(sender As Object, e As EventArgs) Handles btnScanBackup.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim FoundData As Boolean
            lstTables.BeginUpdate()
            lstTables.Items.Clear()
            If Directory.Exists(txtBackupFolder.Text & "\" & txtTablebase.Text) Then
                FoundData = False
                For Each Fullfile As String In Directory.GetFiles(txtBackupFolder.Text & "\" & txtTablebase.Text)
                    If Path.GetExtension(Fullfile) = ".sql" Then
                        Dim noExt = Path.GetFileNameWithoutExtension(Fullfile)
                        If chkAdvanced.Checked = True Then
                            Dim Li As ListViewItem = New ListViewItem(noExt)
                            Li.Tag = Fullfile
                            lstTables.Items.Add(Li)
                            FoundData = True
                        Else
                            ' File names are lower-cased for the lookup, so "Clients.sql" matches
                            ' the "clients" entry. Tablename keeps the original case of the file
                            ' name.
                            If BasicMode.ContainsKey(noExt.ToLower) Then
                                Dim TM As TableMap = BasicMode.Item(noExt.ToLower)
                                TM.FilePath = Fullfile
                                TM.Tablename = noExt
                                Dim Li As ListViewItem = New ListViewItem(TM.FriendlyName)
                                Li.Tag = TM
                                lstTables.Items.Add(Li)
                                FoundData = True
                            End If
                        End If
                    End If
                Next
                ' The table group is enabled only when at least one dump was listed. An existing
                ' folder with no matching dumps leaves the group in its previous state.
                If FoundData Then
                    gbxBackupTables.Enabled = True
                Else
                    MsgBox("No backup files found in folder """ & txtBackupFolder.Text & "\" & txtTablebase.Text & """", MsgBoxStyle.Critical)
                End If
            Else
                MsgBox("Folder """ & txtBackupFolder.Text & "\" & txtTablebase.Text & """ does not Exist", MsgBoxStyle.Critical)
                gbxBackupTables.Enabled = False
            End If
        Catch ex As Exception
            MsgBox("Load Tables Error " & ex.Message, MsgBoxStyle.Critical)
        End Try
        ' EndUpdate and the cursor reset run after the Try block, so the list repaints and the
        ' cursor returns even after an error.
        lstTables.EndUpdate()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Rebuilds cbxBackupFiles. Each item is a label and a value joined by a null character. The
    ''' label is what cbxBackupFiles_SelectedIndexChanged compares against, and btnMountBackup_Click
    ''' reads the part after the null as the zip path. Index 0 is either "Current Backup" (an
    ''' existing TableBase folder) or the "Select Backup" placeholder. Zips whose names start with
    ''' the product prefix follow, labelled by their last write time.
    ''' </summary>
    Private Sub btnLoadBackup_Click(sender As Object, e As EventArgs) Handles btnLoadBackup.Click
        If Directory.Exists(txtBackupFolder.Text) Then
            Dim FoundData As Boolean = False
            cbxBackupFiles.Items.Clear()
            ' An existing TableBase folder alone counts as found data, even when there are no zip
            ' files.
            If Directory.Exists(txtBackupFolder.Text & "\TableBase") Then
                FoundData = True
                cbxBackupFiles.Items.Add("Current Backup" & vbNullChar & "0")
                txtTablebase.Text = "TableBase"
            Else
                cbxBackupFiles.Items.Add("Select Backup" & vbNullChar & "-1")
                txtTablebase.Text = "TBRestore"
            End If
            For Each Fullfile As String In Directory.GetFiles(txtBackupFolder.Text, "*.zip")
                Dim shortFile = Path.GetFileName(Fullfile)
                If shortFile.StartsWith("Evvalin") Then
                    cbxBackupFiles.Items.Add(File.GetLastWriteTime(Fullfile) & vbNullChar & Fullfile)
                    FoundData = True
                End If
            Next
            cbxBackupFiles.SelectedIndex = 0
            If FoundData Then
                ' If the configured client is missing, the mysql\bin folder beside the backup
                ' folder is tried next. Only a found executable enables the backup group.
                If File.Exists(Environment.ExpandEnvironmentVariables(MysqlBin)) Then
                    gbxBackupInfo.Enabled = True
                    gbxBackupTables.Enabled = False
                Else
                    If File.Exists(txtBackupFolder.Text & "\..\mysql\bin\mysql.exe") Then
                        MysqlBin = txtBackupFolder.Text & "\..\mysql\bin\mysql.exe"
                        gbxBackupInfo.Enabled = True
                        gbxBackupTables.Enabled = False
                    Else
                        MsgBox("Cannot find the MYSQL.exe to do importing", MsgBoxStyle.Critical)
                        gbxBackupInfo.Enabled = False
                        gbxBackupTables.Enabled = False
                    End If
                End If
            Else
                MsgBox("No backup files found in folder """ & txtBackupFolder.Text & """", MsgBoxStyle.Critical)
            End If
        Else
            MsgBox("Folder """ & txtBackupFolder.Text & """ Does not Exist", MsgBoxStyle.Critical)
            gbxBackupInfo.Enabled = False
            gbxBackupTables.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Unpacks the selected zip (index above 0, so neither the current backup nor the placeholder)
    ''' into the TBRestore folder. Picking index 0 instead points txtTablebase back at TableBase.
    ''' </summary>
    Private Sub btnMountBackup_Click(sender As Object, e As EventArgs) Handles btnMountBackup.Click
        If cbxBackupFiles.SelectedIndex > 0 Then
            Me.Cursor = Cursors.WaitCursor
            txtTablebase.Text = "TBRestore"
            gbxBackupTables.Enabled = False
            Try
                ' The folder is deleted and recreated first, so dumps left from an earlier zip
                ' cannot be mixed into this scan.
                If Directory.Exists(txtBackupFolder.Text & "\" & txtTablebase.Text) Then
                    Directory.Delete(txtBackupFolder.Text & "\" & txtTablebase.Text, True)
                End If
                Directory.CreateDirectory(txtBackupFolder.Text & "\" & txtTablebase.Text)

                Dim sFileName As String = cbxBackupFiles.SelectedItem.ToString.Substring(cbxBackupFiles.SelectedItem.ToString.IndexOf(vbNullChar) + 1)
                Using fsInput As New FileStream(sFileName, FileMode.Open, FileAccess.Read, FileShare.Read)
                    Using zipInStream As New ZipInputStream(fsInput)
                        ' Create and get Byte Buffer
                        Dim buffer(4 * 1024) As Byte
                        Dim nReadBytes As Integer

                        ' Loop through Zip Entries to extract Files from Zip
                        Dim extractRoot As String = Path.GetFullPath(txtBackupFolder.Text & "\" & txtTablebase.Text)
                        ' The trailing separator keeps the prefix test below exact. Without it, a
                        ' root of C:\B\TBRestore would also accept a path under C:\B\TBRestore2.
                        If Not extractRoot.EndsWith(Path.DirectorySeparatorChar.ToString) Then
                            extractRoot = extractRoot & Path.DirectorySeparatorChar
                        End If
                        Dim zipEntry As ZipEntry = zipInStream.GetNextEntry()

                        While zipEntry IsNot Nothing

                            ' Create file stream for the uncompressed File/Entery
                            Dim entryPath As String = Path.GetFullPath(txtBackupFolder.Text & "\" & txtTablebase.Text & "\" & zipEntry.Name)
                            ' Each entry is extracted only if its fully resolved path lies under
                            ' the extraction root. For example, an entry named "..\x.sql" resolves
                            ' to C:\B\x.sql, fails this test and is not written.
                            If entryPath.StartsWith(extractRoot, StringComparison.OrdinalIgnoreCase) Then
                                Using dataStream As New FileStream(entryPath, FileMode.Create, FileAccess.Write, FileShare.None, 4096)

                                    ' Loop until all bytes are written to  file stream from the current Zip  entery
                                    Do
                                        ' ZipInputStream.Read returns 0 at the end of the current
                                        ' entry, not at the end of the archive. This loop
                                        ' therefore copies exactly one entry before GetNextEntry
                                        ' moves on.
                                        nReadBytes = zipInStream.Read(buffer, 0, buffer.Length)
                                        If nReadBytes > 0 Then
                                            dataStream.Write(buffer, 0, nReadBytes)
                                        End If
                                    Loop While nReadBytes > 0
                                    dataStream.Close()
                                End Using
                            End If

                            ' Goto Next ZipEntery
                            zipEntry = zipInStream.GetNextEntry()
                        End While
                        zipEntry = Nothing
                        zipInStream.Close()
                    End Using
                    fsInput.Close()
                End Using
                ' Scanning is enabled only after a full extraction. An exception skips this line
                ' and shows the error instead.
                btnScanBackup.Enabled = True
            Catch ex As Exception
                MsgBox("Extract Zip Backup Error " & ex.Message, MsgBoxStyle.Critical)
            End Try
        Else
            txtTablebase.Text = "TableBase"
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Copies the checked rows of the mounted table from the restore database into the live
    ''' database with one mysql statement. The key list comes from item tags set in
    ''' btnMountTable_Click. Tags that pass IsNumeric go in bare, and the rest are escaped and
    ''' quoted. For example, tags 5 and "ab" give 5,'ab' after the trailing comma is trimmed.
    ''' </summary>
    Private Sub btnRestoreRecord_Click(sender As Object, e As EventArgs) Handles btnRestoreRecord.Click
        If lstBackupRecords.CheckedItems.Count > 0 Then
            Dim checklist As String = ""
            For Each checkitem As ListViewItem In lstBackupRecords.CheckedItems
                checkitem.Checked = False
                If IsNumeric(checkitem.Tag.ToString) Then
                    checklist = checklist & checkitem.Tag.ToString & ","
                Else
                    checklist = checklist & "'" & MySqlHelper.EscapeString(checkitem.Tag.ToString) & "',"
                End If
            Next
            checklist = checklist.TrimEnd(",")
            Dim stmt As String
            ' Create-new copies every column except SavedKey. The Describe result is filtered
            ' case-insensitively against the key name, so copied rows do not carry their key
            ' values from the backup.
            If chkCreateNew.Checked Then
                Dim addrows As String = ""
                Dim dst As DataSet = MySqlHelper.ExecuteDataset(MysqlConn, "Describe " & SavedTable)
                ' When Describe returns no rows, addrows stays empty and the INSERT is sent with
                ' an empty column list.
                If dst IsNot Nothing AndAlso dst.Tables(0).Rows.Count > 0 Then
                    For Each dataRow As DataRow In dst.Tables(0).Rows
                        If dataRow.Item("field").ToString.ToLower <> SavedKey.ToLower Then
                            addrows = addrows & "`" & dataRow.Item("field").ToString & "`,"
                        End If
                    Next
                End If
                Try
                    dst.Dispose()
                Catch
                End Try
                addrows = addrows.TrimEnd(",")
                stmt = "INSERT Into Evvalin.`" & SavedTable & "` (" & addrows & ")  (Select " & addrows & " from EvvalinRestore.`" & SavedTable & "` Where `" & SavedKey & "` in (" & checklist & "));"

                Dim ret = RunProcess(MysqlBin, MysqlArgs & " -e""" & stmt & """ ")

                If ret <> "" Then
                    MsgBox("Running MYSQL Error: " & ret, MsgBoxStyle.Critical)
                End If
            Else
                ' REPLACE overwrites a live row with the same key. INSERT IGNORE, when checked,
                ' leaves existing live rows alone and adds only the missing ones.
                Dim Ignore As String = "REPLACE "
                If chkInsertIgnore.Checked Then
                    Ignore = "INSERT IGNORE "
                End If

                stmt = Ignore & " Into Evvalin.`" & SavedTable & "`  (Select * from EvvalinRestore.`" & SavedTable & "` Where `" & SavedKey & "` in (" & checklist & "));"

                Dim ret = RunProcess(MysqlBin, MysqlArgs & " -e""" & stmt & """ ")

                If ret <> "" Then
                    MsgBox("Running MYSQL Error: " & ret, MsgBoxStyle.Critical)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sources each selected dump directly into the live database. This replaces the live tables,
    ''' as the prompt warns. Advanced items carry the file path as the Tag, and basic items carry it
    ''' in TableMap.FilePath.
    ''' </summary>
    Private Sub btnRestoreTable_Click(sender As Object, e As EventArgs) Handles btnRestoreTable.Click
        Try
            If MsgBox("Restore these tables?" & vbNewLine & "All data will be replaced.", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Me.Cursor = Cursors.WaitCursor
                For Each Lsi As ListViewItem In lstTables.SelectedItems
                    If TypeOf Lsi.Tag Is TableMap Then
                        Dim TM As TableMap = DirectCast(Lsi.Tag, TableMap)
                        Dim ret = RunProcess(MysqlBin, MysqlArgs & " evvalin -e""source " & TM.FilePath & """ ")
                        If ret <> "" Then
                            MsgBox("Running Mysql Error: " & ret, MsgBoxStyle.Critical)
                            ' Exit Try stops at the first dump that writes to stderr. Later dumps
                            ' are skipped, and the selection is left in place so it can be
                            ' retried.
                            Exit Try
                        End If
                    Else
                        Dim ret = RunProcess(MysqlBin, MysqlArgs & " evvalin -e""source " & Lsi.Tag.ToString & """ ")
                        If ret <> "" Then
                            MsgBox("Running Mysql Error: " & ret, MsgBoxStyle.Critical)
                            Exit Try
                        End If
                    End If
                Next
                lstTables.SelectedItems.Clear()
            End If
        Catch ex As Exception
            MsgBox("Restore file Error " & ex.Message, MsgBoxStyle.Critical)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads one selected dump into the restore database and previews its rows in lstBackupRecords
    ''' for record-level restore. lstTables_SelectedIndexChanged allows this only for a single
    ''' selection, and Exit For after the preview stops the loop anyway. SavedTable and SavedKey,
    ''' which btnRestoreRecord_Click depends on, are set here.
    ''' </summary>
    Private Sub btnMountTable_Click(sender As Object, e As EventArgs) Handles btnMountTable.Click
        Try
            If lstTables.SelectedItems.Count > 0 Then
                If MsgBox("Load these tables to select records from?" & vbNewLine & "Data will not be touched.", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Me.Cursor = Cursors.WaitCursor
                    For Each Lsi As ListViewItem In lstTables.SelectedItems
                        Dim ret = RunProcess(MysqlBin, MysqlArgs & " -e""CREATE DATABASE evvalinrestore CHARACTER SET utf8;"" ")
                        ' CREATE DATABASE is issued on every mount. A message containing "exists"
                        ' from a repeat mount is accepted as success.
                        If ret = "" OrElse ret.ToLower.Contains("exists") Then
                            Dim Stmt As String = ""
                            Dim PrimK As String = ""
                            If TypeOf Lsi.Tag Is TableMap Then
                                Dim TM As TableMap = DirectCast(Lsi.Tag, TableMap)
                                ret = RunProcess(MysqlBin, MysqlArgs & " evvalinrestore -e""source " & TM.FilePath & """ ")
                                If ret = "" Then
                                    Stmt = "Select * From  " & TM.Tablename
                                    If TM.LimitString <> "" Then
                                        Stmt = Stmt & " WHERE " & TM.LimitString
                                    End If
                                    SavedTable = TM.Tablename
                                    PrimK = TM.PrimaryKey
                                Else
                                    MsgBox("Running Mysql Error: " & ret, MsgBoxStyle.Critical)
                                    Exit Try
                                End If
                            Else
                                ret = RunProcess(MysqlBin, MysqlArgs & " evvalinrestore -e""source " & Lsi.Tag.ToString & """ ")
                                If ret = "" Then
                                    ' In advanced mode the primary key is found from Describe,
                                    ' using the list text (the file name) as the table name. This
                                    ' assumes each dump is named after its table.
                                    Dim dst As DataSet = MySqlHelper.ExecuteDataset(MysqlConn, "Describe " & Lsi.Text)

                                    If dst IsNot Nothing AndAlso dst.Tables(0).Rows.Count > 0 Then
                                        For Each dataRow As DataRow In dst.Tables(0).Rows
                                            ' Only a single-column primary key is accepted. A
                                            ' second PRI row clears PrimK and leaves the loop. For
                                            ' example, a key on (a, b) first sets PrimK to "a",
                                            ' then clears it on "b", and the mount is rejected
                                            ' below.
                                            If dataRow.Item("key").ToString = "PRI" Then
                                                If PrimK = "" Then
                                                    PrimK = dataRow.Item("field").ToString
                                                Else
                                                    PrimK = ""
                                                    Exit For
                                                End If
                                            End If
                                        Next
                                    End If
                                    Try
                                        dst.Dispose()
                                    Catch
                                    End Try
                                    SavedTable = Lsi.Text
                                    Stmt = "Select * From  " & Lsi.Text
                                Else
                                    MsgBox("Running Mysql Error: " & ret, MsgBoxStyle.Critical)
                                    Exit Try
                                End If
                            End If

                            ' The preview is built only when a key is known. Each row's item Tag
                            ' holds its key value as a string, which btnRestoreRecord_Click reads
                            ' from the checked items.
                            If PrimK <> "" Then
                                SavedKey = PrimK
                                lstBackupRecords.Columns.Clear()
                                lstBackupRecords.Items.Clear()
                                lstBackupRecords.BeginUpdate()

                                Dim dst2 As DataSet = MySqlHelper.ExecuteDataset(MysqlConn, Stmt)
                                If dst2 IsNot Nothing AndAlso dst2.Tables(0).Rows.Count > 0 Then
                                    For Each col As DataColumn In dst2.Tables(0).Columns
                                        lstBackupRecords.Columns.Add(col.ColumnName)
                                    Next
                                    For Each dataRow As DataRow In dst2.Tables(0).Rows
                                        ' The first column becomes the item text, and columns 1
                                        ' onward are added as sub-items, so the list lines up with
                                        ' the column headers added above.
                                        Dim li As ListViewItem = lstBackupRecords.Items.Add(dataRow.Item(0).ToString)
                                        li.Tag = dataRow.Item(PrimK).ToString

                                        For j As Integer = 1 To dst2.Tables(0).Columns.Count - 1
                                            li.SubItems.Add(dataRow.Item(j).ToString)
                                        Next
                                    Next
                                End If
                                Try
                                    dst2.Dispose()
                                Catch
                                End Try
                                setColumnWidth(lstBackupRecords, 350)
                                lstBackupRecords.EndUpdate()
                                Exit For
                            Else
                                MsgBox("The table does not have a single primary key and cannot restore individual records.", MsgBoxStyle.Critical)
                                Exit Try
                            End If
                        Else
                            MsgBox("Running Mysql Error: " & ret, MsgBoxStyle.Critical)
                            Exit Try
                        End If
                    Next
                    ' This is reached only after a successful preview, because each failure path
                    ' leaves by Exit Try before enabling record restore.
                    gbxBackupRecords.Enabled = True
                    lstTables.SelectedItems.Clear()
                End If
            End If
        Catch ex As Exception
            MsgBox("Restore Mount Table Error " & ex.Message, MsgBoxStyle.Critical)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The mode follows the selected label. The placeholder disables both actions. "Current Backup"
    ''' scans TableBase directly. A zip must be mounted into TBRestore before it can be scanned.
    ''' </summary>
    Private Sub cbxBackupFiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxBackupFiles.SelectedIndexChanged
        If cbxBackupFiles.Text = "Select Backup" Then
            btnMountBackup.Enabled = False
            btnScanBackup.Enabled = False
            txtTablebase.Text = "TBRestore"
        ElseIf cbxBackupFiles.Text = "Current Backup" Then
            btnMountBackup.Enabled = False
            btnScanBackup.Enabled = True
            txtTablebase.Text = "TableBase"
        Else
            btnMountBackup.Enabled = True
            btnScanBackup.Enabled = False
            txtTablebase.Text = "TBRestore"
        End If
    End Sub

    ''' <summary>
    ''' An empty folder name only disables scanning; other handlers re-enable the button.
    ''' </summary>
    Private Sub txtTablebase_TextChanged(sender As Object, e As EventArgs) Handles txtTablebase.TextChanged
        If txtTablebase.Text = "" Then
            btnScanBackup.Enabled = False
        End If
    End Sub

    Private Sub lstTables_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lstTables.ColumnClick
        SetListViewSorter(sender, e)
    End Sub

    ''' <summary>
    ''' Restore allows any number of selected tables. Mount allows exactly one, because the record
    ''' list and SavedTable hold a single table.
    ''' </summary>
    Private Sub lstTables_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTables.SelectedIndexChanged
        If lstTables.SelectedItems.Count > 1 Then
            btnRestoreTable.Enabled = True
            btnMountTable.Enabled = False
        ElseIf lstTables.SelectedItems.Count > 0 Then
            btnMountTable.Enabled = True
            btnRestoreTable.Enabled = True
        Else
            btnRestoreTable.Enabled = False
            btnMountTable.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The two modes store different Tag types (a path string or a TableMap), so the lists are
    ''' cleared and the groups disabled until the next scan.
    ''' </summary>
    Private Sub chkAdvanced_CheckedChanged(sender As Object, e As EventArgs) Handles chkAdvanced.CheckedChanged
        gbxBackupTables.Enabled = False
        gbxBackupRecords.Enabled = False
        lstTables.Items.Clear()
        lstBackupRecords.Items.Clear()
    End Sub

    Private Sub lstBackupRecords_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lstBackupRecords.ColumnClick
        SetListViewSorter(sender, e)
    End Sub

    ''' <summary>
    ''' Create-new and insert-ignore are mutually exclusive. Checking one unchecks and disables the
    ''' other, and unchecking it enables the other again.
    ''' </summary>
    Private Sub chkCreateNew_CheckedChanged(sender As Object, e As EventArgs) Handles chkCreateNew.CheckedChanged
        If chkCreateNew.Checked Then
            chkInsertIgnore.Enabled = False
            chkInsertIgnore.Checked = False
        Else
            chkInsertIgnore.Enabled = True
        End If
    End Sub

    Private Sub chkInsertIgnore_CheckedChanged(sender As Object, e As EventArgs) Handles chkInsertIgnore.CheckedChanged
        If chkInsertIgnore.Checked Then
            chkCreateNew.Enabled = False
            chkCreateNew.Checked = False
        Else
            chkCreateNew.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Runs a program and returns everything it wrote to stderr. Callers treat an empty string as
    ''' success and any text as an error to show. The password is passed through the MYSQL_PWD
    ''' environment variable rather than the argument list. Stderr is read to the end before
    ''' WaitForExit, so a child that fills the pipe is not left blocked. Stdout is not redirected. A
    ''' start failure returns the exception message, which callers also see as an error.
    ''' </summary>
    Public Function RunProcess(ByVal prog As String, ByVal args As String) As String
        Try
            Dim theProcess As Process
            Dim processInfo As New ProcessStartInfo(prog, args)
            processInfo.RedirectStandardError = True
            processInfo.UseShellExecute = False
            processInfo.CreateNoWindow = True
            processInfo.EnvironmentVariables("MYSQL_PWD") = objConfig.Password
            theProcess = Process.Start(processInfo)
            Using theProcess
                Dim result As String = theProcess.StandardError.ReadToEnd()
                theProcess.WaitForExit()
                Return result
            End Using
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Lets the user pick the backup folder. Existing folders only, since the new-folder button is
    ''' hidden. Lists are refreshed only by the load button.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim fb As New FolderBrowserDialog
        fb.ShowNewFolderButton = False
        fb.RootFolder = Environment.SpecialFolder.MyComputer
        fb.SelectedPath = txtBackupFolder.Text
        If fb.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            txtBackupFolder.Text = fb.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Sources the setup scripts into the live database in a fixed chain: tables, views, triggers,
    ''' procedures, core, then defaults. Each script runs only if the previous one wrote nothing to
    ''' stderr, so a failure stops the remaining scripts.
    ''' </summary>
    Private Sub btnRestoreDefault_Click(sender As Object, e As EventArgs) Handles btnRestoreDefault.Click
        If MsgBox("Restore System Defaults and Create Missing Items.", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Try
                Me.Cursor = Cursors.WaitCursor
                Dim ret = RunProcess(MysqlBin, MysqlArgs & " evvalin -e""source " & Environment.ExpandEnvironmentVariables("%programfiles%\Evvalin\Setup\DbaseTable.sql") & """ ")
                If Not ret = "" Then
                    MsgBox("Running Mysql Error: " & ret, MsgBoxStyle.Critical)
                Else
                    ret = RunProcess(MysqlBin, MysqlArgs & " evvalin -e""source " & Environment.ExpandEnvironmentVariables("%programfiles%\Evvalin\Setup\DbaseViews.sql") & """ ")
                    If Not ret = "" Then
                        MsgBox("Running Mysql Error: " & ret, MsgBoxStyle.Critical)
                    Else
                        ret = RunProcess(MysqlBin, MysqlArgs & " evvalin -e""source " & Environment.ExpandEnvironmentVariables("%programfiles%\Evvalin\Setup\DbaseTrigger.sql") & """ ")
                        If Not ret = "" Then
                            MsgBox("Running Mysql Error: " & ret, MsgBoxStyle.Critical)
                        Else
                            ret = RunProcess(MysqlBin, MysqlArgs & " evvalin -e""source " & Environment.ExpandEnvironmentVariables("%programfiles%\Evvalin\Setup\DbaseProc.sql") & """ ")
                            If Not ret = "" Then
                                MsgBox("Running Mysql Error: " & ret, MsgBoxStyle.Critical)
                            Else
                                ret = RunProcess(MysqlBin, MysqlArgs & " evvalin -e""source " & Environment.ExpandEnvironmentVariables("%programfiles%\Evvalin\Setup\DbaseCore.sql") & """ ")
                                If Not ret = "" Then
                                    MsgBox("Running Mysql Error: " & ret, MsgBoxStyle.Critical)
                                Else
                                    ret = RunProcess(MysqlBin, MysqlArgs & " evvalin -e""source " & Environment.ExpandEnvironmentVariables("%programfiles%\Evvalin\Setup\DbaseDefs.sql") & """ ")
                                    If Not ret = "" Then
                                        MsgBox("Running Mysql Error: " & ret, MsgBoxStyle.Critical)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                MsgBox("Restore Table Error: " & ex.Message, MsgBoxStyle.Critical)
            End Try
            Me.Cursor = Cursors.Default
        End If
    End Sub


    ''' <summary>
    ''' Runs the CheckTables tool with the quoted path of the table script. The tool is started
    ''' through RunProcess, so it receives MYSQL_PWD and its stderr output is reported as an error.
    ''' </summary>
    Private Sub btnCheckTables_Click(sender As Object, e As EventArgs) Handles btnCheckTables.Click
        If MsgBox("Check Tables and fix Differences.", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Try
                Me.Cursor = Cursors.WaitCursor
                Dim ret = RunProcess(Environment.ExpandEnvironmentVariables("%programfiles%\Evvalin\Setup\CheckTables.exe"), """" & Environment.ExpandEnvironmentVariables("%programfiles%\Evvalin\Setup\DbaseTable.sql") & """ ")
                If Not ret = "" Then
                    MsgBox("Running Mysql Error: " & ret, MsgBoxStyle.Critical)
                End If
            Catch ex As Exception
                MsgBox("Restore Table Error: " & ex.Message, MsgBoxStyle.Critical)
            End Try
            Me.Cursor = Cursors.Default
        End If
    End Sub

End Class
