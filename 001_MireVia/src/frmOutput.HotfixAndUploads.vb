' Fills the form's hotfix, upload, UPS, scheduled-task, group, runtime and distributed-app views
' for the computer in m_intComputerID, and opens an uploaded file when it is double-clicked. Data
' comes from queries through objDB or from delimited strings held in computersHash. The
' lstHActions, lstUPS, lstTasks and lstAvailableApps fills are each wrapped between
' PrepareListView and FinishListView. FillToolsTasks tags lstUploadDir with either "http" or a
' local folder path, and lstUploadDir_DoubleClick reads that tag to choose between downloading
' into the temp folder and opening the stored path directly. Exceptions are caught and ignored at
' several levels, so a failing query or malformed value ends only its enclosing block.
Imports System.Net
Imports System.IO
Imports EvvaLin.Extensions
Imports EvvaLin.Data
Imports MireVia.LibWrap
Imports System.Web.HttpUtility
Imports MireVia.Logging
Imports EvvaLin.Interfaces
Partial Public Class frmOutput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled in FillToolsTasks from the IDs in computersHash("DistributedApps"); each item's Tag
    ''' holds the AppID.
    ''' </summary>
    Friend WithEvents lstAvailableApps As System.Windows.Forms.ListView
    ''' <summary>
    ''' Set in FillHotfix from computersHash("OS"), but only on the call that first configures
    ''' lstHotFixes.
    ''' </summary>
    Friend WithEvents lblOSNAME As System.Windows.Forms.Label
    Friend WithEvents lblVersionName As System.Windows.Forms.Label


    ''' <summary>
    ''' Fills lstHActions with this computer's patch job history, then configures lstHotFixes once
    ''' and refreshes it; later calls only refresh lstHotFixes.
    ''' </summary>
    Public Sub FillHotfix()
        ' With no database connection neither list is touched.
        If objDB Is Nothing Then Exit Sub

        Dim m_objLVState As ListViewState
        Try
            m_objLVState = PrepareListView(lstHActions)
            ' Takes the 50 most recently finished jobs. The left join keeps jobs with no matching
            ' Commands row, and their Status comes back null, which is the case tested below.
            Dim ds As DataSet = objDB.ExecuteDataTable("select QueuedDate,`Success`,Patches,FinishedDate,Install,Result,Commands.Status from h_Patching left join Commands using (CmdID) where h_Patching.ComputerID=" & m_intComputerID & " order by FinishedDate Desc LIMIT 50 ")

            If Not ds Is Nothing Then
                If ds.Tables(0).Rows.Count > 0 Then
                    For Each dr As DataRow In ds.Tables(0).Rows
                        With lstHActions.Items.Add(dr("QueuedDate").ToString)
                            Try
                                Dim actniRowColor As Color
                                ' A VB local declared without an initializer keeps its value
                                ' across loop passes, so each row's colour is computed from the
                                ' previous row's result.
                                actniRowColor = swapColor(actniRowColor)
                                .BackColor = actniRowColor


                                ' Success -1 is split further by the command's Status: null gives
                                ' "Never Executed", 2 gives "Executing", any other value gives
                                ' "Pending". 1 and 0 map to not completed and completed, and any
                                ' other value leaves the cell blank.
                                If CInt(dr("Success")) = -1 Then
                                    If dr.IsNull("Status") Then
                                        .SubItems.Add("Command Never Executed")
                                    Else
                                        If CInt(dr("Status")) = 2 Then

                                            .SubItems.Add("Command Executing")
                                        Else
                                            .SubItems.Add("Pending")
                                        End If
                                    End If
                                ElseIf CInt(dr("Success")) = 1 Then
                                    .SubItems.Add("Command not completed")
                                ElseIf CInt(dr("Success")) = 0 Then
                                    .SubItems.Add("Command completed")
                                Else
                                    .SubItems.Add("")
                                End If
                                ' Patches holds a comma-separated list of hotfix IDs, shown as
                                ' their distinct titles.
                                If dr.IsNull("Patches") Then
                                    .SubItems.Add("")
                                Else
                                    ' The IDs are escaped first and the commas are turned into
                                    ' "','" afterwards, so the added quotes stay unescaped. For
                                    ' example, "101,102" becomes ('101','102').
                                    .SubItems.Add(objDB.GetValue("select Group_Concat(Distinct Title) From HotFixData Where HotfixID in ('" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(dr("Patches").ToString).Replace(",", "','") & "');", "-9999"))
                                End If
                                If dr.IsNull("FinishedDate") Then
                                    .SubItems.Add("")
                                Else
                                    .SubItems.Add(dr("FinishedDate").ToString)
                                End If
                                ' Only Install = 1 is shown as "Install"; every other value is
                                ' shown as "Remove".
                                If CInt(dr("Install")) = 1 Then
                                    .SubItems.Add("Install")

                                Else
                                    .SubItems.Add("Remove")
                                End If
                                If dr.IsNull("Result") Then
                                    .SubItems.Add("")
                                Else
                                    .SubItems.Add(dr("Result").ToString)
                                End If

                            Catch ex As Exception
                            End Try
                        End With
                    Next
                End If
            End If
            ' ds is Nothing when the query returned nothing, and the inner Try absorbs the
            ' resulting exception.
            Try
                ds.Dispose()
            Catch
            End Try
            ds = Nothing
            ' Pairs with the PrepareListView call above for lstHActions.
            FinishListView(m_objLVState, True)
        Catch ex As Exception
        End Try
        Try
            'Fill Hotfixes
            If Not lstHotFixes.m_objdb Is Nothing Then : lstHotFixes.RefreshList() : Exit Sub : End If
            lstHotFixes.Tag = m_intComputerID

            lblVersionName.Text = computersHash("Version").ToString
            lblOSNAME.Text = computersHash("OS").ToString

            lstHotFixes.Tag = m_intComputerID

            ' The OS name, with a trailing space added, goes through
            ' NormalizeOperatingSystemForPatching. The result is escaped and must equal
            ' Hotfixdata.OS in the join below.
            Dim sOS As String = computersHash("OS").ToString & " "

            sOS = StringUtilities.NormalizeOperatingSystemForPatching(sOS)

            ' All settings are gathered into one properties object, which is handed to lstHotFixes
            ' in a single assignment.
            Dim l As New EvvaLin.Interfaces.ILabListView.LabListViewProperties

            ' Plain commas separate the fields, while arguments inside each expression are written
            ' with ";;". In the ELT call, Approved + 2 picks the label: -1 gives 'Remove', 0
            ' 'Not-Set', 1 'Install', 2 'Ignored', 3 'Denied' and 4 'Not Applicable'.
            l.fieldlist = "IF(HotFix.Success=1;;'Push Success';;IF(HotFix.Success=-1;;'Agent Queued';;'')) as `Successful`,HotFix.QueuedDate as `Queued Date`,HotFix.FinishedDate as `Finished Date`,IF(Hotfix.Pushed=1;;'Pushed';;'Not Attempted') as `Pushed`,hotfix.InstallDate as `Install Date`,ELT(HotFix.Approved + 2;;'Remove';;'Not-Set';;'Install';;'Ignored';;'Denied';;'Not Applicable') as `Approved`,IF(Hotfix.Installed=1;;'Installed';;'Missing') as `Installed`,HotFixData.Title as `Title`,HotFixData.DownloadURL as `Download URL`,CONCAT('KB';;HotFixData.KBID) as `KB Article`,HotFixData.Description as `Description`,HotFixData.SupportURL as `Support URL`,HotFixData.Severity as `Severity`,HotFixData.CategoryName as `Category`,HotFixData.PatchType as `Patch Type`,HotFixData.Uninstall as `Uninstallable`,HotFixData.Date_Added as `Date Added`,LENGTH(hotfixdata.severity) > 0 as `Severe`,IF(HotFix.Failed=1;;'Push Failed';;IF(HotFix.Failed=-1;;'Agent Reattempt';;'')) as `Failed`"
            ' These names are the backtick aliases from fieldlist, in display order.
            l.columnlist = "KB Article,Category,Severity,Installed,Pushed,Approved,Title,Queued Date,Finished Date,Failed,Successful"
            l.hiddenlist = "Description,Severe"
            ' The inner join drops hotfixes with no Hotfixdata row for this OS. The left joins
            ' keep a row even when the location, client or contact is missing.
            l.body = "From ((((Hotfix Join Hotfixdata on HotFixData.HotFixID=HotFix.HotFixID and Hotfixdata.OS='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(sOS) & "') Left Join Computers on Computers.ComputerID=HotFix.ComputerID) Left Join Locations on Computers.LocationID=Locations.LocationID) Left Join Clients on Clients.ClientID=Computers.ClientID) Left Join Contacts on Contacts.ContactID=Computers.ContactID"
            ' m_intComputerID is an Integer, so it is concatenated without quoting.
            l.where = "not isnull(HotFixData.KBID) and hotfixdata.ignore=0 and HotFix.ComputerID=" & m_intComputerID
            l.idColumn = "hotfixdata.hotfixid"
            l.sortField = "Installed"
            l.groupField = ""
            l.sortOrder = 1
            l.filterControl = ""
            l.formatControl = "Failed,A,,,2,,0,,,1,Push Failed,1,000000,EE0000,2|Category,A,,,2,,0,,|Installed,A,,,2,,0,,,1,Missing,1,,,1|Severity,A,,,2,,0,,|Approved,A,,,2,,0,,|"
            l.iconControl = "107|"
            l.imageList = objFrmMain.imgListNav
            l.settingsName = "Agent Hotfixes"
            With lstHotFixes
                .m_objdb = objDB
                .SearchVisibleColumnsToolStripMenuItem.Checked = True
                .WildCardSearchToolStripMenuItem.Checked = True
                ' PrepareSubItem is called back by lstHotFixes as it builds each item.
                .PrepareListItemHandler = AddressOf Me.PrepareSubItem
                .Properties = l
            End With
            ' Only the local reference is released; lstHotFixes still holds the object through
            ' Properties.
            l = Nothing
            lstHotFixes.RefreshList()
        Catch
            'Ignore
        End Try

    End Sub


    ''' <summary>
    ''' The tag set by FillToolsTasks decides the path: "http" means the item's Tag is a bare file
    ''' name to fetch into the temp folder, and anything else means the Tag is a full path to open
    ''' directly.
    ''' </summary>
    Private Sub lstUploadDir_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstUploadDir.DoubleClick
        Try
            If TypeOf sender Is System.Windows.Forms.ListView Then
                If DirectCast(sender, ListView).SelectedItems.Count > 0 Then
                    If lstUploadDir.Tag.ToString = "http" Then
                        ' The trailing backslash is forced so that the prefix test below matches
                        ' whole folder names only.
                        Dim strTempDir As String = Path.GetFullPath(System.Environment.ExpandEnvironmentVariables("%Temp%")).TrimEnd("\"c) & "\"
                        Dim strLocalFile As String = Path.GetFullPath(strTempDir & DirectCast(sender, ListView).SelectedItems(0).Tag.ToString)
                        ' Rejects tags that resolve outside the temp folder or to the folder
                        ' itself. A tag of "..\a.txt" resolves to Temp's parent and fails the
                        ' prefix test. An empty tag resolves to strTempDir and fails the length
                        ' test.
                        If Not strLocalFile.StartsWith(strTempDir, StringComparison.OrdinalIgnoreCase) OrElse strLocalFile.Length <= strTempDir.Length Then Exit Sub
                        Dim buf As Byte()
                        ' An empty ALTSCREENSHOTURL uses the default web DB. Any other value
                        ' points a ControlCenter client at that base URL plus
                        ' "/Evvalin/ControlCenter.asmx".
                        If objConfig.Prop("ALTSCREENSHOTURL", "") = "" Then
                            ' GetFile is given the stored web credentials, this computer's ID and
                            ' the selected file name.
                            buf = MireVia.db.WebDB.GetFile(objConfig.WebUsername, objConfig.WebPassword, Me.ComputerID.ToString, DirectCast(sender, ListView).SelectedItems(0).Tag.ToString)
                        Else
                            Dim wc As WebControlCenter.WebControlCenter = Nothing
                            wc = New WebControlCenter.WebControlCenter
                            wc.Url = (objConfig.Prop("ALTSCREENSHOTURL", "") & "/Evvalin/ControlCenter.asmx")
                            wc.CookieContainer = New CookieContainer
                            wc.EnableDecompression = True
                            ' Same request as the default branch, but sent to the alternate
                            ' service with its own cookie container and decompression enabled.
                            buf = wc.GetFile(objConfig.WebUsername, objConfig.WebPassword, Me.ComputerID.ToString, DirectCast(sender, ListView).SelectedItems(0).Tag.ToString)
                            wc.Dispose()
                            wc = Nothing
                        End If

                        ' A result of one byte or less writes nothing, but the code below still
                        ' tries to open whatever already sits at strLocalFile. A Nothing result
                        ' throws here, and the outer Catch ends the handler.
                        If buf.Length > 1 Then
                            Dim fs As New FileStream(strLocalFile, FileMode.Create, FileAccess.Write, FileShare.None)
                            fs.Write(buf, 0, buf.Length)
                            fs.Close()
                            fs.Dispose()
                            fs = Nothing
                        End If
                        Try
                            Dim execute As New SHELLEXECUTEINFO
                            ' ShellExecuteEx requires cbSize to equal the size of the structure
                            ' being passed.
                            execute.cbSize = System.Runtime.InteropServices.Marshal.SizeOf(execute)
                            ' 5 is the Win32 SW_SHOW value, so the opened file's window is shown
                            ' normally.
                            execute.nShow = 5
                            execute.lpFile = strLocalFile
                            execute.lpVerb = "open"
                            LibWrap.ShellExecuteEX(execute)
                            execute = Nothing
                        Catch
                        End Try
                    Else
                        'Server-side Uploads
                        Try
                            Dim execute As New SHELLEXECUTEINFO
                            execute.cbSize = System.Runtime.InteropServices.Marshal.SizeOf(execute)
                            execute.nShow = 5
                            ' In the local case the Tag is a full file path, or, for the "." item,
                            ' the upload folder itself, so the folder is opened.
                            execute.lpFile = DirectCast(sender, ListView).SelectedItems(0).Tag.ToString
                            execute.lpVerb = "open"
                            LibWrap.ShellExecuteEX(execute)
                            execute = Nothing
                        Catch
                        End Try
                    End If
                End If
            End If
        Catch ex As Exception
            'pass
        End Try
    End Sub

    ''' <summary>
    ''' Fills the upload list, UPS status, scheduled tasks, groups and searches, agent runtime
    ''' counters and distributed apps. Each section has its own Try, so one failing section does not
    ''' stop the rest.
    ''' </summary>
    Private Sub FillToolsTasks()
        Dim m_objLVState As ListViewState
        Try
            lstUploadDir.Items.Clear()
            lstUploadDir.SmallImageList = objFrmMain.imgListExtensions
            ' A server name beginning with "http" means files are listed through the web service
            ' rather than read from a folder.
            If objConfig.ServerName.ToLower.StartsWith("http") Then
                Dim strFN As String
                If objConfig.Prop("ALTSCREENSHOTURL", "") = "" Then
                    strFN = MireVia.db.WebDB.GetFileList(objConfig.WebUsername, objConfig.WebPassword, Me.ComputerID.ToString)
                Else
                    Dim wc As WebControlCenter.WebControlCenter = Nothing
                    wc = New WebControlCenter.WebControlCenter
                    wc.Url = (objConfig.Prop("ALTSCREENSHOTURL", "") & "/Evvalin/ControlCenter.asmx")
                    wc.CookieContainer = New CookieContainer
                    wc.EnableDecompression = True

                    strFN = wc.GetFileList(objConfig.WebUsername, objConfig.WebPassword, Me.ComputerID.ToString)
                    wc.Dispose()
                    wc = Nothing
                End If
                ' The service returns names separated by ";". Empty pieces, such as one left by a
                ' trailing separator, are skipped below.
                Dim arrtmp As String() = strFN.Split(New Char() {";"c})
                ' The double-click handler checks for this "http" tag.
                lstUploadDir.Tag = "http"
                For Each FN As String In arrtmp
                    If FN <> "" Then
                        With lstUploadDir.Items.Add(FN)
                            .ImageIndex = GetExtensionImage(FN)
                            .Tag = FN
                        End With
                    End If
                Next
            Else
                'Local File
                Dim strRemoteCache As String = objConfig.Main("ElnoLin").ToString & "\Uploads\" & getClientName(CInt(computersHash("ClientID")), "Not Selected") & "\" & computersHash("Name").ToString & "-" & m_intComputerID
                lstUploadDir.Tag = strRemoteCache
                ' The "." entry stands for the folder itself; its Tag is the folder path.
                With lstUploadDir.Items.Add(".")
                    .Tag = strRemoteCache
                    .ImageIndex = 0
                    .StateImageIndex = 1
                End With
                ' On a slow link only the "." entry is listed and the folder contents are not
                ' read.
                If Not objConfig.SlowLink Then
                    If System.IO.Directory.Exists(strRemoteCache) Then
                        Dim arrtmp As String() = System.IO.Directory.GetFiles(strRemoteCache)
                        For Each FN As String In arrtmp
                            With lstUploadDir.Items.Add(Path.GetFileName(FN))
                                .ImageIndex = GetExtensionImage(FN)
                                .Tag = FN

                            End With
                        Next
                    End If
                End If

            End If

            Try
                m_objLVState = PrepareListView(lstUPS)
                lstUPS.Tag = m_intComputerID

                If computersHash("UPS").ToString <> "" Then
                    'Battery:BatteryStatus:Charge:RemainingMinutes|
                    Dim upsstr As String() = SplitString(computersHash("UPS").ToString, "|")
                    For Each tmpstr As String In upsstr
                        If tmpstr.Trim <> "" Then
                            Dim tmparr() As String = SplitString(tmpstr, ":")
                            If tmparr.Length > 0 Then
                                ' Entries are split on ":", showing field 0 as the name, field 2
                                ' with "%" and field 3 with "mins"; field 1 is not shown. For
                                ' example, "UPS1:2:95:40" becomes UPS1, 95%, 40mins.
                                With lstUPS.Items.Add(tmparr(0))
                                    .SubItems.Add(tmparr(2) & "%")
                                    .SubItems.Add(tmparr(3) & "mins")
                                End With
                            End If
                        End If
                    Next
                End If
                FinishListView(m_objLVState, True)

                'Tasks
                m_objLVState = PrepareListView(lstTasks)
                lstTasks.Tag = m_intComputerID
                Dim DS As DataSet
                Dim strTaskIDS As String
                ' Ordered by JobID, and each row's Tag keeps its TaskID.
                DS = objDB.ExecuteDataTable("SELECT TaskID,JobID,Command,StartTime,RunRepeatedly,DaysOfWeek,Interactive FROM scheduledtasks WHERE scheduledtasks.ComputerID=" & m_intComputerID & " order by scheduledtasks.JobID")
                If Not DS Is Nothing Then
                    If DS.Tables(0).Rows.Count > 0 Then
                        For Each dr As DataRow In DS.Tables(0).Rows
                            With lstTasks.Items.Add(dr("JobID").ToString)
                                .SubItems.Add(dr("Command").ToString)
                                ' The format gives a 12-hour time with AM/PM, such as 02:30PM.
                                .SubItems.Add(CDate(dr("StartTime")).ToString("hh:mmtt"))
                                If CInt(dr("RunRepeatedly")) = 1 Then
                                    .SubItems.Add("Yes") 'Recurring
                                Else
                                    .SubItems.Add("No") 'Recurring
                                End If
                                If CInt(dr("Interactive")) = 0 Then
                                    .SubItems.Add("No")
                                Else
                                    .SubItems.Add("Yes")
                                End If
                                ' Reset for each task, because the variable is declared outside
                                ' the loop.
                                strTaskIDS = ""
                                ' DaysOfWeek is a bit mask from 1 for Monday to 64 for Sunday. For
                                ' example, 21 = 1 + 4 + 16 produces "Monday,Wednesday,Friday" once
                                ' the trailing comma is trimmed.
                                If (CInt(dr("DaysOfWeek")) And 1) = 1 Then
                                    strTaskIDS = strTaskIDS & "Monday,"
                                End If
                                If (CInt(dr("DaysOfWeek")) And 2) = 2 Then
                                    strTaskIDS = strTaskIDS & "Tuesday,"
                                End If
                                If (CInt(dr("DaysOfWeek")) And 4) = 4 Then
                                    strTaskIDS = strTaskIDS & "Wednesday,"
                                End If
                                If (CInt(dr("DaysOfWeek")) And 8) = 8 Then
                                    strTaskIDS = strTaskIDS & "Thursday,"
                                End If
                                If (CInt(dr("DaysOfWeek")) And 16) = 16 Then
                                    strTaskIDS = strTaskIDS & "Friday,"
                                End If
                                If (CInt(dr("DaysOfWeek")) And 32) = 32 Then
                                    strTaskIDS = strTaskIDS & "Saturday,"
                                End If
                                If (CInt(dr("DaysOfWeek")) And 64) = 64 Then
                                    strTaskIDS = strTaskIDS & "Sunday,"
                                End If
                                .SubItems.Add(strTaskIDS.TrimEnd(","c))
                                .Tag = dr("TaskID").ToString
                                Dim ltRowColor As Color
                                ltRowColor = swapColor(ltRowColor)
                                .BackColor = ltRowColor
                            End With
                        Next
                    End If
                End If
                Try
                    DS.Dispose()
                Catch
                End Try
                DS = Nothing
                FinishListView(m_objLVState, True)
            Catch
            End Try

            'Groups
            Try
                lstGroups.Tag = m_intComputerID
                lstGroups.Items.Clear()
                ' Each value is the group name with "-Group" appended, then a CHAR(0) and the
                ' GroupID. CONVERT ... USING utf8 makes the result come back as text.
                lstGroups.Items.AddRange(objDB.GetValues("SELECT CONVERT(CONCAT(MasterGroups.FullName,'-Group',CHAR(0),MasterGroups.GroupID) USING utf8) FROM SubGroupWChildren JOIN MasterGroups USING(GroupID) WHERE SubGroupWChildren.ComputerID=" & m_intComputerID & " Order By MasterGroups.FullName").ToArray)
                ' A blank entry separates the groups from the searches that follow.
                lstGroups.Items.Add(" ")
                ' Searches are listed the same way, with "-Search" and the sensor ID after the
                ' CHAR(0).
                lstGroups.Items.AddRange(objDB.GetValues("SELECT CONVERT(CONCAT(SensorChecks.Name,'-Search',CHAR(0),SensorChecks.SensID) USING utf8) FROM Searches JOIN SensorChecks ON Sensorchecks.sensid=Searches.SearchID WHERE Searches.ComputerID=" & m_intComputerID & " Order By SensorChecks.Name").ToArray)
            Catch
            End Try


            Try
                If computersHash("Permissions").ToString <> "" Then
                    ' Time|Running Checks|Pending Checks|RemoteAgent|Probe Position|LooperTime|ActiveThreads
                    Dim arrtmp() As String = SplitString(computersHash("Permissions").ToString, "|")
                    ' The code reads the fields by position: 0 running checks, 1 pending checks, 2
                    ' remote monitors, 3 probe position, 4 start time, 5 active threads.
                    txtRunningC.Text = arrtmp(0).ToString
                    txtPendingC.Text = arrtmp(1).ToString
                    txtRemoteMons.Text = arrtmp(2).ToString
                    ' A probe position of -1 is shown as "Done".
                    If CInt(arrtmp(3)) = -1 Then
                        txtProbePos.Text = "Done"
                    Else
                        txtProbePos.Text = arrtmp(3).ToString
                    End If
                    ' Field 5 is optional and is shown only when the string has six or more
                    ' fields.
                    If arrtmp.Length > 5 Then txtActiveThreads.Text = arrtmp(5).ToString

                    If IsDate(arrtmp(4)) Then
                        Dim intStartTime As Date = CDate(arrtmp(4))
                        ' Elapsed time is whole minutes between the start time and LTNow(False),
                        ' taken as an absolute value, so a start 90 minutes earlier shows "90
                        ' mins".
                        txtRunningTime.Text = System.Math.Abs(CInt(LTNow(False).Subtract(intStartTime).TotalMinutes)).ToString & " mins"
                        'Otherwise treat the value as a file time
                    Else
                        ' A non-date value is read as a UTC Windows file time and converted to
                        ' local time before the same subtraction.
                        Dim intStartTime As Date = DateTime.FromFileTimeUtc(CLng(arrtmp(4))).ToLocalTime()
                        txtRunningTime.Text = (System.Math.Abs(CInt(LTNow(False).Subtract(intStartTime).TotalMinutes))).ToString & " mins"
                    End If

                End If
            Catch
            End Try
            ' A value made only of commas counts as empty and leaves lstAvailableApps untouched.
            If computersHash("DistributedApps").ToString.TrimEnd(",".ToCharArray) <> "" Then
                m_objLVState = PrepareListView(lstAvailableApps)
                lstAvailableApps.Tag = m_intComputerID
                ' Null characters are removed and only pieces that parse as integers are kept, so
                ' " 5,abc,7," becomes "5,7" before it goes into the IN list.
                Dim AppIDs As String = computersHash("DistributedApps").ToString.Replace(Chr(0), "")
                AppIDs = AppIDs.TrimEnd(",".ToCharArray).TrimStart(",".ToCharArray)
                Dim safeIDs As New List(Of String)
                Dim intAppID As Integer
                For Each strAppID As String In AppIDs.Split(","c)
                    If Integer.TryParse(strAppID.Trim, intAppID) Then safeIDs.Add(intAppID.ToString)
                Next
                AppIDs = String.Join(",", safeIDs)
                Dim bgColor As Color = Color.WhiteSmoke
                ' Column positions follow this select: 0 AppID, 1 Name, 2 Filename, 3 Description.
                Dim ds As DataSet = objDB.ExecuteDataTable("select AppID,Name,Filename,Description from availableapps where AppID in (" & AppIDs.Trim & ") Order By Name")
                If Not ds Is Nothing Then
                    If ds.Tables(0).Rows.Count > 0 Then
                        For Each dr As DataRow In ds.Tables(0).Rows
                            bgColor = swapColor(bgColor)
                            With lstAvailableApps.Items.Add(dr(1).ToString)
                                .ImageIndex = 33
                                If Not dr.IsNull(0) Then .Tag = dr(0).ToString
                                .UseItemStyleForSubItems = True
                                If Not dr.IsNull(2) Then .SubItems.Add(dr(2).ToString) Else .SubItems.Add("")
                                If Not dr.IsNull(3) Then .SubItems.Add(dr(3).ToString) Else .SubItems.Add("")
                                ' The row colour is swapColor applied to the already advanced
                                ' bgColor; bgColor itself moves once per row.
                                .BackColor = swapColor(bgColor)
                            End With
                        Next
                    End If
                End If
                Try
                    ds.Dispose()
                Catch
                End Try
                ds = Nothing
                FinishListView(m_objLVState, True)
            End If
        Catch ex As Exception
            'pass
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the comment text every time. The extra-data control is rebuilt only when
    ''' CompleteRefresh is set or the panel is empty, so a normal call keeps the existing control.
    ''' </summary>
    Private Sub fillComments(Optional ByVal CompleteRefresh As Boolean = False)
        Try
            txtComment.Text = computersHash("Comment").ToString
        Catch
        End Try
        ' Separate from the comment Try, so a missing Comment entry does not stop the panel from
        ' being built.
        Try
            If CompleteRefresh OrElse pnlExtraData.Controls.Count = 0 Then
                pnlExtraData.Controls.Clear()
                ' The control is built for this computer ID, with 1 passed as its second argument.
                Dim CustomControl As New ucExtraDataFields(m_intComputerID, 1)
                CustomControl.Dock = DockStyle.Fill
                pnlExtraData.Controls.Add(CustomControl)
                ' The panel still holds the control; only the local reference is dropped.
                CustomControl = Nothing
            End If
        Catch
        End Try
    End Sub
End Class
