Imports System.Drawing.Printing
Imports DevExpress.utils
Imports MySql.Data.MySqlClient
Imports System.Text.RegularExpressions
Imports System.Net.Dns
Imports DevExpress.XtraBars
Imports System.Resources
Imports System.Web
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    Private Sub CustomMenuClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Dim objMenuItem As MenuItem = sender
            Dim objLocations() As modCommands.EvvaLinCommandArgs = Nothing
            objLocations = GetCommandLocation(sender, e)

            If objLocations Is Nothing OrElse (objLocations(0) Is Nothing) Then Exit Sub

            For Each objLocation As modCommands.EvvaLinCommandArgs In objLocations


                If Not objLocation Is Nothing Then
                    Dim objCommandVars As New Collections.Hashtable
                    Dim overrideID As Integer = CType(objLocation.CommandName.Substring(objLocation.CommandName.IndexOf(Chr(0)) + 1), Integer)
                    Dim commandLine As String = objDB.GetValue("Select Filename from custommenus where menuid=" & overrideID, "")
                    Dim commandArgs As String = objDB.GetValue("Select Args from custommenus where menuid=" & overrideID, "")
                    Dim computerID As Integer = 0
                    Dim clientID As Integer = 0

                    If objLocation.bAllComputers Then
                        clientID = objCache.LocationClientID(objLocation.computerID)
                        LoadVariables(objCommandVars, clientID, 2, objDB.Conn)
                        LoadVariables(objCommandVars, clientID, 11, objDB.Conn)
                        LoadVariables(objCommandVars, objLocation.computerID, 3, objDB.Conn)
                        LoadVariables(objCommandVars, objLocation.computerID, 12, objDB.Conn)
                    ElseIf objLocation.bAllLocations Then
                        clientID = objLocation.computerID
                        LoadVariables(objCommandVars, clientID, 2, objDB.Conn)
                        LoadVariables(objCommandVars, clientID, 11, objDB.Conn)

                    Else
                        computerID = objLocation.computerID
                        LoadVariables(objCommandVars, computerID, 1, objDB.Conn)
                        LoadVariables(objCommandVars, computerID, 10, objDB.Conn)
                        LoadVariables(objCommandVars, objCache.ComputerClientID(computerID), 2, objDB.Conn)
                        LoadVariables(objCommandVars, objCache.ComputerClientID(computerID), 11, objDB.Conn)
                        LoadVariables(objCommandVars, objCache.ComputerLocationID(computerID), 3, objDB.Conn)
                        LoadVariables(objCommandVars, objCache.ComputerLocationID(computerID), 12, objDB.Conn)
                        LoadVariables(objCommandVars, computerID, 7, objDB.Conn)
                        LoadVariables(objCommandVars, computerID, 8, objDB.Conn)
                    End If

                    Dim r As Match
                    For Each r In Regex.Matches(commandArgs, "\%ASK\%\%([^\%]*)\%\%([^\%]*)\%")

                        If (r.Success) Then
                            commandArgs = Replace(commandArgs, r.Groups.Item(0).Value.ToString, InputBox(r.Groups.Item(1).Value, "Enter Parameters", r.Groups.Item(2).Value))
                        End If

                    Next


                    If Not objLocation.ListItems Is Nothing AndAlso objLocation.ListItems.Length > 0 AndAlso Not objLocation.ListItems(0) Is Nothing Then
                        'Rows are one by one 
                        Try
                            objCommandVars.Add("%id%", objLocation.ListItems(0).Tag.ToString)
                        Catch
                        End Try

                        'Columns as a whole
                        Dim i As Integer = 0
                        For Each col As ListViewItem.ListViewSubItem In objLocation.ListItems(0).SubItems
                            Try
                                objCommandVars.Add("%col" & i + 1 & "%", col.Text)
                                objCommandVars.Add("%ucol" & i + 1 & "%", HttpUtility.UrlEncode(col.Text))
                                If Not objCommandVars.ContainsKey("%" & objLocation.ListItems(0).ListView.Columns(i).Text & "%") Then objCommandVars.Add("%" & objLocation.ListItems(0).ListView.Columns(i).Text & "%", col.Text)
                            Catch
                            End Try
                            i += 1
                        Next 'Keep on counting even if there is an error
                        If objLocation.Sender.Name = "lvFileList" Then
                            objCommandVars.Add("%filename%", CType(objLocation.TargetForm, frmFileExplorer).lvFileList.SelectedItems(0).Tag.ToString)
                            objCommandVars.Add("%path%", CType(objLocation.TargetForm, frmFileExplorer).tvFolderList.SelectedNode.FullPath & "\")
                            objCommandVars.Add("%fullpath%", CType(objLocation.TargetForm, frmFileExplorer).tvFolderList.SelectedNode.FullPath & "\" & CType(objLocation.TargetForm, frmFileExplorer).lvFileList.SelectedItems(0).Tag.ToString)
                        End If
                    End If

                    If TypeOf objLocation.Sender Is TextBox Then
                        objCommandVars.Add("%Textbox%", CType(objLocation.Sender, TextBox).Text)
                        If CType(objLocation.Sender, TextBox).Tag IsNot Nothing Then
                            objCommandVars.Add("%Textboxtag%", CType(objLocation.Sender, TextBox).Tag.ToString)
                        End If
                    ElseIf TypeOf objLocation.Sender Is TreeView Then
                        objCommandVars.Add("%treetext%", CType(objLocation.Sender, TreeView).SelectedNode.Text)
                        If CType(objLocation.Sender, TreeView).SelectedNode.Parent IsNot Nothing Then
                            objCommandVars.Add("%treeparenttext%", CType(objLocation.Sender, TreeView).SelectedNode.Parent.Text)
                        End If

                        If CType(objLocation.Sender, TreeView).SelectedNode.Tag IsNot Nothing Then
                            objCommandVars.Add("%treetag%", CType(objLocation.Sender, TreeView).SelectedNode.Tag)
                        End If
                        objCommandVars.Add("%treeitem%", CType(objLocation.Sender, TreeView).SelectedNode.ImageIndex)
                    End If

                    objCommandVars.Add("%UserID%", g_Permissions.User.UserID)
                    objCommandVars.Add("%UserHostname%", System.Net.Dns.GetHostName())
                    objCommandVars.Add("%UserEmail%", g_Permissions.User.Email)

                    objCommandVars.Add("%dbServer%", objConfig.ServerName)
                    objCommandVars.Add("%dbPort%", objConfig.Port)
                    objCommandVars.Add("%dbDatabase%", objConfig.Database)
                    objCommandVars.Add("%dbUsername%", objConfig.Username)
                    objCommandVars.Add("%dbPassword%", objConfig.Password)
                    objCommandVars.Add("%dbWebUsername%", objConfig.WebUsername)
                    objCommandVars.Add("%dbWebPassword%", objConfig.WebPassword)
                    objCommandVars.Add("%dbSSL%", objConfig.Encrypt)


                    Dim commandoriginal As String = commandLine
                    commandLine = commandLine.ToLower.Replace(" ", "")

                    If commandLine.StartsWith("script:#") And commandLine.Length > 8 Then

                        commandLine = commandLine.Substring(8)
                        Dim scriptID As Integer = 0
                        If IsNumeric(commandLine) Then
                            scriptID = CType(commandLine, Integer)
                        Else
                            scriptID = objDB.GetValue("Select ScriptID From LT_Scripts Where ScriptGUID=" & CheckString(commandLine, " ", True), "-9999")
                        End If
                        If scriptID > 0 Then
                            objDB.SQLString = "Insert Into PendingScripts (ComputerID,TargetComputerID,ClientID,ScriptID,NextRun,Parameters,`Priority`) "
                            objDB.SQLString &= " Values(" & computerID & "," & computerID & "," & clientID & "," & scriptID & ","
                            objDB.SQLString &= CheckString(Now.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                            objDB.SQLString &= CheckString(ReplaceVariables(commandArgs, objCommandVars), ",8);", True)
                            objDB.Execute(objDB.SQLString)

                        Else
                            MessageBox.Show("Error inserting pending script: Invalid script ID or GUID")
                        End If

                    ElseIf commandLine.StartsWith("dataview:#") And commandLine.Length > 10 Then
                        commandLine = commandLine.Substring(10)
                        Dim dataviewID As Integer = 0
                        If IsNumeric(commandLine) Then
                            dataviewID = CType(commandLine, Integer)
                        Else
                            MessageBox.Show(String.Format("Error creating Dataview: Value ""{0}"" is non-numeric", commandLine))
                        End If
                        If dataviewID > 0 Then
                            objFrmMain.OpenWindow_DataView(dataviewID, 0, 0, "", ReplaceVariables(commandArgs, objCommandVars), False)
                        ElseIf IsNumeric(commandLine) Then
                            MessageBox.Show(String.Format("Error creating Dataview: Value ""{0}"" is non-positive", commandLine))
                        End If

                    ElseIf commandLine.StartsWith("message:") Then
                        MsgBox(ReplaceVariables(commandArgs, objCommandVars))

                    Else
                        commandLine = Environment.ExpandEnvironmentVariables(ReplaceVariables(commandoriginal, objCommandVars))
                        commandArgs = Environment.ExpandEnvironmentVariables(ReplaceVariables(commandArgs, objCommandVars))
                        RunProcess(commandLine, commandArgs)
                    End If

                End If


            Next
        Catch ex As Exception
            g_Logger.LogEventHandler("None", ex)
        End Try
    End Sub
    Private Sub menuMain_PrinterSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenu_PrinterSetup.Click
        Try
            Dim oPrintDoc As New PrintDocument
            prnDialog.Document = oPrintDoc
            If objConfig.Printer.Length > 0 Then
                prnDialog.PrinterSettings.PrinterName = objConfig.Printer
            End If
            prnDialog.ShowDialog(Me)
            objConfig.Printer = prnDialog.PrinterSettings.PrinterName
        Catch ex As Exception
            g_Logger.LogEventHandler("None", ex)
        End Try
    End Sub

    Private Sub mnuCrystal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolsMenu_CrystalReports.Click
        Try
            RunProcess(Environment.ExpandEnvironmentVariables("""" & ProgPath & "\Seagate Crystal Reports\crw32.exe""  "), "")
        Catch
        End Try
    End Sub

    Private Sub mnuAccess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolsMenu_Access.Click
        Try
            RunProcess(objConfig.Main("ElnoLin").ToString & "\AccessReporting\EvvaLin.mdb", "")
        Catch
        End Try
    End Sub
    Private Sub mnuExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolsMenu_Excel.Click
        Try
            RunProcess(objConfig.Main("ElnoLin").ToString & "\AccessReporting\DemoExcel.xls", "")
        Catch
        End Try
    End Sub

    Private Sub mnuScribes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolsMenu_Scribes.Click
        Try
            RunProcess("c:\Scribes\Scribes.exe", "")
        Catch
        End Try
    End Sub

    Private Sub menuTools_SnifferLogs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolsMenu_SnifferLogs.Click
        Try
            RunProcess(objConfig.Main("ElnoLin").ToString & "\Sniffer", "")
        Catch
        End Try
    End Sub

    Private Sub menuTools_TransferDirectory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolsMenu_TransferDirectory.Click
        Try
            RunProcess(objConfig.Main("ElnoLin").ToString & "\Transfer", "")
        Catch
        End Try
    End Sub

    Private Sub menuTools_UploadsDirectory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolsMenu_UploadsDirectory.Click
        Try
            RunProcess(objConfig.Main("ElnoLin").ToString & "\Uploads", "")
        Catch
        End Try
    End Sub

End Class
