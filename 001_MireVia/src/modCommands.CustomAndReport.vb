' Sends stored custom commands and runs reports from menu clicks. SendCustomCommand reads one
' CustomCommands row, asks the user to fill any %ASK% prompts and joins the pieces with "!!!"
' separators. For each destination from GetCommandLocation it builds a placeholder table from the
' clicked list row, text box or tree node, the current user and the database settings. It then
' expands and sends the command to each target computer, first queuing an install of the linked
' app on computers that lack it. ReportGen checks report permission, builds a selection formula
' and hands a path derived from the command name to RunReport; both handlers log exceptions
' through g_Logger.
#Region "Option Statements"

Option Strict On
Option Explicit On 
Option Infer Off

#End Region

#Region "Imports"

Imports System
Imports System.IO
Imports System.Net
Imports System.Web.HttpUtility
Imports System.Threading.Thread
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Environment
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports MireVia.frmMsgBox
Imports MireVia.frmTicketField

#End Region

Partial Module modCommands

#Region "Command Functions"

    ''' <summary>
    ''' Handles a custom command menu click; sender must be a MenuItem whose Text carries the
    ''' CustomCommands ID after a null character, and nothing is sent when that ID is not numeric.
    ''' </summary>
    Friend Sub SendCustomCommand(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Dim command As MenuItem = CType(sender, MenuItem)
            ' The ID is everything after the first ChrW(0): "Restart" & ChrW(0) & "42" gives "42".
            ' With no null character IndexOf returns -1, so the whole caption is taken and usually
            ' fails the numeric test.
            Dim commandID As String = command.Text.Substring(command.Text.IndexOf(ChrW(0)) + 1)
            If IsNumeric(commandID) Then
                Dim destination() As EvvaLinCommandArgs = modCommands.GetCommandLocation(sender, e)
                ' commandID is only put into the query after the IsNumeric check, and the row is
                ' read as a name-to-value table.
                Dim commandInfo As Hashtable = objdbCMD.GetValuesTable("select Command,Parameters,AppID,Local,OutPutFile,DataToSend From CustomCommands Where ID=" & commandID, False)
                Dim sAppLine As String = ""

                ' A positive AppID links the command to a distributable app, and sAppLine becomes
                ' its pipe-joined install descriptor AppID|Filename|Arguments|postinstall|AddReg.
                ' When it stays empty, every install check below is skipped.
                If CInt(commandInfo("AppID")) > 0 Then
                    ' AppNames turns the numeric AppID into the name that keys AvailableApps.
                    Dim appInfo As Hashtable = CType(objCache.AvailableApps(objCache.AppNames(CInt(commandInfo("AppID"))).ToString), Collections.Hashtable)
                    sAppLine = appInfo("AppID").ToString & "|" & appInfo("Filename").ToString & "|" & appInfo("Arguments").ToString & "|" & appInfo("postinstall").ToString & "|" & appInfo("AddReg").ToString
                End If

                Dim strParams As String = commandInfo("Parameters").ToString
                ' Each %ASK%%prompt%%default% token is replaced by the user's answer;
                ' "%ASK%%Folder%%C:\Temp%" shows the prompt "Folder" prefilled with "C:\Temp".
                ' Matches come from the original string, and Replace fills every identical copy
                ' with the first answer.
                For Each m As Match In Regex.Matches(strParams, "\%ASK\%\%([^\%]*)\%\%([^\%]*)\%")
                    If m.Success Then
                        strParams = Replace(strParams, m.Groups(0).Value.ToString, InputBox(m.Groups(1).Value, "Enter Parameters", m.Groups(2).Value, " "c, Nothing))
                    End If
                Next

                ' The finished layout is Command!!!Parameters, then an optional output-file slot
                ' and an optional data slot.
                If commandInfo("Command").ToString <> "" Then
                    strParams = commandInfo("Command").ToString & "!!!" & strParams
                End If

                ' When there is data but no output file, an empty slot is still added so the data
                ' stays in the fourth position: "cmd!!!x" plus "!!!" plus "!!!d" gives
                ' "cmd!!!x!!!!!!d".
                If commandInfo("OutPutFile").ToString <> "" Then
                    strParams = strParams & "!!!" & commandInfo("OutPutFile").ToString
                ElseIf commandInfo("DataToSend").ToString <> "" Then
                    strParams = strParams & "!!!"
                End If

                If commandInfo("DataToSend").ToString <> "" Then
                    strParams = strParams & "!!!" & commandInfo("DataToSend").ToString
                End If

                ' Null destinations are skipped. Each destination gets its own placeholder table,
                ' so values from one selection never carry into the next.
                For Each c As EvvaLinCommandArgs In destination
                    If c Is Nothing Then
                        Continue For
                    End If
                    Dim theQuery As New Hashtable
                    ' Placeholders come only from the first list item, even when several are
                    ' selected.
                    If c.ListItems.Length > 0 AndAlso c.ListItems(0) IsNot Nothing Then
                        Try
                            ' A missing Tag makes ToString throw, and the empty Catch simply
                            ' leaves %id% out.
                            theQuery.Add("%id%", c.ListItems(0).Tag.ToString)
                        Catch
                        End Try
                        Dim iCount As Integer = 0
                        ' Each subitem adds %colN% (counted from 1), %ucolN% (URL-encoded) and
                        ' %HeaderText% if that key is not already present. Column 2 titled "Name"
                        ' holding "PC 1" gives %col2%="PC 1", %ucol2%="PC+1" and %Name%="PC 1".
                        For Each lvsub As ListViewItem.ListViewSubItem In c.ListItems(0).SubItems
                            Try
                                theQuery.Add("%col" & iCount + 1 & "%", lvsub.Text)
                                theQuery.Add("%ucol" & iCount + 1 & "%", UrlEncode(lvsub.Text))
                                If Not theQuery.ContainsKey("%" & c.ListItems(0).ListView.Columns.Item(iCount).Text & "%") Then
                                    theQuery.Add("%" & c.ListItems(0).ListView.Columns.Item(iCount).Text & "%", lvsub.Text)
                                End If
                            Catch
                            End Try
                            ' The counter advances even when a subitem's Adds fail, so %colN%
                            ' numbering stays aligned with the column positions.
                            iCount += 1
                        Next
                        ' From the file explorer's list, the selected file's Tag and the folder
                        ' tree path give %filename%, %path% (ending in a backslash) and
                        ' %fullpath%. An empty selection throws to the outer Catch and stops the
                        ' whole command.
                        If TypeOf c.Sender Is Control AndAlso DirectCast(c.Sender, Control).Name = "lvFileList" Then
                            theQuery.Add("%filename%", CType(c.TargetForm, frmFileExplorer).lvFileList.SelectedItems(0).Tag.ToString)
                            theQuery.Add("%path%", CType(c.TargetForm, frmFileExplorer).tvFolderList.SelectedNode.FullPath & "\")
                            theQuery.Add("%fullpath%", CType(c.TargetForm, frmFileExplorer).tvFolderList.SelectedNode.FullPath & "\" & CType(c.TargetForm, frmFileExplorer).lvFileList.SelectedItems(0).Tag.ToString)
                        End If
                    End If
                    ' A text box adds its text and, when present, its Tag. A tree adds the
                    ' selected node's text, its parent's text, its Tag and its ImageIndex, and
                    ' needs a selected node.
                    If TypeOf (c.Sender) Is TextBox Then
                        theQuery.Add("%textbox%", CType(c.Sender, TextBox).Text)
                        If CType(c.Sender, TextBox).Tag IsNot Nothing Then
                            theQuery.Add("%textboxtag%", CType(c.Sender, TextBox).Tag.ToString)
                        End If
                    ElseIf TypeOf (c.Sender) Is TreeView Then
                        theQuery.Add("%treetext%", CType(c.Sender, System.Windows.Forms.TreeView).SelectedNode.Text)
                        If CType(c.Sender, TreeView).SelectedNode.Parent IsNot Nothing Then theQuery.Add("%treeparenttext%", CType(c.Sender, System.Windows.Forms.TreeView).SelectedNode.Parent.Text)
                        If CType(c.Sender, TreeView).SelectedNode.Tag IsNot Nothing Then
                            theQuery.Add("%treetag%", CType(c.Sender, TreeView).SelectedNode.Tag)
                        End If
                        theQuery.Add("%treeitem%", CType(c.Sender, TreeView).SelectedNode.ImageIndex)
                    End If
                    ' Details of the current user and the configured database connection are added
                    ' for every destination, so command parameters can refer to them.
                    theQuery.Add("%userid%", g_Permissions.User.UserID)
                    theQuery.Add("%userhostname%", Dns.GetHostName)
                    theQuery.Add("%useremail%", g_Permissions.User.Email)
                    theQuery.Add("%dbserver%", objConfig.ServerName)
                    theQuery.Add("%dbport%", objConfig.Port)
                    theQuery.Add("%dbdatabase%", objConfig.Database)
                    theQuery.Add("%dbusername%", objConfig.Username)
                    theQuery.Add("%dbpassword%", objConfig.Password)
                    theQuery.Add("%dbwebusername%", objConfig.WebUsername)
                    theQuery.Add("%dbwebpassword%", objConfig.WebPassword)
                    theQuery.Add("%dbssl%", objConfig.Encrypt)

                    ' When the user answers No, the whole handler exits and later destinations get
                    ' nothing. Yes sends to every computer and moves on to the next destination.
                    If c.bAllClients Then
                        If MsgBox("Issue Command to All Clients?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            For Each p As Integer In getAllComputerIDs()
                                ' DistributedApps is searched for "AppID,", so "3,7,12," already
                                ' contains app 7 and gets no install. A missing value falls back
                                ' to "-9999", which never matches, so the install command is
                                ' queued before the custom command.
                                If sAppLine <> "" AndAlso objdbCMD.GetValue("Select DistributedApps From Computers where computerid=" & p, "-9999").IndexOf(commandInfo("AppID").ToString & ",") = -1 Then
                                    sendCommand(p, modEnums.RemoteCommandIDs.Install, sAppLine, -1, False, 0, "", False, False, False, 0, 0, "", "", 0)
                                End If
                                ' Each computer expands its own copy of strParams:
                                ' DoCommandReplacement runs first with the computer ID and the
                                ' table, then ReplaceVariables fills the %name% placeholders from
                                ' theQuery.
                                Dim doScriptCommandReplacement As String = ""
                                Dim lvsupdates As String = ""
                                Dim strComputerParams As String = strParams
                                DoCommandReplacement(strComputerParams, doScriptCommandReplacement, lvsupdates, p, theQuery)
                                strComputerParams = ReplaceVariables(strComputerParams, theQuery)
                                ' bCommandSent is overwritten on every send, so after the loops it
                                ' holds only the last result.
                                bCommandSent = sendCommand(p, _
                                                           CInt(commandID), _
                                                           strComputerParams, _
                                                           -1, _
                                                           c.ShiftClicked, _
                                                           0, _
                                                           c.Nodekey, _
                                                           False, False, False, 0, 0, "", "", 0)
                            Next
                            ' Continue For makes the widest scope win. The checks go all clients,
                            ' one client's computers, one location, group, search, and finally the
                            ' single computer, and only the first that matches runs.
                            Continue For
                        Else
                            Exit Sub
                        End If
                    End If
                    If c.bAllLocations Then
                        ' bAllLocations sends to every computer of the destination's client.
                        For Each p As Integer In modClients.getComputerIDsFromClient(c.ClientID)
                            If sAppLine <> "" AndAlso objdbCMD.GetValue("Select DistributedApps From Computers where computerid=" & p, "-9999").IndexOf(commandInfo("AppID").ToString & ",") = -1 Then sendCommand(p, modEnums.RemoteCommandIDs.Install, sAppLine, -1, False, 0, "", False, False, False, 0, 0, "", "", 0)
                            Dim doScriptCommandReplacement As String = ""
                            Dim lvsupdates As String = ""
                            Dim strComputerParams As String = strParams
                            DoCommandReplacement(strComputerParams, lvsupdates, doScriptCommandReplacement, p, theQuery)
                            strComputerParams = ReplaceVariables(strComputerParams, theQuery)
                            bCommandSent = sendCommand(p, _
                                                            CInt(commandID), _
                                                            strComputerParams, _
                                                            -1,  _
                                                            c.ShiftClicked, _
                                                            0, _
                                                            c.Nodekey, _
                                                            False, False, False, 0, 0, "", "", 0)
                        Next
                        Continue For
                    End If
                    If c.bAllComputers Then
                        ' bAllComputers sends to every computer at the destination's location.
                        For Each p As Integer In modLocations.getComputerIDsFromLocation(c.LocationID)
                            If sAppLine <> "" AndAlso objdbCMD.GetValue("Select DistributedApps From Computers where computerid=" & p, "-9999").IndexOf(commandInfo("AppID").ToString & ",") = -1 Then sendCommand(p, modEnums.RemoteCommandIDs.Install, sAppLine, -1, False, 0, "", False, False, False, 0, 0, "", "", 0)
                            Dim doScriptCommandReplacement As String = ""
                            Dim lvsupdates As String = ""
                            Dim strComputerParams As String = strParams
                            DoCommandReplacement(strComputerParams, lvsupdates, doScriptCommandReplacement, p, theQuery)
                            strComputerParams = ReplaceVariables(strComputerParams, theQuery)
                            bCommandSent = sendCommand(p, _
                                                            CInt(commandID), _
                                                            strComputerParams, _
                                                            -1, _
                                                            c.ShiftClicked, _
                                                            0, _
                                                            c.Nodekey, _
                                                            False, False, False, 0, 0, "", "", 0)
                        Next
                        Continue For
                    End If
                    If c.GroupID > 0 Then
                        ' A positive GroupID sends to each member computer of that group.
                        For Each p As Integer In modGroups.getComputerIDsFromGroup(c.GroupID)
                            If sAppLine <> "" AndAlso objdbCMD.GetValue("Select DistributedApps From Computers where computerid=" & p, "-9999").IndexOf(commandInfo("AppID").ToString & ",") = -1 Then sendCommand(p, modEnums.RemoteCommandIDs.Install, sAppLine, -1, False, 0, "", False, False, False, 0, 0, "", "", 0)
                            Dim doScriptCommandReplacement As String = ""
                            Dim lvsupdates As String = ""
                            Dim strComputerParams As String = strParams
                            DoCommandReplacement(strComputerParams, lvsupdates, doScriptCommandReplacement, p, theQuery)
                            strComputerParams = ReplaceVariables(strComputerParams, theQuery)
                            bCommandSent = sendCommand(p, _
                                                            CInt(commandID), _
                                                            strComputerParams, _
                                                            -1, _
                                                            c.ShiftClicked, _
                                                            0, _
                                                            c.Nodekey, _
                                                            False, False, False, 0, 0, "", "", 0)
                        Next
                        Continue For
                    End If
                    If c.SearchID > 0 Then
                        ' A positive SearchID sends to each computer that search returns.
                        For Each p As Integer In modGroups.getComputerIDsFromSearch(c.SearchID)
                            If sAppLine <> "" AndAlso objdbCMD.GetValue("Select DistributedApps From Computers where computerid=" & p, "-9999").IndexOf(commandInfo("AppID").ToString & ",") = -1 Then sendCommand(p, modEnums.RemoteCommandIDs.Install, sAppLine, -1, False, 0, "", False, False, False, 0, 0, "", "", 0)
                            Dim doScriptCommandReplacement As String = ""
                            Dim lvsupdates As String = ""
                            Dim strComputerParams As String = strParams
                            DoCommandReplacement(strComputerParams, lvsupdates, doScriptCommandReplacement, p, theQuery)
                            strComputerParams = ReplaceVariables(strComputerParams, theQuery)
                            bCommandSent = sendCommand(p, _
                                                            CInt(commandID), _
                                                            strComputerParams, _
                                                            -1, _
                                                            c.ShiftClicked, _
                                                            0, _
                                                            c.Nodekey, _
                                                            False, False, False, 0, 0, "", "", 0)
                        Next
                        Continue For
                    End If
                    ' No wider scope matched, so only the destination's own computerID receives
                    ' the command, with the same install-then-send sequence.
                    If sAppLine <> "" AndAlso objdbCMD.GetValue("Select DistributedApps From Computers where computerid=" & c.computerID, "-9999").IndexOf(commandInfo("AppID").ToString & ",") = -1 Then sendCommand(c.computerID, modEnums.RemoteCommandIDs.Install, sAppLine, -1, False, 0, "", False, False, False, 0, 0, "", "", 0)
                    Dim doScriptCommandReplacement2 As String = ""
                    Dim lvsupdates2 As String = ""
                    Dim strComputerParams2 As String = strParams
                    DoCommandReplacement(strComputerParams2, lvsupdates2, doScriptCommandReplacement2, c.computerID, theQuery)
                    strComputerParams2 = ReplaceVariables(strComputerParams2, theQuery)
                    bCommandSent = sendCommand(c.computerID, _
                                               CInt(commandID), _
                                               strComputerParams2, _
                                               -1, _
                                               c.ShiftClicked, _
                                               0, _
                                               c.Nodekey, _
                                               False, False, False, 0, 0, "", "", 0)

                Next
            End If
        Catch ex As Exception
            ' Commands already sent before an exception stay sent; the remaining destinations are
            ' dropped and the error is logged.
            g_Logger.LogEventHandler("SendCustomCommand", ex)
        End Try

    End Sub
    ''' <summary>
    ''' Runs the report named by the clicked command for the current selection, and only for users
    ''' who hold the Reports permission.
    ''' </summary>
    Friend Sub ReportGen(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Not g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Reports) Then
                MsgBox("Permission Denied.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            Dim selectionFormula As String = ""
            Dim formulaFields As String = ""
            Dim sRptLoc As String = ""

            Dim destination() As EvvaLinCommandArgs = modCommands.GetCommandLocation(sender, e)
            ' With no destination, or a null first one, there is nothing to report on.
            If destination Is Nothing OrElse destination(0) Is Nothing Then
                Exit Sub
            End If
            Dim sParent As String = ""
            ' The parent menu's caption sets the scope flags: "Client Reports" sets both final
            ' SelectionFormula flags, "Location Reports" sets only the last, and any other parent
            ' sets neither.
            If TypeOf (sender) Is MenuItem AndAlso TypeOf (CType(sender, MenuItem).Parent) Is MenuItem Then
                sParent = CType(CType(sender, MenuItem).Parent, MenuItem).Text
            End If
            ' Spaces in the command name become underscores, so "Disk Usage" maps to
            ' "\Reports\Disk_Usage.rpt". Only the first destination's name is used.
            sRptLoc = "\Reports\" & destination(0).CommandName.Replace(" ", "_") & ".rpt"
            ' SelectionFormula fills selectionFormula and formulaFields from all destinations; (0
            ' = 0) simply passes True.
            modCommands.SelectionFormula(destination, selectionFormula, formulaFields, "", (0 = 0), False, CBool(IIf(sParent = "Client Reports", True, False)), CBool(IIf(sParent = "Client Reports" OrElse sParent = "Location Reports", True, False)))
            If sRptLoc <> "" Then
                ' The audit entry records the report path together with its selection formula
                ' before the report is run.
                g_Audit.AuditAction(sRptLoc & " - " & selectionFormula, LTServiceCommon.ConnectWiseConstants.AuditAction.ReportRun, 0, objdbCMD, "")
                RunReport(sRptLoc, selectionFormula, formulaFields, Nothing, "", False, False)
            End If
        Catch ex As Exception
            ' Permission and selection failures exit quietly, while exceptions here are only
            ' logged.
            g_Logger.LogEventHandler("ReportGen", ex)
        End Try
    End Sub

#End Region
End Module
