Imports System.ComponentModel
Imports System.IO
Imports System.Web
Imports System.Web.UI
Imports System.Windows.Forms
Imports System.Windows.Input
Imports System.Windows.Threading
Imports System.Xml
Imports Devart.Data.MySql
Imports DevExpress.Xpf.Core
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPrinting
Imports EvvaLin.Data.Access
Imports EvvaLin.NET
Imports EvvaLin.NET.Classes
Imports EvvaLin.NET.Classes.Collections
Imports EvvaLin.NET.Classes.Miscellaneous
Imports EvvaLin.NET.Classes.Objects
Imports EvvaLin.Repositories
Imports EvvaLin.Repositories.REST
Imports IxbeDor
Imports MireVia.BindingClasses
Imports MireVia.Classes.Constants
Imports MireVia.ControlCenter
Imports MireVia.FormTypes
Imports MireVia.Windows
Imports LTServiceNetwork
Imports LTWinLib
Imports Microsoft.ApplicationInsights
Imports Microsoft.ApplicationInsights.DataContracts
Imports Microsoft.Win32
Imports nsoftware.IPWorksSSNMP
Imports nsoftware.IPWorksSSL
Imports System.Data

Namespace ControlCenter
Partial Public Class OpenWindow
    Implements IOpenWindow

    Public Sub ProcessMessages(ByVal mail As String) Implements IOpenWindow.ProcessMessages
        'Format is:
        'EvvaLin:Action1|Action2|...
        'Property?<Key String Description>=<Value Data to set>[&...]|
        Try
            If mail.ToLower().StartsWith("evvalin:") Then
                mail = mail.Substring(8)
                Dim Args() As String = mail.Split("|")
                For Each arg As String In Args
                    If arg.ToLower().StartsWith("open?") Then
                        'Open menus, windows, etc.
                        arg = arg.Substring(5).TrimStart("?")
                        If arg.IndexOf("=") > -1 Then
                            Dim Parameters() As String = arg.Split("&")
                            For Each param As String In Parameters
                                Dim kvp() As String = param.Split("=")
                                If Not kvp Is Nothing AndAlso kvp.Length > 1 Then
                                    kvp(0) = HttpUtility.UrlDecode(kvp(0))
                                    kvp(1) = HttpUtility.UrlDecode(kvp(1))
                                    Select Case kvp(0).ToLower()
                                        Case "documentid"
                                            OpenDocument(CInt(kvp(1)), objdbCMD)
                                        Case "configmail" : objFrmMain.OpenWindow_Mail()
                                        Case "configredir" : objFrmMain.OpenWindow_Redir()
                                        Case "ticketwizard"
                                            If String.IsNullOrWhiteSpace(kvp(1).ToString()) Then
                                                TicketWizard()
                                            Else
                                                objFrmMain.OpenWindow_TicketWizard(kvp(1).ToString(), 0)
                                            End If

                                        Case "clientid"
                                            If IsNumeric(kvp(1)) AndAlso Convert.ToInt32(kvp(1)) >= 1 Then
                                                ClientForm(Convert.ToInt32(kvp(1)))
                                            Else
                                                Exit Sub
                                            End If

                                        Case "vnc"
                                            If IsNumeric(kvp(1)) Then
                                                sendCommand(Convert.ToInt32(kvp(1).TrimStart("N")), modEnums.RemoteCommandIDs.LabVNC, (objConfig.Main("RedirHostName").ToString() + "|" + objConfig.Main("RedirPassCode").ToString() + "|" + IIf(objConfig.ServerName.ToLower.StartsWith("http"), "|*", "").ToString()), -3, False, 0, "", False, False, False, 0, 0, "LabVNC", "", 0)
                                            Else
                                                Exit Sub
                                            End If

                                        Case "computerid"
                                            If kvp(1).StartsWith("N") Then
                                                If IsNumeric(kvp(1).TrimStart("N")) Then
                                                    NetworkDeviceForm(Convert.ToInt32(kvp(1).TrimStart("N")), 0, frmNetDevice.NetworkDeviceTabPages.Main)
                                                Else
                                                    Exit Sub
                                                End If
                                            Else
                                                If IsNumeric(kvp(1)) Then
                                                    Dim lstClients As New List(Of Int32)
                                                    lstClients.Add(Convert.ToInt32(kvp(1)))
                                                    objFrmMain.OpenWindow_NewComputerScreen(lstClients, False, Nothing, Nothing, Nothing)
                                                Else
                                                    Exit Sub
                                                End If
                                            End If

                                        Case "locationid"
                                            If IsNumeric(kvp(1)) Then
                                                Dim LocationID As Integer = Convert.ToInt32(kvp(1))
                                                If objCache.LocationClientID.ContainsKey(LocationID) Then
                                                    LocationForm(objCache.LocationClientID(LocationID), LocationID)
                                                Else
                                                    Exit Sub
                                                End If
                                            Else
                                                Exit Sub
                                            End If

                                        Case "ticketid"
                                            If IsNumeric(kvp(1)) Then
                                                objFrmMain.OpenWindow_Ticket(Nothing, Nothing, CType(kvp(1), Integer))
                                            Else
                                                Exit Sub
                                            End If

                                        Case "scriptid"
                                            If IsNumeric(kvp(1)) Then
                                                ScriptForm(Convert.ToInt32(kvp(1)), 0)
                                            Else
                                                Exit Sub
                                            End If

                                        Case "contactid"
                                            If IsNumeric(kvp(1)) Then
                                                ContactForm(Convert.ToInt32(kvp(1)), "", modEnums.ContactLoadModeType.None, 0, False)
                                            Else
                                                Exit Sub
                                            End If

                                        Case "groupid"
                                            If IsNumeric(kvp(1)) Then
                                                Dim lngID As Integer = Convert.ToInt32(kvp(1))
                                                If lngID = 0 Then
                                                ElseIf Not objCache.Groups.ContainsKey(lngID) Then
                                                    Exit Sub
                                                End If
                                                If lngID > 0 Then GroupForm(lngID, False, "")
                                            Else
                                                Exit Sub
                                            End If

                                        Case "tickets" : Tickets(0)
                                        Case "techcenter" : TechCenter()
                                        Case "search"
                                            objFrmMain.OpenWindow_Search("", modEnums.SearchCategory.Computers_Fast)
                                        Case "dashboard" : Configuration(Nothing, Nothing)
                                        Case "client"
                                            Dim searchText As String = kvp(1).Replace("\", "\\").Replace("'", "\'")
                                            Dim lngID As Integer = Convert.ToInt32(_db.GetValue("Select ClientID from Clients where Company Like '" + searchText + "' LIMIT 1;", "-9999", False))
                                            If lngID < 1 Then lngID = Convert.ToInt32(_db.GetValue("Select ClientID from Contacts where Email Like '" + searchText + "' LIMIT 1;", "-9999", False))
                                            If lngID > 0 Then ClientForm(lngID)

                                        Case "contact"
                                            Dim searchText As String = kvp(1).Replace("\", "\\").Replace("'", "\'")
                                            Dim lngID As Integer = Convert.ToInt32(_db.GetValue("Select ContactID from Contacts where convert(CONCAT(FirstName,' ',LastName) using utf8) Like '" + searchText + "' LIMIT 1;", "-9999", False))
                                            If lngID < 1 Then lngID = Convert.ToInt32(_db.GetValue("Select contactid from Contacts where Email Like '" + searchText + "' LIMIT 1;", "-9999", False))
                                            If lngID > 0 Then
                                                If objCache.Contacts.ContainsKey(lngID) Then ContactForm(lngID, "", modEnums.ContactLoadModeType.None, 0, False)
                                            End If

                                        Case "dataview"
                                            If IsNumeric(kvp(1)) Then
                                                Dim DataID As Integer = Convert.ToInt32(kvp(1))
                                                If DataID < 1 Then Exit Sub
                                                EvvaLinDataview(DataID, 0, 0, "", "", False, False)
                                            Else
                                                Exit Sub
                                            End If

                                        Case "link" : WebsiteInDefaultBrowser(kvp(1).ToString())
                                        Case "xml"
                                            If kvp(1).StartsWith("http") Then
                                                If _windowService.ActionableResult("Request to import a Web XML file: " + kvp(1) + ". Do you want to allow this?", "Import XML", "IMPORT") Then
                                                    DownloadFile(kvp(1), Environment.ExpandEnvironmentVariables("%Temp%\Import.xml"))
                                                    If File.Exists(Environment.ExpandEnvironmentVariables("%Temp%\Import.xml")) Then
                                                        importExpansion(getExpansion(Environment.ExpandEnvironmentVariables("%Temp%\Import.xml")), True)
                                                        File.Delete(Environment.ExpandEnvironmentVariables("%Temp%\Import.xml"))
                                                    End If
                                                End If
                                            Else
                                                If kvp(1).Length > 0 AndAlso _windowService.ActionableResult("Request to import an XML file: " + kvp(1) + ". Do you want to allow this?", "Import XML", "IMPORT") Then importExpansion(getExpansion(kvp(1)), True)
                                            End If

                                        Case "networkmap" : PlotEntireNetwork()
                                        Case "hud"
                                            If IsNumeric(kvp(1)) Then
                                                Dim DataID As Integer = Convert.ToInt32(kvp(1))
                                                If DataID < 1 Then Exit Sub
                                                HeadsUpDisplay(DataID)
                                            Else
                                                Exit Sub
                                            End If

                                        Case "maximize"
                                            If kvp(1).ToString() = "MAIN" Then
                                                objControlCenter.WindowState = System.Windows.WindowState.Maximized
                                            Else
                                                If g_OpenWindows.List.ContainsKey(kvp(1).ToString()) Then
                                                    If TypeOf (g_OpenWindows.List.Item(kvp(1).ToString())) Is Form Then
                                                        Dim f As Form = DirectCast(g_OpenWindows.List.Item(kvp(1).ToString()), Form)
                                                        If Not f.IsDisposed AndAlso Not f.Handle = IntPtr.Zero AndAlso f.MdiParent Is Nothing Then
                                                            f.WindowState = FormWindowState.Maximized
                                                        End If
                                                    ElseIf TypeOf (g_OpenWindows.List.Item(kvp(1).ToString())) Is System.Windows.Window Then
                                                        Dim w As System.Windows.Window = DirectCast(g_OpenWindows.List.Item(kvp(1).ToString()), System.Windows.Window)
                                                        If w.IsLoaded Then w.WindowState = System.Windows.WindowState.Maximized
                                                    End If
                                                End If
                                            End If

                                        Case "minimize"
                                            If kvp(1).ToString() = "MAIN" Then
                                                objControlCenter.WindowState = System.Windows.WindowState.Minimized
                                            Else
                                                If g_OpenWindows.List.ContainsKey(kvp(1).ToString()) Then
                                                    If TypeOf (g_OpenWindows.List.Item(kvp(1).ToString())) Is Form Then
                                                        Dim f As Form = DirectCast(g_OpenWindows.List.Item(kvp(1).ToString()), Form)
                                                        If Not f.IsDisposed AndAlso Not f.Handle = IntPtr.Zero AndAlso f.MdiParent Is Nothing Then
                                                            f.WindowState = FormWindowState.Minimized
                                                        End If
                                                    ElseIf TypeOf (g_OpenWindows.List.Item(kvp(1).ToString())) Is System.Windows.Window Then
                                                        Dim w As System.Windows.Window = DirectCast(g_OpenWindows.List.Item(kvp(1).ToString()), System.Windows.Window)
                                                        If w.IsLoaded Then w.WindowState = System.Windows.WindowState.Minimized
                                                    End If
                                                End If
                                            End If

                                        Case "normalize"
                                            If kvp(1).ToString() = "MAIN" Then
                                                objControlCenter.WindowState = System.Windows.WindowState.Normal
                                            Else
                                                If g_OpenWindows.List.ContainsKey(kvp(1).ToString()) Then
                                                    If TypeOf (g_OpenWindows.List.Item(kvp(1).ToString())) Is Form Then
                                                        Dim f As Form = DirectCast(g_OpenWindows.List.Item(kvp(1).ToString()), Form)
                                                        If Not f.IsDisposed AndAlso Not f.Handle = IntPtr.Zero AndAlso f.MdiParent Is Nothing Then
                                                            f.WindowState = FormWindowState.Normal
                                                        End If
                                                    ElseIf TypeOf (g_OpenWindows.List.Item(kvp(1).ToString())) Is System.Windows.Window Then
                                                        Dim w As System.Windows.Window = DirectCast(g_OpenWindows.List.Item(kvp(1).ToString()), System.Windows.Window)
                                                        If w.IsLoaded Then
                                                            w.WindowState = System.Windows.WindowState.Normal
                                                            w.BringIntoView()
                                                        End If
                                                    End If
                                                End If
                                            End If

                                        Case "position"
                                            If kvp(1).Contains(",") Then
                                                Dim kvp2() As String = kvp(1).Split(",")
                                                If kvp2.Length > 2 AndAlso (g_OpenWindows.List.ContainsKey(kvp2(0)) OrElse Not kvp2(0).ToString() <> "MAIN") Then
                                                    If IsNumeric(kvp2(1)) AndAlso IsNumeric(kvp2(2)) Then
                                                        Dim x1 As Integer = Convert.ToInt32(kvp2(1))
                                                        Dim y1 As Integer = Convert.ToInt32(kvp2(2))
                                                        If kvp2(0).ToString() = "MAIN" Then
                                                            objControlCenter.Left = x1
                                                            objControlCenter.Top = y1
                                                            objControlCenter.BringIntoView()
                                                            Exit Sub
                                                        Else
                                                            If TypeOf (g_OpenWindows.List.Item(kvp2(0).ToString())) Is Form Then
                                                                Dim f As Form = DirectCast(g_OpenWindows.List.Item(kvp2(0).ToString()), Form)
                                                                If Not f.IsDisposed AndAlso Not f.Handle = IntPtr.Zero AndAlso f.MdiParent Is Nothing Then
                                                                    f.Location = New System.Drawing.Point(x1, y1)
                                                                    f.BringToFront()
                                                                End If
                                                            ElseIf TypeOf (g_OpenWindows.List.Item(kvp2(0).ToString())) Is System.Windows.Window Then
                                                                Dim w As System.Windows.Window = DirectCast(g_OpenWindows.List.Item(kvp2(0).ToString()), System.Windows.Window)
                                                                If w.IsLoaded Then
                                                                    w.Left = x1
                                                                    w.Top = y1
                                                                    w.BringIntoView()
                                                                End If
                                                            End If
                                                        End If
                                                    Else
                                                        Exit Sub
                                                    End If
                                                End If
                                            End If

                                        Case Else
                                            If objPlugin.UrlPlugin.ContainsKey(kvp(0).ToLower()) Then
                                                Try
                                                    CType(objPlugin.UrlPlugin(kvp(0).ToLower()), EvvaLin.Interfaces.IPlugInUrlHandler).UrlLaunched(Parameters)
                                                Catch ex As Exception
                                                    LogEvent("Error handling plugin URL Launch")
                                                End Try
                                            End If
                                    End Select
                                End If
                            Next
                        End If
                    ElseIf arg.ToLower().StartsWith("property?") Then
                        arg = arg.Substring(9)
                        If arg.IndexOf("=") > -1 Then
                            Dim Parameters() As String = arg.Split("&")
                            Dim PropsToSet As New SortedList
                            If _windowService.ActionableResult("Request to set configuration properties: " + arg + ". Do you want to allow this?", "Set Properties", "SAVE") Then
                                For Each param As String In Parameters
                                    Dim kvp() As String = param.Split("=")
                                    objConfig.SaveProp(kvp(0), kvp(1), objdbCMD)
                                Next
                            End If
                        End If
                    ElseIf arg.ToLower().StartsWith("newcontact?") Then
                        arg = arg.Substring(11)
                        If arg.IndexOf("=") > -1 Then
                            Dim Parameters() As String = arg.Split("&")
                            Dim PropsToSet As New SortedList
                            For Each param As String In Parameters
                                Dim kvp() As String = param.Split("=")
                                PropsToSet.Add(kvp(0), kvp(1))
                            Next
                        End If
                    ElseIf arg.ToLower().StartsWith("createticket?") Then
                        arg = arg.Substring(13)
                        If arg.IndexOf("=") > -1 Then
                            Dim Parameters() As String = arg.Split("&")
                            Dim PropsToSet As New SortedList
                            For Each param As String In Parameters
                                Dim kvp() As String = param.Split("=")
                                PropsToSet.Add(HttpUtility.UrlDecode(kvp(0)), HttpUtility.UrlDecode(kvp(1)))
                            Next
                            objFrmMain.OpenWindow_Ticket(Convert.ToString(PropsToSet("subject")), Convert.ToString(PropsToSet("body")), Convert.ToString(PropsToSet("from")), Convert.ToString(PropsToSet("cc")))
                        End If
                    ElseIf arg.ToLower().StartsWith("reloadcache?") Then
                        arg = arg.Substring(12)
                        If arg.IndexOf("=") > -1 Then
                            If arg.Substring(1) = "1" Then
                                objCache.CurrentCacheDates = Nothing
                                objFrmMain.refreshNodes(True, True, True)
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            g_Logger.LogEvent("Error performing ProcessMessages in frmMain. Message: " + ex.Message, EventLogEntryType.Information, 1, False)
        End Try
    End Sub

    Public Sub AppDeployWizard() Implements IOpenWindow.AppDeployWizard
        Dim frmDeployWizard As frmDeployWizard = Nothing

        If Not g_OpenWindows.List.ContainsKey("GettingStarted\Getting Started") Then

            Try
                If g_OpenWindows.List.ContainsKey("AppWizard\Deploy Wizard") Then
                    frmDeployWizard = DirectCast(g_OpenWindows.List("AppWizard\Deploy Wizard"), frmDeployWizard)
                    BringFormToFront(frmDeployWizard)
                Else
                    frmDeployWizard = New frmDeployWizard
                    g_OpenWindows.List.Add("AppWizard\Deploy Wizard", frmDeployWizard)
                    SetupWindow(frmDeployWizard, "AppWizard\Deploy Wizard", Convert.ToBoolean(objConfig.Windows("AgentWizard")), True, False)

                    g_Audit.AuditAction("AppWizard\Deploy Wizard-" + frmDeployWizard.Text, EnumAuditAction.OpenWindow, 0, _db, "", "", "")
                End If

            Catch ex As Exception
                WindowService.ShowDialog("There was an error opening the Deploy Wizard. Check the logs for more details.", "Error", IxbeDor.Services.WindowService.Enums.DialogButtons.OK)
                LogEvent(String.Format("Error opening Deploy Wizard. Message: {0}", ex.Message))

            End Try
        End If

    End Sub

End Class
End Namespace
