' Lets the user pick a database monitor template and opens the agent editor with either a new
' agent built from that template or an empty one. On load, the combo is filled from AgentDefaults,
' and each item holds the template name and its ID joined by Chr(0). Selecting an item shows that
' template's description. Next parses the ID back out and copies the template row into a new
' Agents row through pfCreateDBADefault. It then refreshes the open "All Monitors" list when there
' is one, opens the editor on the new ID and closes the form.
Imports System.ComponentModel

Public Class frmDBAgentSelection

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Index 0 is treated as no template, and so is any item that does not split into exactly two
    ''' parts; both give ID 0. For an item built as "CPU Check" &amp; Chr(0) &amp; "7", aParts is
    ''' {"CPU Check", "7"} and ID becomes 7.
    ''' </summary>
    Private Sub cmdNext_Click(sender As Object, e As EventArgs) Handles cmdNext.Click
        Dim ID As Integer = 0
        If cboAgents.SelectedIndex > 0 Then
            Dim aParts As String() = CStr(cboAgents.SelectedItem).Split(Chr(0))
            If aParts.Length = 2 Then
                ID = CInt(aParts(1))
            Else
                'not found
                ID = 0
            End If
        Else
            ID = 0
        End If

        If ID > 0 Then


            'Need to create new default agent
            'add it in to Agents
            'update frmAgentsList lstDatabaseMonitors
            'load frmDbAgentMgr with new Active id
            ID = pfCreateDBADefault(ID)

            'Update open window
            Try
                ' The refresh is best effort: any failure while finding or refreshing the "All
                ' Monitors" window is swallowed, so the editor still opens.
                If g_OpenWindows.List.ContainsKey("All Monitors") Then
                    Dim F As frmAgentsList = g_OpenWindows.List.Item("All Monitors")

                    F.lstDatabaseMonitors.RefreshList()

                End If
            Catch ex As Exception

            End Try


            ' ID now holds the new Agents row ID, or 0 when the copy failed. A failed template
            ' copy therefore shows a message instead of opening an empty editor.
            If ID > 0 Then
                Call objFrmMain.OpenWindow_DAgent(Nothing, Nothing, ID)
            Else
                MsgBox("Error Creating Template Database Agent")
            End If
        Else
            Call objFrmMain.OpenWindow_DAgent(Nothing, Nothing) 'will be "Start Fresh"
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies one AgentDefaults row into a new Agents row and returns the new row's ID. It returns
    ''' 0 when the template row is not found exactly once, when the insert gives no positive ID, or
    ''' when any exception occurs.
    ''' </summary>
    Public Function pfCreateDBADefault(id As Integer) As Integer
        'expecting id as int
        'option to set ComputerID, LocID, ClientID
        Try

            Dim ds As DataSet = objdbfrm.ExecuteDataTable("Select `Name`, `CheckAction`, `AlertMessage`,`AlertAction`, `Interval`, `Where`, `What`, `DataOut`, `Comparor`, `DataIn`, `IDField`, `AlertStyle`, `Changed` from AgentDefaults where AgentDefaultID = " & id)

            If ds.Tables.Count = 1 Then
                If ds.Tables(0).Rows.Count = 1 Then

                    Dim dr As DataRow = ds.Tables(0).Rows(0)

                    '`AgentID` (needs this), `Name`, `LocID`, `ClientID`, `ComputerID`, `DriveID`, `CheckAction`, `AlertAction`, `ContactID`, `interval`, `Where`, `What`, `DataOut`, `Comparor`, `DataIn`, `FailCount`, `IDField`, `SQLError`, `AlertStyle`, `Changed`, `LastScan`, `LastFailed`, `LastFailMail`, `ChangeBit`, `EmailSubject`, `AttachmentName`, `send_attachment`, `RepeatEmail`  
                    Dim sql As String = "Insert into Agents(`Name`, `LocID`, `ClientID`, `ComputerID`, `DriveID`, `CheckAction`, `AlertAction`, `AlertMessage`, `ContactID`, `interval`, `Where`, `What`, `DataOut`, `Comparor`, `DataIn`, `FailCount`, `IDField`, `AlertStyle`, `Changed`,`LastScan`,`LastFailed`) Values("
                    ' Values are appended in the same order as the Insert column list, and each
                    ' CheckString call gets the text that follows its value as the second
                    ' argument. The literal 0,0,0,0 then fills LocID, ClientID, ComputerID and
                    ' DriveID.
                    sql &= modDBaseHelper.CheckString(dr("Name").ToString, ",", True)
                    sql &= "0,0,0,0,"
                    ' A missing CheckAction falls back to '0'.
                    If dr.IsNull("CheckAction") = True Then
                        sql &= "'0',"
                    Else
                        sql &= modDBaseHelper.CheckString(dr("CheckAction").ToString, ",", True)
                    End If
                    ' AlertAction is always '1' for a new agent, whatever the template holds.
                    sql &= "'1',"

                    If dr.IsNull("AlertMessage") = True Then 'default to blank
                        sql &= "'',"
                    Else
                        sql &= modDBaseHelper.CheckString(dr("AlertMessage").ToString, ",", True)
                    End If
                    ' 1 fills ContactID. After it, a missing interval falls back to '300'.
                    sql &= "1,"
                    If dr.IsNull("interval") = True Then
                        sql &= "'300',"
                    Else
                        sql &= modDBaseHelper.CheckString(dr("interval").ToString, ",", True)
                    End If
                    If dr.IsNull("Where") = True Then 'default to none
                        sql &= "'',"
                    Else
                        sql &= modDBaseHelper.CheckString(dr("Where").ToString, ",", True)
                    End If
                    If dr.IsNull("What") = True Then 'default to none
                        sql &= "'',"
                    Else
                        sql &= modDBaseHelper.CheckString(dr("What").ToString, ",", True)
                    End If
                    If dr.IsNull("DataOut") = True Then
                        sql &= "'',"
                    Else
                        ' DataOut is the only template value passed to CheckString with False as
                        ' the third argument.
                        sql &= modDBaseHelper.CheckString(dr("DataOut").ToString, ",", False)
                    End If
                    If dr.IsNull("Comparor") = True Then 'default to =
                        sql &= "'1',"
                    Else
                        sql &= modDBaseHelper.CheckString(dr("Comparor").ToString, ",", True)
                    End If
                    If dr.IsNull("DataIn") = True Then 'default to blank
                        sql &= "'',"
                    Else
                        sql &= modDBaseHelper.CheckString(dr("DataIn").ToString, ",", True)
                    End If
                    ' 0 fills FailCount, so the new agent starts with no failures counted.
                    sql &= "0,"
                    If dr.IsNull("IDField") = True Then 'default to blank
                        sql &= "'',"
                    Else
                        sql &= modDBaseHelper.CheckString(dr("IDField").ToString, ",", True)
                    End If
                    If dr.IsNull("AlertStyle") = True Then
                        sql &= "'1',"
                    Else
                        sql &= modDBaseHelper.CheckString(dr("AlertStyle").ToString, ",", True)
                    End If
                    'default to disabled, but set changed/last scan to now
                    If dr.IsNull("Changed") = True Then
                        ' This branch closes the Values list: Changed, then Now() for both
                        ' LastScan and LastFailed.
                        sql &= "'0',Now(),Now())" 'Disabled on default
                    Else
                        ' Here the closing text ",Now(),Now())" is passed as CheckString's second
                        ' argument, so the statement ends the same way as in the null branch.
                        sql &= modDBaseHelper.CheckString(dr("Changed").ToString, ",Now(),Now())", True)
                    End If
                    ' The result is treated as the new row's ID; anything not positive is returned
                    ' as 0.
                    Dim NewId As Integer = objdbfrm.ExecuteSQLL(sql)
                    Try
                        dr = Nothing
                        ds.Dispose()
                        ds = Nothing
                    Catch ex As Exception

                    End Try

                    If NewId > 0 Then
                        Return NewId
                    Else
                        Return 0
                    End If
                Else
                    Return 0
                End If
            Else
                Return 0
            End If

        Catch ex As Exception
            Return 0
        End Try
    End Function

    Private Sub frmDBAgentSelection_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Each item is Name, Chr(0) and AgentDefaultID in one string, which cmdNext_Click splits
        ' apart again. CONVERT ... USING UTF8 makes the concatenated value come back as text.
        Call cboAgents.Items.AddRange(modMain.objdbfrm.GetValues("Select CONVERT(CONCAT(`Name`,CHAR(0),`AgentDefaultID`) USING UTF8) from AgentDefaults Order by `Name`").ToArray)
    End Sub

    Private Sub cboAgents_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAgents.SelectedIndexChanged
        ' Index 0 is the no-template entry, so it shows a prompt instead of a description.
        If cboAgents.SelectedIndex = 0 Then
            lblDescription.Text = "Select a monitor from the list above to start with default settings."


        Else
            Try
                lblDescription.Text = modMain.objdbfrm.GetValue("select Description from agentdefaults where AgentDefaultID=" & modUtil.GetIDFromCombo(cboAgents), "-9999")
            Catch ex As Exception
                lblDescription.Text = ""
            End Try

            ' An empty description and a failed lookup both end as "No Description".
            If lblDescription.Text.Length = 0 Then
                lblDescription.Text = "No Description"
            End If
        End If
    End Sub
End Class
