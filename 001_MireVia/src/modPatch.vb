Module modPatch
    'PatchType 0=ALL  1=Important and above 2=approved
    Friend Sub PatchPCs(ByRef objdb As db, ByVal computerid As Integer, ByVal PatchType As Integer)
        Try
            Dim ds As DataSet
            Dim sql As String = ""
            Dim cnt As Integer = 0

            ' Any other PatchType leaves sql empty.
            Select Case PatchType
                Case 0 'serverity field not entered ALL
                    sql = "SELECT Hotfix.ComputerID, HotFix.HotFixID" & _
                         " FROM HotFix JOIN Computers ON HotFix.ComputerID=Computers.ComputerID" & _
                         " WHERE Computers.ComputerID=" & computerid & " and HotFix.Installed=0" & _
                         " ORDER BY HotFix.ComputerID"
                Case 1 'Important and above
                    sql = "SELECT Hotfix.ComputerID, HotFix.HotFixID" & _
                         " FROM HotFix JOIN HotFixData Using (HotFixID)" & _
                         " JOIN Computers ON HotFix.ComputerID=Computers.ComputerID" & _
                          " WHERE Computers.ComputerID=" & computerid & " and (HotFixData.Severity<>'' OR  HotFixData.CategoryName='Critical Updates') AND HotFix.Installed=0" & _
                         " ORDER BY HotFix.ComputerID"
                Case 2
                    sql = "SELECT Hotfix.ComputerID, HotFix.HotFixID" & _
                          " FROM HotFix JOIN Computers ON HotFix.ComputerID=Computers.ComputerID" & _
                          " WHERE Computers.ComputerID=" & computerid & " and HotFix.Approved=1 AND HotFix.Installed=0" & _
                          " ORDER BY HotFix.ComputerID"
            End Select

            Dim pids As String = ""
            Dim inList As String = ""
            Dim ok As Boolean = False
            Dim sqlI As String = ""

            ds = objdb.ExecuteDataTable(sql)

            If Not ds Is Nothing Then
                If ds.Tables(0).Rows.Count > 0 Then

                    ' The first character is the install type, read back by Substring(0, 1), and
                    ' the ids start at index 2. Rows 5 and 7 give "1|5,7," and the command gets
                    ' "1|5,7".
                    pids = "1|"
                    For Each dr As DataRow In ds.Tables(0).Rows
                        sqlI = "Insert Into Commands (ComputerID,Command,FastTalk,Parameters) Values("
                        sqlI = sqlI & computerid & ",100,0,"
                        pids = pids & dr("HotFixID").ToString & ","
                        inList = inList & CheckString(dr("HotFixID").ToString, ",", True)
                    Next

                    If pids <> "" Then
                        sqlI = sqlI & CheckString(pids.TrimEnd(CChar(",")), ")", True)
                        ' The returned id is stored as CmdID in both h_Patching and HotFix, tying
                        ' them to this one command.
                        Dim cmdid As Integer = objdb.ExecuteSQLL(sqlI)

                        objdb.Execute("Insert Into h_Patching (ComputerID,CmdID,QueuedDate,Success,Patches,FinishedDate,Install) Values(" & CheckString(computerid.ToString, ",", True) & _
                            CheckString(cmdid.ToString, ",Now(),-1,", True) & _
                            CheckString(pids.Substring(2).ToString, ",NOW(),", True) & _
                            CheckString(pids.Substring(0, 1).ToString, ");", True))

                        objdb.Execute("Update HotFix Set Failed=0,Success=0,QueuedDate=Now(),CmdID=" & cmdid & ",FinishedDate=Now(),InstallType=" & CheckString(pids.Substring(0, 1).ToString, ",", True) & _
                                      " Where HotFixID in (" & inList.TrimEnd(CChar(",")) & ")")
                    End If
                End If
            End If

            ' ds may be Nothing here, so a failing Dispose is ignored.
            Try
                ds.Dispose()
            Catch
            End Try

            ds = Nothing
        Catch ex As Exception
            ' Errors are only logged, never rethrown, so the caller cannot tell that queuing
            ' failed.
            LogEvent("ScanPCPatch: " & ex.Message)
        End Try
    End Sub


End Module
