Imports System.Windows.Forms
Imports EvvaLinCommon
Imports MireVia.ControlCenter.Classes
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports MireVia.ControlCenter.ViewModels
Imports IxbeDor.Services.WindowService.Interfaces
Imports EvvaLin.Interfaces.Localization
Imports MireVia.MessagingService.Interfaces

Namespace ControlCenter
Partial Public Class OpenWindow
    Implements IOpenWindow

#Region "Windows"
#Region "Consoles"
    Public Sub TicketWizard() Implements IOpenWindow.TicketWizard
        Try
            Dim winName As String

            'New permissioning with GroupType
            If Not (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Dispatching) _
                AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ControlCenter) _
                AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ServiceDesk)) Then
                ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                Exit Sub
            End If


            winName = "TicketWizard\" & "Ticket Wizard"
            If g_OpenWindows.List.ContainsKey("GettingStarted\" & "Getting Started") Then Exit Sub

            If objCache.ClientList Is Nothing OrElse objCache.ClientList.Count = 0 Then
                Dim clients As ArrayList = _db.GetValues("select convert(concat(Name, CHAR(0), ClientID) using latin1) from Clients order by Name;", False)
                If clients IsNot Nothing Then objCache.ClientList = New ArrayList(clients.Cast(Of String).ToList())
            End If

            If g_OpenWindows.List.ContainsKey(winName) Then
                modUtil.BringFormToFront(CType(g_OpenWindows.List(winName), frmTicketWizard))
            Else
                Dim frm As New frmTicketWizard("")
                g_OpenWindows.List.Add(winName, frm)
                modUtil.SetupWindow(frm, winName, CType(objConfig.Windows("TicketWizard"), Boolean), False, False)
                g_Audit.AuditAction(winName & "-" & frm.Text, LTAuditingLib.AUDIT_EVENTS.Control_Center_Window_Opened, 0, _db, "", "", "")
                g_Audit.AuditAction("Open Legacy Ticket Wizard", LTAuditingLib.AUDIT_EVENTS.Dataview_Opened, 11, Nothing, "", Constants.TicketWizardGuid.ToString, "Ticket Wizard")
            End If
        Catch ex As Exception
            g_Logger.LogEvent($"Error opening the Ticket Wizard.  Message: {ex.Message}", EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub TechCenter() Implements IOpenWindow.TechCenter
        Try
            Dim winName As String

            'New permissioning with GroupType
            If Not (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Dispatching) _
                AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ControlCenter) _
                AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ServiceDesk)) Then
                ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                Exit Sub
            End If


            winName = "Tech Center"
            If g_OpenWindows.List.ContainsKey(winName) Then
                modUtil.BringFormToFront(CType(g_OpenWindows.List(winName), frmUserDash))
            Else
                Dim frm As New frmUserDash
                g_OpenWindows.List.Add(winName, frm)
                modUtil.SetupWindow(frm, winName, True, False, False)
                g_Audit.AuditAction("Open Legacy Tech Center", LTAuditingLib.AUDIT_EVENTS.Dataview_Opened, 10, Nothing, "", Constants.TechCenterGuid.ToString, "Tech Center")
            End If
        Catch ex As Exception
            g_Logger.LogEvent($"Error opening the Tech Center window.  Message: {ex.Message}", EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub TimeSheet(Optional userId As Integer = 0, Optional slipId As Integer = 0) Implements IOpenWindow.TimeSheet
        Try
            Dim winName As String, allowMove As Boolean

            If userId = 0 AndAlso slipId = 0 Then
                g_Logger.LogEvent("TimeSheet() was given no data to be able to load a timesheet entry with.", EventLogEntryType.Warning, 1, False)
                Exit Sub
            End If

            If slipId > 0 Then userId = _db.GetValue("Select UserID from TimeSlips Where TimeSlipID=" & slipId, "-9999", False)
            If userId = 0 Then userId = g_Permissions.User.UserID

            winName = String.Format("Timesheet\{0} Time", getUserName(userId))

            If g_OpenWindows.List.ContainsKey(winName) Then
                modUtil.BringFormToFront(CType(g_OpenWindows.List(winName), frmTimeSheet))
            Else
                Dim ts As frmTimeSheet
                ts = New frmTimeSheet(userId, slipId)
                g_OpenWindows.List.Add(winName, ts)
                allowMove = False
                If userId = g_Permissions.User.UserID Then allowMove = CType(objConfig.Windows("Timesheet"), Boolean)
                modUtil.SetupWindow(ts, winName, allowMove, True, False)
                g_Audit.AuditAction("Open Legacy Time Sheet", LTAuditingLib.AUDIT_EVENTS.Dataview_Opened, 12, Nothing, "", Constants.TimesheetGuid.ToString, "Time Sheet")
            End If
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening the Time Sheet window.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub HeadsUpDisplay(Optional ByVal id As Integer = 0) Implements IOpenWindow.HeadsUpDisplay
        Try
            Dim winName As String

            winName = ""
            If id < 1 Then
                'Need to create new HUD
                Dim name As String = _windowService.InputBox("Enter name of Heads Up Display", "HUD Name", Nothing, Nothing, Nothing)
                If String.IsNullOrWhiteSpace(name) Then Exit Sub
                id = _db.ExecuteSQLL(String.Format("INSERT INTO hudmain (Name, WindowTitle, SectionType, Section1HW, Section2HW, Enabled, GUID) VALUES ({0} {1} 1, '.5', '.5', 1, '{2}');", CheckString(name, ",", True), CheckString(name, ",", True), Guid.NewGuid().ToString("D")), False)
                objCache.ReloadCache(_db)
                MessageService.Publish(New MessagingService.Events.DataEvents.LegacyChangesCommittedEventMessage(MessagingService.Events.DataEvents.LegacyChangesCommittedEventMessage.WindowType.Huds, id))
            End If
            If id < 1 Then Exit Sub


            winName = String.Format("Heads Up Display\" & "HUD - {0}", id.ToString)
            If g_OpenWindows.List.ContainsKey(winName) Then
                modUtil.BringFormToFront(CType(g_OpenWindows.List(winName), frmHUD))
            Else
                Dim frm As New frmHUD(id)
                g_OpenWindows.List.Add(winName, frm)
                modUtil.SetupWindow(frm, winName, CType(objConfig.Windows("HUD"), Boolean), True, False)
                g_Audit.AuditAction(winName & "-" & frm.Text, LTAuditingLib.AUDIT_EVENTS.Control_Center_Window_Opened, id, _db, "", "", "")
            End If
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening Heads-Up Display.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub
#Region "GridControl"
    ''' <summary>
    ''' Opens the HUD Window in MireVia.
    ''' </summary>
    ''' <param name="dal">MireVia Control Center Data Access Layer.</param>
    Public Sub HeadsUpDisplayGridControl(ByVal dal As IControlCenterDAL) Implements IOpenWindow.HeadsUpDisplayGridControl
        Try
            If g_OpenWindows.List.ContainsKey("GridControl\" & "HeadsUpDisplaysWindow") Then
                clsWinControl.BringWindowToFront(CType(g_OpenWindows.List("GridControl\" & "HeadsUpDisplaysWindow"), Windows.Window))
                Exit Sub
            Else
                Dim window As Windows.Window

                window = WindowService.CreateWindow(New HeadsUpDisplayGridControlViewModel(dal, g_WindowOpener), LocalizationService.GetString("Global", "HeadsUpDisplay", True), True, 500.0, 400.0)
                AddHandler window.Closed, AddressOf RemoveWindowFromWinControl
                window.Tag = "GridControl\" & "HeadsUpDisplaysWindow"
                g_OpenWindows.List.Add("GridControl\" & "HeadsUpDisplaysWindow", window)
                g_Audit.AuditAction("Open HUDs Dataview", LTAuditingLib.AUDIT_EVENTS.Control_Center_Window_Opened, LTAuditingLib.AUDIT_SECTIONS.NONE, Nothing, "", "", "Service Desk - HUD")

                Exit Sub
            End If
        Catch ex As Exception
            g_Logger.LogEvent("Error in HeadsUpDisplayGridControl: " + ex.Message, EventLogEntryType.Error, 1, False)
            Exit Sub
        End Try
    End Sub
#End Region

#Region "Legacy Reload"
    Public Sub LegacyCustomCommand(Optional ByVal id As Integer = 0) Implements IOpenWindow.LegacyCustomCommand
        Try
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Scripting) OrElse Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditScriptCommands) Then
                ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                Exit Sub
            End If

            Dim winName As String
            If id = 0 Then
                winName = "New Custom Commands\" & "New Custom Commands"
            Else
                winName = String.Format("Custom Commands\" & "Custom Command - {0}", id.ToString)
            End If

            If g_OpenWindows.List.ContainsKey(winName) Then
                modUtil.BringFormToFront(CType(g_OpenWindows.List(winName), frmCustomCommands))
            Else
                Dim frm As New frmCustomCommands(objFrmMain, id)
                g_OpenWindows.List.Add(winName, frm)
                modUtil.SetupWindow(frm, winName, False, True, False)
                g_Audit.AuditAction(winName & "-" & frm.Text, LTAuditingLib.AUDIT_EVENTS.Control_Center_Window_Opened, id, _db, "", "", "")
            End If
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening Legacy Custom Commands Window.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the custom command window in MireVia.
    ''' </summary>
    ''' <param name="dal">MireVia Control Center Data Access Layer.</param>
    Public Sub LegacyCustomCommandGridControl(ByVal dal As IControlCenterDAL) Implements IOpenWindow.LegacyCustomCommandGridControl
        Try
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditScriptCommands) OrElse Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Scripting) Then
                ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                Exit Sub
            End If
            If g_OpenWindows.List.ContainsKey("GridControl\" & "CustomCommandsWindow") Then
                clsWinControl.BringWindowToFront(CType(g_OpenWindows.List("GridControl\" & "CustomCommandsWindow"), Windows.Window))
                Exit Sub
            Else
                Dim window As Windows.Window

                window = WindowService.CreateWindow(New CustomCommandGridControlViewModel(dal, g_WindowOpener), LocalizationService.GetString("Global", "CustomCommands", True), True, 500.0, 400.0)
                AddHandler window.Closed, AddressOf RemoveWindowFromWinControl
                window.Tag = "GridControl\" & "CustomCommandsWindow"
                g_OpenWindows.List.Add("GridControl\" & "CustomCommandsWindow", window)

                g_Audit.AuditAction("Open Legacy Custom Command Grid", LTAuditingLib.AUDIT_EVENTS.Dataview_Opened, 2, Nothing, "", Constants.CustomCommandsGuid.ToString, "Custom Command Grid")
            End If
        Catch ex As Exception
            g_Logger.LogEvent("Error opening LegacyCustomCommandGridControl: " + ex.Message, EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub LegacyDataviewCreator() Implements IOpenWindow.LegacyDataviewCreator
        Try
            Dim winName As String

            winName = "Operations\" & "Dataview Creator"
            If g_OpenWindows.List.ContainsKey(winName) Then
                modUtil.BringFormToFront(CType(g_OpenWindows.List(winName), frmDataviewCreator))
            Else
                Dim frm As New frmDataviewCreator
                g_OpenWindows.List.Add(winName, frm)
                modUtil.SetupWindow(frm, winName, False, True, False)
                g_Audit.AuditAction("Open Dataview Creator", LTAuditingLib.AUDIT_EVENTS.Dataview_Opened, 13, Nothing, "", Constants.DataviewCreator.ToString, "Dataview Creator")
            End If
        Catch ex As Exception
            g_Logger.LogEvent("Error opening LegacyDataviewCreator: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub LegacyPartsOnOrder() Implements IOpenWindow.LegacyPartsOnOrder
        Try
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Dispatching) OrElse Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ViewPartRequests) Then
                ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                Exit Sub
            End If

            Dim winName As String

            winName = "Operations\Parts Order"
            If g_OpenWindows.List.ContainsKey(winName) Then
                modUtil.BringFormToFront(CType(g_OpenWindows.List(winName), frmQuoteParts))
            Else
                Dim quote As New frmQuoteParts(False)
                g_OpenWindows.List.Add(winName, quote)
                modUtil.SetupWindow(quote, winName, CType(objConfig.Windows("Parts"), Boolean), True, False)
                g_Audit.AuditAction("Open Legacy Parts On Order", LTAuditingLib.AUDIT_EVENTS.Dataview_Opened, 5, Nothing, "", Constants.PartsOnOrderGuid.ToString, "Parts On Order")
            End If
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening Parts On Order Window.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub LegacyQuoteRequest() Implements IOpenWindow.LegacyQuoteRequest
        Try
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Dispatching) _
                OrElse Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ServiceDesk) _
                OrElse Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ViewPartRequests) Then
                ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                Exit Sub
            End If

            Dim winName As String

            winName = "Operations\Quotes"
            If g_OpenWindows.List.ContainsKey(winName) Then
                modUtil.BringFormToFront(CType(g_OpenWindows.List(winName), frmQuoteParts))
            Else
                Dim quote As New frmQuoteParts(True)
                g_OpenWindows.List.Add(winName, quote)
                modUtil.SetupWindow(quote, winName, CType(objConfig.Windows("Quotes"), Boolean), True, False)
                g_Audit.AuditAction("Open Legacy Quotes", LTAuditingLib.AUDIT_EVENTS.Dataview_Opened, 7, Nothing, "", Constants.QuoteRequestGuid.ToString, "Quotes")
            End If
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening Quote Request Window.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub LegacyRouterList() Implements IOpenWindow.LegacyRouterList
        Try
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.SystemSettings) Then
                ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                Exit Sub
            End If

            ConfigWindows("Router List")
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening Legacy Router List.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub LegacyMessagingSystem() Implements IOpenWindow.LegacyMessagingSystem
        Try
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Messaging) OrElse Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Scripting) Then
                ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                Exit Sub
            End If

            If g_OpenWindows.List.ContainsKey("MessagingSystem") Then
                modUtil.BringFormToFront(CType(g_OpenWindows.List("MessagingSystem"), Form))
            Else
                Dim frm As New Form
                Dim msg As New ucMessages(0, 3)
                With frm
                    .Controls.Add(msg)
                    .Text = "Messaging System"
                    .Tag = "MessagingSystem"
                    .Width = 800
                    .Height = 800
                End With
                With msg
                    .Dock = DockStyle.Fill
                    .ItemType = LTItemType.Client
                    .ID = 0
                End With
                msg = Nothing
                AddHandler frm.FormClosed, AddressOf RemoveWindowFromWinControl
                frm.Show()
                g_OpenWindows.List.Add("MessagingSystem", frm)
                g_Audit.AuditAction("Open Legacy Messaging System", LTAuditingLib.AUDIT_EVENTS.Dataview_Opened, 4, Nothing, "", Constants.MessagingSystemGuid.ToString, "Messaging System")
            End If
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening Legacy Messaging System.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub OnlineManual() Implements IOpenWindow.OnlineManual
        Try
            WebsiteInDefaultBrowser("https://manual.vendor.example/Product_Manual?psa=1")
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening Report Center.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub GettingStartedWizard() Implements IOpenWindow.GettingStartedWizard
        Try
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.SystemSettings) Then
                ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                Exit Sub
            End If

            Dim winName As String, quote As frmGetStarted

            winName = "GettingStarted\Getting Started"
            If g_OpenWindows.List.ContainsKey(winName) Then
                modUtil.BringFormToFront(CType(g_OpenWindows.List(winName), frmGetStarted))
            Else
                quote = New frmGetStarted
                g_OpenWindows.List.Add(winName, quote)
                modUtil.SetupWindow(quote, winName, False, False, False)
                modUtil.BringFormToFront(quote)
                g_Audit.AuditAction(winName & "-" & quote.Text, LTAuditingLib.AUDIT_EVENTS.Control_Center_Window_Opened, 0, _db, "", "", "")
            End If
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening the Getting Started wizard.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub ServerStatus() Implements IOpenWindow.ServerStatus
        Try
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ToolsApplications) Then
                ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                Exit Sub
            End If

            Dim winName As String

            winName = "Server Status"
            If g_OpenWindows.List.ContainsKey(winName) Then
                modUtil.BringFormToFront(CType(g_OpenWindows.List(winName), frmServerStatus))
            Else
                Dim frm As New frmServerStatus
                g_OpenWindows.List.Add(winName, frm)
                modUtil.SetupWindow(frm, winName, False, True, False)
                g_Audit.AuditAction(winName & "-" & frm.Text, LTAuditingLib.AUDIT_EVENTS.Control_Center_Window_Opened, 0, _db, "", "", "")
            End If
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening Server Status window.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub About() Implements IOpenWindow.About
        Try
            Dim about As New frmAbout
            about.ShowDialog()
            about.Dispose()
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening the About window.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub Configuration(Optional ByVal tabPage1Name As String = Nothing, Optional ByVal tabPage2Name As String = Nothing) Implements IOpenWindow.Configuration
        Try
            Dim winName As String, config As frmMainDash

            winName = "Dashboard"
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Dashboard) _
            AndAlso Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CreateEditLocations) _
            AndAlso Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CreateEditScreenConnect) _
            AndAlso Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Reports) _
            AndAlso Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.KPIs) Then
                ShowPermissionDeniedDialog(IOpenWindow.PermissionType.Dashboard)
                Exit Sub
            End If

            If g_OpenWindows.List.ContainsKey(winName) Then
                config = CType(g_OpenWindows.List(winName), frmMainDash)
                modUtil.BringFormToFront(config)
            Else
                config = New frmMainDash
                g_OpenWindows.List.Add(winName, config)
                modUtil.SetupWindow(config, winName, False, False, False)
                g_Audit.AuditAction(winName & "-" & config.Text, LTAuditingLib.AUDIT_EVENTS.Control_Center_Window_Opened, 0, _db, "", "", "")
            End If

            Application.DoEvents()
            If tabPage1Name IsNot Nothing Then config.SetTabs(config.tcMain.TabPages(tabPage1Name), config.TabControl2.TabPages(tabPage2Name))
            config = Nothing
            winName = Nothing
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening Dashboard. Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub ChangeSystemPassword() Implements IOpenWindow.ChangeSystemPassword
        Try
            Dim ok As Integer, result As String, sec As EvvaLinSecurity, encPW As String, sqlCode As String


            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.KPIs) _
            OrElse Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditScriptCommands) _
            OrElse Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditScripts) Then
                ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                Exit Sub
            End If

            If Not _windowService.ActionableResult("This will change the SYSTEM password, not the USER password. Do you want to continue?", "Change System Password?", "PROCEED") Then Exit Sub

            ok = 0
            Do Until ok >= 2
                result = modMainHelper.InputBox("Enter new System Password", "New Password", CStr(objConfig.Main("SystemPassword").ToString), "*"c, Nothing)
                If result <> "" AndAlso result <> CStr(objConfig.Main("SystemPassword").ToString) Then
                    ok = 1
                    If modMainHelper.InputBox("Confirm new System Password", "Password confirmation", "", "*"c, Nothing) = result Then
                        ok = 2

                        _db.Execute(String.Format("Update Config Set OldSystemPassword=SystemPassword, SystemPassword={0}", CheckString(result, ";", True)), False)

                        Dim zero As Integer = 0
                        RegWrite("HKLM\Software\Evvalin\Setup:SystemPass:" & result, zero)

                        _windowService.ShowDialog("Updating all computers in the system. Please wait.", "System Password changed")

                        sec = New EvvaLinSecurity("ENCRYPTION_KEY_PLACEHOLDER")
                        encPW = sec.Encrypt(result)

                        sec = New EvvaLinSecurity(result)
                        sqlCode = "Select computerID,Password from Computers"
                        Using ds As DataSet = _db.ExecuteDataTable(sqlCode, False)
                            If Not IsDataSetEmpty(ds) Then
                                For Each r As DataRow In ds.Tables(0).Rows
                                    sec.Encrypt(CStr(r(1).ToString))
                                    sqlCode = "Insert into Commands (Command,Parameters,ComputerID) Values(105,'4" & encPW & "'," & r(0).ToString() & ");"
                                    _db.Execute(sqlCode, False)
                                Next
                            End If
                        End Using

                        _db.Execute("INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (2, '');", False)
                        objCache.ReloadCache(TryCast(_db, db))
                        Exit Do
                    Else
                        _windowService.ShowDialog("The passwords you entered don't match.", "Error")
                    End If
                Else
                    If result = "" Then
                        ok = 3
                        Exit Do
                    Else
                        ok = 0
                        _windowService.ShowDialog("The password you supplied is the same as the current password. Please provide a valid new password to proceed.", "Error")
                    End If
                End If
            Loop
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening the Change System Password window.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub
#End Region
#End Region
#End Region

#Region "Members"

#End Region
End Class
End Namespace
