''' <summary>
''' Reads, saves and deletes maintenance windows (table maintenancewindow) and their recurring time
''' frames (table maintenancewindows), and builds the dialog forms that edit them. Lookups of names
''' and comments read the cached RSMaintenanceWindows dataset, while listings, single frames and all
''' writes go straight through objdbfrm. Every data function first checks that objdbfrm exists and
''' returns an empty result if it does not. Saves use insert-or-update SQL, so an ID above zero
''' updates that row and an ID of zero creates one. Writes are logged through g_Audit, and day and
''' mode bit flags are turned into display text here.
''' </summary>
Module modMaintenanceWindows

#Region "Maintenance Windows"
    ''' <summary>
    ''' One time frame row as loaded and saved here: WindowID holds the table's MaintenanceID column
    ''' and FrameID holds its WindowID column, so the two names are swapped relative to the
    ''' database.
    ''' </summary>
    Public Structure _TimeFrame
        Public WindowID As Integer
        Public FrameID As Integer
        ''' <summary>
        ''' Day bit flags as decoded by getDaysFromFlag, and Mode uses the bits read by
        ''' getMaintenanceModeFromFlag.
        ''' </summary>
        Public Days As Integer
        Public StartTime As TimeSpan
        Public Duration As Integer
        Public Mode As Integer
    End Structure
    Public Function getMaintenanceWindows() As Data.DataSet
        If objdbfrm Is Nothing Then Return Nothing

        Try
            ' Each row also carries three correlated counts: how many locations, master groups and
            ' time frames reference that MaintenanceID.
            Return objdbfrm.ExecuteDataTable("select MaintenanceID, Name, Comment, Last_User, Last_Date, (select count(MaintenanceID) from locations where locations.MaintenanceID= maintenancewindow.MaintenanceID) as 'Locations', (select count(MaintenanceID) from mastergroups where mastergroups.MaintenanceID= maintenancewindow.MaintenanceID) as 'Groups', (select count(MaintenanceID) from maintenancewindows where maintenancewindows.MaintenanceID= maintenancewindow.MaintenanceID) as 'Frames' from maintenancewindow order by MaintenanceID")
        Catch ex As Exception

            Return Nothing
        End Try

    End Function
    Public Function getMaintenanceWindowsList() As ArrayList
        If objdbfrm Is Nothing Then Return Nothing
        Try
            ' Served from objCache rather than queried, so it reflects whatever the cache last
            ' loaded.
            Return objCache.MaintWindowslist
        Catch ex As Exception
            Return Nothing

        End Try

    End Function


    Public Function getMaintenanceComment(maintenanceID As Integer) As String
        If objdbfrm Is Nothing Then Return ""
        Try
            ' Filters the cached table with a DataTable.Select expression, so a window missing
            ' from the cache reads as not found even if the database has it.
            Dim rows As Data.DataRow() = objCache.RSMaintenanceWindows.Tables(0).Select("maintenanceid=" & maintenanceID)
            If rows.Length > 0 Then
                getMaintenanceComment = rows(0).Item("comment").ToString
            Else
                getMaintenanceComment = ""
            End If
        Catch ex As Exception
            Return ""

        End Try

    End Function
    Public Function getMaintenanceWindow(windowID As Integer) As String
        If objdbfrm Is Nothing Then Return Nothing
        Try
            Dim rows As Data.DataRow() = objCache.RSMaintenanceWindows.Tables(0).Select("maintenanceid=" & windowID)
            If rows.Length > 0 Then
                ' Name and comment are packed into one string split by a null character; callers
                ' must split on vbNullChar. A missing ID gives "" while a missing connection gives
                ' Nothing.
                getMaintenanceWindow = rows(0).Item("Name").ToString & vbNullChar & rows(0).Item("Comment").ToString
            Else
                getMaintenanceWindow = ""
            End If
        Catch ex As Exception
            Return Nothing

        End Try


    End Function
    Public Function saveMaintenanceWindow(windowID As Integer, name As String, comment As String) As Integer
        ' Returning Nothing from an Integer function yields 0, which callers cannot tell apart
        ' from a failed insert.
        If objdbfrm Is Nothing Then Return Nothing
        Dim sSQL As String = "insert into maintenancewindow ("
        ' With a positive ID the column list and the duplicate-key clause include MaintenanceID,
        ' so an existing row is updated in place; with 0 the database assigns a new ID.
        If windowID > 0 Then sSQL += "MaintenanceID,"
        sSQL += "Name, Comment,Last_Date,Last_User) "
        sSQL += "VALUES("
        If windowID > 0 Then sSQL += CheckString(windowID, ",", True)
        sSQL += CheckString(name, ",", True)
        sSQL += CheckString(comment, ",", True)
        ' Last_Date and Last_User are stamped by the database on both insert and update.
        sSQL += "Now(),f_username()) on duplicate key update "
        If windowID > 0 Then sSQL += "`MaintenanceID`=VALUES(`MaintenanceID`),"
        sSQL += "`Name`=VALUES(`Name`),`Comment`=VALUES(`Comment`),Last_Date=Now(),Last_User=f_username();"

        objdbfrm.SQLString = sSQL
        sSQL = Nothing
        Try
            ' The audit entry is written before the statement runs, so it is recorded even when
            ' the save then fails.
            g_Audit.AuditAction("Modify " & name & " " & comment, LTAuditAreas.MaintenanceWindow, windowID, objdbCMD, "")
            If windowID > 0 Then
                objdbfrm.Execute(objdbfrm.SQLString)
                Return windowID
            Else


                ' New window: the caller gets whatever ExecuteSQLL returns for the insert rather
                ' than the passed ID.
                Return objdbfrm.ExecuteSQLL(objdbfrm.SQLString)
            End If
        Catch ex As Exception
            Return Nothing


        End Try
    End Function
    Public Function deleteMaintenanceWindow(windowID As Integer) As Integer
        If objdbfrm Is Nothing Then Return Nothing
        Try

            Dim returnval As Integer = 0
            ' Removes the window header and then all of its time frames; the result is the sum of
            ' the two Execute results.
            returnval += objdbfrm.Execute("delete from maintenancewindow where MaintenanceID='" & windowID & "' limit 1;")
            returnval += objdbfrm.Execute("delete from maintenancewindows where MaintenanceID='" & windowID & "';")
            g_Audit.AuditAction("Delete Window " & windowID.ToString, LTAuditAreas.MaintenanceWindow, windowID, objdbfrm, "")
            Return returnval
        Catch ex As Exception
            Return Nothing


        End Try


    End Function

    Public Function getMaintenanceTimeFrames(maintenanceID As Integer) As Data.DataSet
        If objdbfrm Is Nothing Then Return Nothing
        Try
            ' Blank or null comments are replaced with 'No Comment' in SQL, and the join adds the
            ' window's Name to every frame row.
            Return objdbfrm.ExecuteDataTable("select WindowID, MaintenanceID, Name, IF(`Comment` = '','No Comment',IFNULL(`Comment`,'No Comment')) as 'Comment', DayOfWeek, TimeStart, Duration, Mode from maintenancewindows join maintenancewindow using (MaintenanceID) where MaintenanceID='" & maintenanceID & "' order by WindowID")
        Catch ex As Exception
            Return Nothing

        End Try
    End Function

    Public Function getMaintenanceTimeFrame(frameID As Integer) As _TimeFrame
        ' Starts from an all-zero structure, which is what comes back when there is no connection,
        ' frameID is not positive, no row matches or the read throws.
        getMaintenanceTimeFrame = New _TimeFrame

        If objdbfrm Is Nothing Then Return getMaintenanceTimeFrame

        Try
            If frameID > 0 Then
                Dim rsTimeFrame As Data.DataSet
                rsTimeFrame = objdbfrm.ExecuteDataTable("select * from maintenancewindows where WindowID=" & frameID)
                If rsTimeFrame IsNot Nothing Then
                    If rsTimeFrame.Tables(0).Rows.Count > 0 Then
                        Dim row As Data.DataRow = rsTimeFrame.Tables(0).Rows(0)
                        With getMaintenanceTimeFrame
                            .WindowID = row.Item("MaintenanceID")
                            .FrameID = row.Item("WindowID")
                            .Days = row.Item("DayOfWeek")
                            ' TimeStart is read back through its string form, so it must parse as
                            ' a TimeSpan such as "08:30:00".
                            .StartTime = TimeSpan.Parse(row.Item("TimeStart").ToString)

                            .Duration = row.Item("Duration")
                            .Mode = row.Item("Mode")
                        End With
                        row = Nothing
                    End If
                End If
                rsTimeFrame = Nothing
            End If
        Catch ex As Exception
            Return getMaintenanceTimeFrame

        End Try
        Return getMaintenanceTimeFrame

    End Function
    Public Function saveMaintenanceTimeFrame(timeframe As _TimeFrame) As Integer
        If objdbfrm Is Nothing Then Return Nothing
        Try
            ' Unpacks the structure into the overload below, which holds all the checks and SQL.
            Return saveMaintenanceTimeFrame(timeframe.WindowID, timeframe.FrameID, timeframe.Days, timeframe.StartTime, timeframe.Duration, timeframe.Mode)
        Catch ex As Exception
            Return Nothing

        End Try

    End Function
    Public Function saveMaintenanceTimeFrame(windowID As Integer, frameID As Integer, days As Integer, startTime As TimeSpan, duration As Integer, mode As Integer) As Integer
        If objdbfrm Is Nothing Then Return Nothing
        ' A frame must belong to a window; a zero-initialized _TimeFrame, such as one that was not
        ' found, is refused here with 0.
        If windowID = 0 Then Return Nothing


        Dim sSQL As String = "insert into maintenancewindows ("
        If frameID > 0 Then sSQL += "WindowID,"
        sSQL += "`MaintenanceID`,`DayOfWeek`,`TimeStart`,`Duration`,`Mode`"

        sSQL += ") VALUES("
        If frameID > 0 Then sSQL += CheckString(frameID, ",", True)

        sSQL += CheckString(windowID, ",", True)
        sSQL += CheckString(days, ",", True)
        sSQL += CheckString(startTime.ToString, ",", True)
        sSQL += CheckString(duration, ",", True)
        ' The last value is followed by a space instead of a comma so the VALUES list closes
        ' cleanly.
        sSQL += CheckString(mode, " ", True)
        sSQL += ") on duplicate key update "
        If frameID > 0 Then sSQL += "`WindowID`=Values(`WindowID`),"
        sSQL += "`MaintenanceID`=Values(`MaintenanceID`),`DayOfWeek`=Values(`DayOfWeek`),`TimeStart`=Values(`TimeStart`),"
        sSQL += "`Duration`=Values(`Duration`),`Mode`=Values(`Mode`)"

        objdbfrm.SQLString = sSQL

        sSQL = Nothing
        Try
            If frameID > 0 Then
                ' For an update the backup argument is evaluated before Execute runs, so it is
                ' built from the row as it stands before the update.
                g_Audit.AuditAction("Modify Frame " & frameID.ToString, LTAuditAreas.MaintenanceWindow, windowID, objdbfrm, GenerateUpdateBackup("maintenancewindows", frameID, "WindowID", objdbfrm))
                objdbfrm.Execute(objdbfrm.SQLString)
                Return frameID
            Else
                g_Audit.AuditAction("Add Frame", LTAuditAreas.MaintenanceWindow, windowID, objdbfrm, "")
                ' Added frame: returns whatever ExecuteSQLL gives for the insert, and the audit
                ' names the parent window rather than a frame.
                Return objdbfrm.ExecuteSQLL(objdbfrm.SQLString)
            End If
        Catch ex As Exception
            Return Nothing

        End Try
    End Function

    Public Function duplicateMaintenanceTimeFrame(frameID As Integer) As Integer
        If objdbfrm Is Nothing Then Return Nothing

        Try
            Dim tFrame As _TimeFrame
            tFrame = getMaintenanceTimeFrame(frameID)
            ' Clearing FrameID forces the insert path, so the copy gets a new row under the same
            ' window. If the source was not found, WindowID is 0 and the save does nothing.
            tFrame.FrameID = 0
            saveMaintenanceTimeFrame(tFrame)
            tFrame = Nothing
            ' Returns 0 whether or not the copy was created; the new frame's ID is not passed
            ' back.
            Return 0
        Catch ex As Exception
            Return Nothing

        End Try
    End Function
    Public Function deleteMaintenanceTimeFrame(frameID As Integer) As Integer
        If objdbfrm Is Nothing Then Return Nothing
        If frameID = 0 Then Return Nothing


        Try
            ' The audit is logged under the frame ID as the record, before the delete runs.
            g_Audit.AuditAction("Delete Window Frame " & frameID.ToString, LTAuditAreas.MaintenanceWindow, frameID, objdbfrm, "")


            Return objdbfrm.Execute("delete from maintenancewindows where WindowID='" & frameID & "' limit 1;")
        Catch ex As Exception
            Return Nothing

        End Try

    End Function
    Public Function getDaysFromFlag(flag As Integer) As String
        getDaysFromFlag = "None"
        ' Zero or negative flags give "None"; otherwise the text is built from each set bit in
        ' Sunday-first order.
        If flag > 0 Then getDaysFromFlag = "" Else Return getDaysFromFlag

        If flag And &H1 Then getDaysFromFlag = "Sun,"
        If flag And &H2 Then getDaysFromFlag += "Mon,"
        If flag And &H4 Then getDaysFromFlag += "Tue,"
        If flag And &H8 Then getDaysFromFlag += "Wed,"
        If flag And &H10 Then getDaysFromFlag += "Thu,"
        If flag And &H20 Then getDaysFromFlag += "Fri,"
        ' Example: flag 3 gives "Sun,Mon," and the final TrimEnd gives "Sun,Mon"; Sat carries no
        ' comma, so nothing has to be trimmed when it is last.
        If flag And &H40 Then getDaysFromFlag += "Sat"
        ' All seven low bits set (127) replaces the list with "Every Day". Higher bits alone, such
        ' as 128, leave an empty string.
        If (flag And &H7F) = &H7F Then getDaysFromFlag = "Every Day"
        Return getDaysFromFlag.TrimEnd(","c)

    End Function

    Public Function getMaintenanceModeFromFlag(flag As Integer) As String
        getMaintenanceModeFromFlag = "None"
        If flag > 0 Then getMaintenanceModeFromFlag = "" Else Return getMaintenanceModeFromFlag

        If flag And &H1 Then getMaintenanceModeFromFlag = "Alerts,"
        If flag And &H2 Then getMaintenanceModeFromFlag += "Scripts,"
        ' Bit 4 overrides the others: flag 5 or 7 gives "Everything", while flag 3 gives
        ' "Alerts,Scripts".
        If flag And &H4 Then getMaintenanceModeFromFlag = "Everything"

        Return getMaintenanceModeFromFlag.TrimEnd(","c)
    End Function
    Public Function getMaintenanceTimeFrameForm(Optional windowID As Integer = 0, Optional frameID As Integer = 0) As Form
        Dim frmTimeFrame As New Form

        With frmTimeFrame
            .Width = 220
            .Height = 355
            .FormBorderStyle = FormBorderStyle.FixedDialog
            .StartPosition = FormStartPosition.CenterParent
            .Text = "Time Frame Settings"
        End With
        Try
            ' If the editor control cannot be built, the caller gets Nothing instead of an empty
            ' form, so it must check before showing it.
            Dim objTimeFrame As New ucMaintenance_TimeFrame(windowID, frameID)
            With objTimeFrame
                .Name = "objTimeFrame"
                frmTimeFrame.Controls.Add(objTimeFrame)
                .Dock = DockStyle.Fill
            End With

        Catch ex As Exception
            Return Nothing

        End Try

        Return frmTimeFrame
    End Function

    Public Function getMaintenanceTimeFramesForm(Optional windowID As Integer = 0, Optional windowName As String = "") As Form
        Dim frmTimeFrames As New Form
        With frmTimeFrames
            .Width = 500
            .Height = 500
            .FormBorderStyle = FormBorderStyle.Sizable
            .StartPosition = FormStartPosition.CenterParent
            .Text = "Edit the Time Frames for "
            ' A given name is used directly; otherwise the name is queried, and an empty result
            ' replaces the whole title with a not-found message.
            If windowName.Length > 0 Then
                .Text += windowName
            Else

                If objdbfrm IsNot Nothing Then
                    Dim foundName As String = objdbfrm.GetValue("select Name from maintenancewindow where MaintenanceID=" & windowID, "")
                    .Text += foundName
                    If String.IsNullOrEmpty(foundName) Then .Text = "Maintenance Window Not Found."

                End If
            End If

        End With
        Dim objTimeFrames As New ucMaintenance_TimeFrames(windowID)
        With objTimeFrames
            .Dock = DockStyle.Fill
            frmTimeFrames.Controls.Add(objTimeFrames)
            ' The close button is shown only when the editor is hosted in this standalone form.
            .tsbCloseButton.Visible = True

        End With

        Return frmTimeFrames
    End Function

    Public Function getMaintenanceWindowForm(Optional windowID As Integer = 0) As Form
        Dim frmWindow As New Form
        With frmWindow
            .Width = 370
            .Height = 165
            .FormBorderStyle = FormBorderStyle.FixedSingle
            .StartPosition = FormStartPosition.CenterParent
            .Text = "Create a New Maintenance Window"
            ' The editor control is created with the ID it was given; the title does not change
            ' when an existing window is opened.
            Dim objWindow As New ucMaintenance_Window(windowID)
            .Controls.Add(objWindow)
            objWindow.Dock = DockStyle.Fill

        End With

        Return frmWindow
    End Function

#End Region

End Module
