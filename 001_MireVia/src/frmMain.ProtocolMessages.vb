Option Strict Off

Imports System.Management
Imports System.IO
Imports System.Text
Imports System.Threading.Thread
Imports System.Xml
Imports EvvaLin

Imports EvvaLin.Controls
Imports EvvaLin.Properties
Imports ZedGraph

Imports EvvaLin.DataLoader
Imports EvvaLin.Extensions.DataTableExtensions

Imports System.ComponentModel.ComponentResourceManager
Imports DevExpress.XtraEditors
Imports System.Web.HttpUtility

Imports DevExpress.XtraGauges
Imports System.Math

Imports DevExpress.XtraCharts
Imports DevExpress.XtraGauges.Core.Model
Imports DevExpress.XtraGauges.Core.Base
Imports DevExpress.XtraGauges.Win.Gauges.Circular
Imports DevExpress.XtraGauges.Core.Drawing
Imports DevExpress.XtraGauges.Core.Frames
Imports DevExpress.XtraCharts.Designer
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing.Printing

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend Sub ProcessMessages(ByVal Mail As String)
        'Handling the protocol:// activation of the application

        Try

            If (Mail.ToLower.StartsWith("evvalin:")) Then

                Mail = Mail.Substring(8)
                For Each strCmd In Mail.Split(New Char() {"|"})

                    If (strCmd.ToLower.StartsWith("open?")) Then
                        'Checks for Open
                        strCmd = strCmd.Substring(5).TrimStart(New Char() {"?"})

                        If (strCmd.IndexOf("="c) > -1) Then
                            For Each Part As String In strCmd.Split(New Char() {"&"})
                                Dim splitCommand As String() = Part.Split(New Char() {"="})

                                If (Not splitCommand Is Nothing AndAlso splitCommand.Length > 1) Then
                                    splitCommand(0) = UrlDecode(splitCommand(0))
                                    splitCommand(1) = UrlDecode(splitCommand(1))
                                    Select Case splitCommand(0).ToLower
                                        Case "documentid"
                                            OpenDocument(CInt(splitCommand(1)), objDB)

                                        Case "configmail"
                                            objFrmMain.Invoke(New OpenWindow_SimpleDelegate(AddressOf OpenWindow_Mail))

                                        Case "configredir"
                                            objFrmMain.Invoke(New OpenWindow_SimpleDelegate(AddressOf OpenWindow_Redir))

                                        Case "ticketwizard"
                                            objFrmMain.Invoke(New OpenTicketWizard_Delegate(AddressOf OpenWindow_TicketWizard), New Object() {splitCommand(1), 0})

                                        Case "clientid"
                                            objFrmMain.Invoke(New OpenWindow_Delegate(AddressOf OpenWindow_Clients), New Object() {Nothing, Nothing, CInt(splitCommand(1))})

                                        Case "vnc"
                                            sendCommand(CInt(splitCommand(1).TrimStart("N")), modEnums.RemoteCommandIDs.LabVNC, objConfig.Main("RedirHostName").ToString & "|" & objConfig.Main("RedirPassCode").ToString & "|" & IIf(objConfig.ServerName.ToLower.StartsWith("http"), "|*", "").ToString, -3, False, 0, "", False, False, False, 0, 0, "LabVNC", "", 0)
                                        Case "computerid"
                                            If (splitCommand(1).StartsWith("N") = True) Then
                                                objFrmMain.Invoke(New OpenWindow_Delegate(AddressOf OpenWindow_NetDevice), New Object() {Nothing, Nothing, CInt(splitCommand(1).TrimStart("N"))})
                                            Else
                                                objFrmMain.Invoke(New OpenWindow_Delegate(AddressOf OpenWindow_Computer), New Object() {Nothing, Nothing, CInt(splitCommand(1))})
                                            End If
                                        Case "locationid"
                                            objFrmMain.Invoke(New OpenWindow_Delegate(AddressOf OpenWindow_Location), New Object() {Nothing, Nothing, CInt(splitCommand(1))})

                                        Case "ticketid"
                                            objFrmMain.Invoke(New OpenWindow_Delegate(AddressOf OpenWindow_Ticket), New Object() {Nothing, Nothing, CInt(splitCommand(1))})

                                        Case "scriptid"
                                            objFrmMain.Invoke(New OpenWindow_Delegate(AddressOf OpenWindow_Script), New Object() {Nothing, Nothing, CInt(splitCommand(1))})

                                        Case "contactid"
                                            objFrmMain.Invoke(New OpenWindow_Delegate(AddressOf OpenWindow_Contacts), New Object() {Nothing, Nothing, CInt(splitCommand(1))})

                                        Case "groupid"
                                            objFrmMain.Invoke(New OpenWindow2_Delegate(AddressOf OpenWindow_Group), New Object() {CInt(splitCommand(1)), Nothing})

                                        Case "tickets"
                                            objFrmMain.Invoke(New OpenWindow_Delegate(AddressOf OpenWindow_Tickets), New Object() {Nothing, Nothing, 0})

                                        Case "techcenter"
                                            objFrmMain.Invoke(New OpenWindow_SimpleDelegate(AddressOf OpenWindow_userdash))

                                        Case "search"
                                            objFrmMain.Invoke(New OpenWindow_SearchDelegate(AddressOf OpenWindow_Search), New Object() {""})

                                        Case "dashboard"
                                            Dim MainTab As String = splitCommand(1)
                                            Dim e As New ltWindowEventArgs()


                                            e.Args.Add("MainTab", MainTab)
                                            objFrmMain.Invoke(New OpenWindow_DashBoardDeclare(AddressOf OpenWindow_DashBoard), New Object() {Nothing, e})
                                            e = Nothing

                                        Case "client"
                                            Dim i As Integer = objDB.GetValue("Select ClientID from Clients where Company Like '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(splitCommand(1)) & "' LIMIT 1;", "-9999")
                                            If (i < 1) Then i = objDB.GetValue("Select ClientID from Contacts where Email Like '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(splitCommand(1)) & "' LIMIT 1;", "-9999")
                                            If (i > 0) Then
                                                objFrmMain.Invoke(New OpenWindow_Delegate(AddressOf OpenWindow_Clients), New Object() {Nothing, Nothing, i})
                                            End If

                                        Case "contact"
                                            Dim i As Integer = objDB.GetValue("Select ContactID from Contacts where convert(CONCAT(FirstName,' ',LastName) using utf8) Like '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(splitCommand(1)) & "' LIMIT 1;", "-9999")
                                            If (i < 1) Then i = objDB.GetValue("Select contactid from Contacts where Email Like '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(splitCommand(1)) & "' LIMIT 1;", "-9999")
                                            If (i > 0) Then
                                                objFrmMain.Invoke(New OpenWindow_Delegate(AddressOf OpenWindow_Contacts), New Object() {Nothing, Nothing, i})
                                            End If

                                        Case "dataview"
                                            objFrmMain.Invoke(New OpenWindow2_Delegate(AddressOf OpenWindow_DataView), New Object() {CInt(splitCommand(1)), Nothing})
                                        Case "link"
                                            objFrmMain.Invoke(New OpenWindow2_Delegate(AddressOf LAUNCHBROWSER), New Object() {splitCommand(1), Nothing})
                                        Case "xml"
                                            If (splitCommand(1).StartsWith("http") = True) Then
                                                If (MsgBox("Going to import a Web XML file " & splitCommand(1) & ". Do you want to Allow this?", MsgBoxStyle.YesNo, "Import") = MsgBoxResult.Yes) Then
                                                    'This is a URL, download it and import it.
                                                    DownloadFile(splitCommand(1), Environment.ExpandEnvironmentVariables("%Temp%\Import.xml"))
                                                    If (File.Exists(Environment.ExpandEnvironmentVariables("%Temp%\Import.xml"))) Then
                                                        importExpansion(modExpansion.getExpansion(Environment.ExpandEnvironmentVariables("%Temp%\Import.xml")), True)
                                                        'delete temp download
                                                        File.Delete(Environment.ExpandEnvironmentVariables("%Temp%\Import.xml"))
                                                    End If

                                                End If
                                            ElseIf (splitCommand(1).Length > 0) AndAlso (MsgBox("Going to import an XML file " & splitCommand(1) & ". Do you want to Allow this?", MsgBoxStyle.YesNo, "Import") = MsgBoxResult.Yes) Then
                                                importExpansion(modExpansion.getExpansion(splitCommand(1)), True)
                                            End If
                                        Case "networkmap"
                                            PlotEntireNetwork()
                                        Case "hud"
                                            objFrmMain.Invoke(New OpenWindow_Delegate(AddressOf OpenWindow_HUD), New Object() {Nothing, Nothing, CInt(splitCommand(1))})

                                        Case "maximize"
                                            If (splitCommand(1).ToString() = "MAIN") Then
                                                objFrmMain.WindowState = FormWindowState.Maximized
                                            ElseIf (g_OpenWindows.List.ContainsKey(splitCommand(1).ToString())) Then
                                                If (TypeOf (g_OpenWindows.List(splitCommand(1).ToString())) Is Form) Then
                                                    Dim F As Form
                                                    F = CType(g_OpenWindows.List(splitCommand(1).ToString()), Form)
                                                    If (Not F.IsDisposed AndAlso Not F.Handle = IntPtr.Zero AndAlso F.MdiParent Is Nothing) Then
                                                        F.Invoke(New SetFormInfoDel(AddressOf SetFormInfo), New Object() {F, 1, "", ""})  'Maximize
                                                    End If

                                                ElseIf (TypeOf (g_OpenWindows.List(splitCommand(1).ToString())) Is System.Windows.Window) Then
                                                    Dim W As System.Windows.Window
                                                    W = CType(g_OpenWindows.List(splitCommand(1).ToString()), System.Windows.Window)
                                                    If (W.IsLoaded) Then
                                                        W.Dispatcher.Invoke(New SetWindowInfoDel(AddressOf SetWindowInfo), New Object() {W, 1, "", ""}) 'Maximize

                                                    End If

                                                End If
                                            End If

                                        Case "minimize"
                                            If (splitCommand(1).ToString() = "MAIN") Then
                                                objFrmMain.WindowState = FormWindowState.Minimized
                                            ElseIf (g_OpenWindows.List.ContainsKey(splitCommand(1).ToString())) Then
                                                If (TypeOf (g_OpenWindows.List(splitCommand(1).ToString())) Is Form) Then
                                                    Dim F As Form
                                                    F = CType(g_OpenWindows.List(splitCommand(1).ToString()), Form)
                                                    If (Not F.IsDisposed AndAlso Not F.Handle = IntPtr.Zero AndAlso F.MdiParent Is Nothing) Then
                                                        F.Invoke(New SetFormInfoDel(AddressOf SetFormInfo), New Object() {F, 2, "", ""}) 'Minimize
                                                    End If
                                                ElseIf (TypeOf (g_OpenWindows.List(splitCommand(1).ToString())) Is System.Windows.Window) Then
                                                    Dim W As System.Windows.Window
                                                    W = CType(g_OpenWindows.List(splitCommand(1).ToString()), System.Windows.Window)
                                                    If (W.IsLoaded) Then
                                                        W.Dispatcher.Invoke(New SetWindowInfoDel(AddressOf SetWindowInfo), New Object() {W, 2, "", ""}) 'Minimize
                                                    End If
                                                End If
                                            End If

                                        Case "normalize"
                                            If (splitCommand(1).ToString() = "MAIN") Then
                                                objFrmMain.WindowState = FormWindowState.Normal
                                            ElseIf (g_OpenWindows.List.ContainsKey(splitCommand(1).ToString())) Then
                                                If (TypeOf (g_OpenWindows.List(splitCommand(1).ToString())) Is Form) Then
                                                    Dim F As Form
                                                    F = CType(g_OpenWindows.List(splitCommand(1).ToString()), Form)
                                                    If (Not F.IsDisposed AndAlso Not F.Handle = IntPtr.Zero AndAlso F.MdiParent Is Nothing) Then
                                                        F.Invoke(New SetFormInfoDel(AddressOf SetFormInfo), New Object() {F, 3, "", ""}) 'Normalise
                                                    End If
                                                ElseIf (TypeOf (g_OpenWindows.List(splitCommand(1).ToString())) Is System.Windows.Window) Then
                                                    Dim W As System.Windows.Window
                                                    W = CType(g_OpenWindows.List(splitCommand(1).ToString()), System.Windows.Window)
                                                    If (W.IsLoaded) Then
                                                        W.Dispatcher.Invoke(New SetWindowInfoDel(AddressOf SetWindowInfo), New Object() {W, 3, "", ""}) 'Normalise
                                                    End If
                                                End If
                                            End If

                                        Case "position"
                                            If (splitCommand(1).Contains(",") = True) Then
                                                Dim Data As String() = splitCommand(1).Split(",")
                                                If (Data.Length > 2 AndAlso g_OpenWindows.List.ContainsKey(Data(0)) = True) Then
                                                    If (TypeOf (g_OpenWindows.List(Data(0).ToString())) Is Form) Then
                                                        Dim F As Form
                                                        F = CType(g_OpenWindows.List(Data(0).ToString()), Form)
                                                        If (Not F.IsDisposed AndAlso Not F.Handle = IntPtr.Zero AndAlso F.MdiParent Is Nothing) Then
                                                            F.Invoke(New SetFormInfoDel(AddressOf SetFormInfo), New Object() {F, 4, Data(1), Data(2)}) 'Move Location
                                                        End If
                                                    ElseIf (TypeOf (g_OpenWindows.List(Data(0).ToString())) Is System.Windows.Window) Then
                                                        Dim W As System.Windows.Window
                                                        W = CType(g_OpenWindows.List(Data(0).ToString()), System.Windows.Window)
                                                        If (W.IsLoaded) Then
                                                            W.Dispatcher.BeginInvoke(New SetWindowInfoDel(AddressOf SetWindowInfo), New Object() {W, 4, Data(1), Data(2)}) 'Move Location
                                                        End If
                                                    End If
                                                End If
                                            End If

                                        Case Else
                                            'run plugin URLs
                                            If (objPlugin.UrlPlugin.ContainsKey(splitCommand(0).ToLower()) = True) Then
                                                Try
                                                    CType(objPlugin.UrlPlugin(splitCommand(0).ToLower()), EvvaLin.Interfaces.IPlugInUrlHandler).UrlLaunched(strCmd.Split(New Char() {"&"}))
                                                Catch ex As Exception
                                                    modUtil.LogEvent("Error handling plugin URL Launch")
                                                End Try
                                            End If

                                    End Select
                                End If
                            Next
                        End If
                    ElseIf (strCmd.ToLower.StartsWith("property?")) Then
                        'Saves a property
                        strCmd = strCmd.Substring(9)
                        If (strCmd.IndexOf("="c) > -1) AndAlso (MsgBox("Going to set configuration properties " & strCmd & ". Do you want to Allow this?", MsgBoxStyle.YesNo, "Set Properties") = MsgBoxResult.Yes) Then
                            For Each Part In strCmd.Split(New Char() {"&"})
                                Dim splitCommand As String() = Part.Split(New Char() {"="})
                                objConfig.SaveProp(splitCommand(0), splitCommand(1), objDB)
                            Next
                        End If
                    ElseIf (strCmd.ToLower.StartsWith("newcontact?")) Then
                        strCmd = strCmd.Substring(11)
                        If (strCmd.IndexOf("="c) > -1) Then
                            Dim data As New SortedList()
                            For Each Part As String In strCmd.Split(New Char() {"&"})
                                Dim splitCommand As String() = Part.Split(New Char() {"="})
                                data.Add(splitCommand(0), splitCommand(1))
                            Next
                        End If
                    ElseIf (strCmd.ToLower.StartsWith("createticket?")) Then

                        strCmd = strCmd.Substring(13)
                        If (strCmd.IndexOf("="c) > -1) Then
                            Dim data As New SortedList()
                            For Each Part As String In strCmd.Split(New Char() {"&"})
                                Dim splitCommand As String() = Part.Split(New Char() {"="})
                                data.Add(UrlDecode(splitCommand(0)), UrlDecode(splitCommand(1)))
                            Next

                            objFrmMain.OpenWindow_Ticket(Convert.ToString(data.Item("subject")), Convert.ToString(data.Item("body")), Convert.ToString(data.Item("from")), Convert.ToString(data.Item("cc")))

                        End If
                    ElseIf (strCmd.ToLower.StartsWith("reloadcache?")) Then
                        strCmd = strCmd.Substring(12)
                        If (strCmd.IndexOf("="c) > -1) Then
                            If (strCmd.Substring(1) = "1") Then
                                objCache.CurrentCacheDates = Nothing
                                refreshNodes(True, True)
                            End If
                        End If
                    End If


                Next
            End If

        Catch ex As Exception
        End Try
    End Sub

    Sub SetFormInfo(ByVal F As Form, ByVal Action As Integer, ByVal DataX As String, ByVal DataY As String)
        Try
            Select Case Action
                Case 1
                    F.WindowState = FormWindowState.Maximized
                Case 2
                    F.WindowState = FormWindowState.Minimized
                Case 3
                    F.WindowState = FormWindowState.Normal
                Case 4
                    F.Location = New Point(CInt(DataX), CInt(DataY))
                Case 5
            End Select
        Catch ex As Exception

        End Try
    End Sub

    Sub SetWindowInfo(ByVal W As System.Windows.Window, ByVal Action As Integer, ByVal DataX As String, ByVal DataY As String)
        Try
            Select Case Action
                Case 1
                    W.WindowState = System.Windows.WindowState.Maximized
                Case 2
                    W.WindowState = System.Windows.WindowState.Minimized
                Case 3
                    W.WindowState = System.Windows.WindowState.Normal
                Case 4
                    W.Left = CDbl(DataX)
                    W.Top = CDbl(DataY)
                Case 5

            End Select
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CopyPermissions_Click(sender As Object, e As EventArgs)
        Try
            Dim Clients As DataSet
            Dim PermID As String, objTreeNode As System.Windows.Forms.TreeNode

            objTreeNode = getSelectedNode(sender, e)

            If (Not objTreeNode Is Nothing AndAlso MsgBox("Copy Permissions to all clients without permission?", MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.Yes) Then
                PermID = objDB.GetValue("Select Permissions From Clients Where ClientID=" + objTreeNode.Tag.ToString, "-9999")
                objDB.SQLString = "select ClientID From Clients Where Permissions=0"
                Clients = objDB.ExecuteDataTable(objDB.SQLString)
                If Not Clients Is Nothing AndAlso Clients.Tables(0).Rows.Count > 0 Then
                    For Each CL As DataRow In Clients.Tables(0).Rows
                        Dim newPermID As String
                        Dim OldPerms As String

                        objDB.Execute("SET group_concat_max_len=10000;")
                        newPermID = objDB.GetValue("Select MAX(PermID)+1 from Permissions;", "-9999")
                        OldPerms = objDB.GetValue("Select GROUP_CONCAT(concat('(" & newPermID & ",',ClassID,',',Permission,')')) From Permissions Where PermID=" & PermID, "-9999")
                        If OldPerms <> "-9999" Then
                            objDB.Execute("Insert Into Permissions (PermID,ClassID,Permission) Values " & OldPerms)
                            Dim backup As String = modUtil.GenerateUpdateBackup(FormLocalizer.GetString("Global.Clients"), CInt(CL("ClientID")), "ClientID", objDB)
                            Call objDB.Execute("Update Clients Set Permissions=" & newPermID & " Where ClientID=" & CL("ClientID").ToString)
                            g_Audit.AuditAction("Set", gObjectType.Action, CType(CL("ClientID"), Integer), objDB, backup)
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Nothing)
        End Try
    End Sub


End Class
