' Connects the main form to the plugin interface and to its menu, toolbar and context-menu
' handlers. SetComputerCacheInfo takes one computer's status report and updates the shared
' objCache maps and membership sets, plus the form's own TunnelComputers and LoggedOnUsers
' collections, from its last-contact time, OS text, flag bits, user name and idle time. The two
' plugin ticket functions pass their arguments to the ticket routines together with the ticket
' database connection. The click handlers open child windows, reusing one when it is registered in
' g_OpenWindows. They also queue a password change, send an agent tracing command or purge a probe
' location's network-device data. Most handlers catch errors and log them through LogEvent rather
' than letting them reach the caller.
Option Explicit On
Imports Google.ProtocolBuffers
Imports MySql.Data.MySqlClient
Imports EvvaLin.Extensions
Imports EvvaLin.CopilotModel.Adapters
Imports EvvaLin.CopilotModel.Enums
Imports EvvaLin.CopilotModel.Extensions
Imports EvvaLin.TreeBuilder
Imports EvvaLin.TreeBuilder.Extensions.ApplicationEvents
Imports System.Linq
Imports System.Net.Security
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Net.NetworkInformation
Imports EvvaLin.Database.Serialization
Imports EvvaLin.Extensions.WindowExtensions
Imports EvvaLin.VideoLibrary
Imports System.Security.Cryptography.X509Certificates
Imports DevExpress.XtraEditors

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region
#Region "EvvaLin Plugin API"
    ''' <summary>
    ''' Updates or inserts one computer's cached state on each call; most membership sets are
    ''' switched with add-if-absent and remove-if-present, so repeating a report leaves them
    ''' unchanged. Any exception is logged and the remaining steps are skipped, so a failure
    ''' part-way leaves the cache partly updated.
    ''' </summary>
    Public Sub SetComputerCacheInfo(ComputerID As Integer, ClientID As Integer, LocationID As Integer, LastContact As DateTime, OS As String, Flags As Integer, Username As String, Name As String, DefaultRedirector As Integer, IdleTime As Long, ServiceVersion As String) Implements EvvaLin.Interfaces.IProgramForm.SetComputerCacheInfo
        Try
            ' A Nothing name leaves the name entries as they are, while every later step still
            ' runs.
            If Name IsNot Nothing Then
                ' The list key joins the name and ID with a null character, e.g. name "PC1" and ID
                ' 42 give "PC1" & vbNullChar & "42"; an entry made under an earlier name is not
                ' removed here.
                If Not objCache.ComputersList.Contains(Name & vbNullChar & ComputerID) Then
                    objCache.ComputersList.Add(Name & vbNullChar & ComputerID)
                End If
                If objCache.Computers.ContainsKey(ComputerID) Then
                    objCache.Computers(ComputerID) = Name
                Else
                    objCache.Computers.Add(ComputerID, Name)
                End If
            End If

            ' Client and location IDs are stored whatever their value, including 0.
            If objCache.ComputerClientID.ContainsKey(ComputerID) Then
                objCache.ComputerClientID(ComputerID) = ClientID
            Else
                objCache.ComputerClientID.Add(ComputerID, ClientID)
            End If
            If objCache.ComputerLocationID.ContainsKey(ComputerID) Then
                objCache.ComputerLocationID(ComputerID) = LocationID
            Else
                objCache.ComputerLocationID.Add(ComputerID, LocationID)
            End If
            If objCache.DefaultRedirectors.ContainsKey(ComputerID) Then
                ' Stored as text, so 0 becomes "0" and 5 becomes "5".
                objCache.DefaultRedirectors(ComputerID) = If(DefaultRedirector = 0, 0, DefaultRedirector).ToString()
            Else
                objCache.DefaultRedirectors.Add(ComputerID, If(DefaultRedirector = 0, 0, DefaultRedirector).ToString())
            End If

            ' DateDiff by day counts calendar-day boundaries crossed, not whole 24-hour periods.
            ' Contact on Monday 23:59 checked on Friday 00:01 gives 4, which meets the default "4"
            ' threshold even though little over three days have passed. A non-numeric config value
            ' makes CInt throw, and the outer Catch handles it. An offline computer is also marked
            ' late.
            If DateDiff(DateInterval.Day, LastContact, LTNow(True), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) >= CInt(objConfig.Prop("ComputerOfflineDays", "4")) Then
                If Not objCache.OfflinePCs.Contains(ComputerID) Then
                    objCache.OfflinePCs.Add(ComputerID)
                End If
                If Not objCache.LatePCs.Contains(ComputerID) Then
                    objCache.LatePCs.Add(ComputerID)
                End If
            ElseIf DateDiff(DateInterval.Minute, LastContact, LTNow(True), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) >= 10 Then
                If objCache.OfflinePCs.Contains(ComputerID) Then
                    objCache.OfflinePCs.Remove(ComputerID)
                End If
                If Not objCache.LatePCs.Contains(ComputerID) Then
                    objCache.LatePCs.Add(ComputerID)
                End If
            Else
                If objCache.OfflinePCs.Contains(ComputerID) Then
                    objCache.OfflinePCs.Remove(ComputerID)
                End If
                If objCache.LatePCs.Contains(ComputerID) Then
                    objCache.LatePCs.Remove(ComputerID)
                End If
            End If

            ' A Nothing OS leaves all the OS-based sets and the Posix set untouched.
            If OS IsNot Nothing Then
                Dim SrvVer As Double = 0
                ' Parsing with a fixed en-US culture reads "7.5" the same way on any user locale.
                ' A failed parse leaves SrvVer at 0, which keeps the computer out of Posix.
                Double.TryParse(ServiceVersion, System.Globalization.NumberStyles.Float, Globalization.CultureInfo.CreateSpecificCulture("en-US"), SrvVer)

                ' Each OS test is an independent case-insensitive substring match, so "Linux
                ' Server" puts a computer in both Servers and Unix.
                If OS.ToLower.IndexOf("server") > -1 Then
                    If Not objCache.Servers.Contains(ComputerID) Then
                        objCache.Servers.Add(ComputerID)
                    End If
                Else
                    If objCache.Servers.Contains(ComputerID) Then
                        objCache.Servers.Remove(ComputerID)
                    End If
                End If

                If OS.ToLower.IndexOf("darwin") > -1 Then
                    If Not objCache.MACs.Contains(ComputerID) Then
                        objCache.MACs.Add(ComputerID)
                    End If
                Else
                    If objCache.MACs.Contains(ComputerID) Then
                        objCache.MACs.Remove(ComputerID)
                    End If
                End If

                If OS.ToLower.IndexOf("windows ce") > -1 Then
                    If Not objCache.Mobiles.Contains(ComputerID) Then
                        objCache.Mobiles.Add(ComputerID)
                    End If
                Else
                    If objCache.Mobiles.Contains(ComputerID) Then
                        objCache.Mobiles.Remove(ComputerID)
                    End If
                End If

                If OS.ToLower.IndexOf("linux") > -1 Then
                    If Not objCache.Unix.Contains(ComputerID) Then
                        objCache.Unix.Add(ComputerID)
                    End If
                Else
                    If objCache.Unix.Contains(ComputerID) Then
                        objCache.Unix.Remove(ComputerID)
                    End If
                End If

                ' Needs a darwin or linux OS and a service version of at least 70, e.g. "69.9" is
                ' excluded and "70" qualifies.
                If (OS.ToLower.IndexOf("darwin") > -1 OrElse OS.ToLower.IndexOf("linux") > -1) AndAlso SrvVer >= 70 Then
                    If Not objCache.Posix.Contains(ComputerID) Then
                        objCache.Posix.Add(ComputerID)
                    End If
                Else
                    If objCache.Posix.Contains(ComputerID) Then
                        objCache.Posix.Remove(ComputerID)
                    End If
                End If
            End If

            ' Each flag is a single bit: 16, 128, 16384 and 32768. Flags = 16400 (16384 + 16)
            ' therefore marks the computer as master and tunnel but not probe.
            If (Flags And 16) = 16 Then
                If Not objCache.MasterPCs.Contains(ComputerID) Then
                    objCache.MasterPCs.Add(ComputerID)
                End If
            Else
                If objCache.MasterPCs.Contains(ComputerID) Then
                    objCache.MasterPCs.Remove(ComputerID)
                End If
            End If

            If (Flags And 128) = 128 Then
                If Not objCache.ProbePCs.Contains(ComputerID) Then
                    objCache.ProbePCs.Add(ComputerID)
                End If
            Else
                If objCache.ProbePCs.Contains(ComputerID) Then
                    objCache.ProbePCs.Remove(ComputerID)
                End If
            End If

            If (Flags And 16384) = 16384 Then
                ' TunnelComputers is a form collection, not part of objCache.
                TunnelComputers.Add(ComputerID)
            Else
                If TunnelComputers.Contains(ComputerID) Then
                    TunnelComputers.Remove(ComputerID)
                End If
            End If

            If (Flags And 32768) = 32768 Then
                objCache.TunnelActivePCs.Add(ComputerID)
            Else
                If objCache.TunnelActivePCs.Contains(ComputerID) Then
                    objCache.TunnelActivePCs.Remove(ComputerID)
                End If
            End If

            ' A user name containing ":" is the marker for a running tray. It is stored in
            ' LoggedOnUsers and the computer joins RunningTray.
            If Username IsNot Nothing Then
                If Username.IndexOf(":") > -1 Then
                    If LoggedOnUsers.ContainsKey(ComputerID) Then
                        LoggedOnUsers(ComputerID) = Username
                    Else
                        LoggedOnUsers.Add(ComputerID, Username)
                    End If

                    If Not objCache.RunningTray.Contains(ComputerID) Then
                        objCache.RunningTray.Add(ComputerID)
                    End If
                Else
                    ' Without the marker, the logged-on user is dropped only when the computer was
                    ' in RunningTray.
                    If objCache.RunningTray.Contains(ComputerID) Then
                        LoggedOnUsers.Remove(ComputerID)
                        objCache.RunningTray.Remove(ComputerID)
                    End If
                End If
            Else
                If objCache.RunningTray.Contains(ComputerID) Then
                    LoggedOnUsers.Remove(ComputerID)
                    objCache.RunningTray.Remove(ComputerID)
                End If
            End If

            ' Idle state depends on RunningTray, so it must follow the user-name step. A computer
            ' without a running tray is never idle. IdleTime 301 marks it idle and 300 does not.
            If objCache.RunningTray.Contains(ComputerID) Then
                If IdleTime > 300L Then
                    If Not objCache.IdlePCs.Contains(ComputerID) Then
                        objCache.IdlePCs.Add(ComputerID)
                    End If
                Else
                    If objCache.IdlePCs.Contains(ComputerID) Then
                        objCache.IdlePCs.Remove(ComputerID)
                    End If
                End If
            Else
                If objCache.IdlePCs.Contains(ComputerID) Then
                    objCache.IdlePCs.Remove(ComputerID)
                End If
            End If
        Catch ex As Exception
            LogEvent("Set ComputerCacheInfo Error: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Optional Integer parameters set to Nothing arrive as 0. The call adds the ticket connection
    ''' and three trailing zeros before passing everything to modTicket.CreateTicket.
    ''' </summary>
    Public Function PluginCreateTicket(clientid As Integer, ComputerID As Integer, ProjectID As Integer, Email As String, CCEmails As String, Subject As String, Priority As Integer, Optional level As Integer = Nothing, Optional UserID As Integer = Nothing) As Integer Implements EvvaLin.Interfaces.IProgramForm.CreateTicket
        Return modTicket.CreateTicket(clientid, ComputerID, ProjectID, Email, CCEmails, Subject, Priority, objdbTik.Conn, level, UserID, 0, 0, 0)
    End Function
    ''' <summary>
    ''' Defaults such as TimeWhen "NOW()" and SENDEMAIL True are passed on unchanged. The ticket
    ''' connection and a trailing 0 are added.
    ''' </summary>
    Public Function PluginCreateTicketItem(mTicketID As Integer, mType As Integer, mData As String, m_Filename As String, UserID As Integer, mClientID As Integer, mMins As Integer, Optional attach() As Byte = Nothing, Optional Address As String = "", Optional Headers As String = "", Optional TimeCategory As Integer = 1, Optional TimeWhen As String = "NOW()", Optional SENDEMAIL As Boolean = True) As Integer Implements EvvaLin.Interfaces.IProgramForm.CreateTicketItem
        Return CreateTicketItem(mTicketID, mType, mData, m_Filename, UserID, mClientID, mMins, objdbTik.Conn, attach, Address, Headers, TimeCategory, TimeWhen, SENDEMAIL, 0)
    End Function
#End Region
#Region "Button Click Events"
    ''' <summary>
    ''' Opens the patch manager window; a failure is logged, not shown.
    ''' </summary>
    Private Sub menuMain_PatchManager_Click(sender As System.Object, e As System.EventArgs) Handles MainMenu_PatchManager.Click
        Try
            OpenWindow_PatchManger()
        Catch ex As Exception
            LogEvent("Error at 'frmMain.vb -> menuMain_PatchManager_Click'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for the old password until it matches objConfig.Password; a blank answer cancels the
    ''' whole change.
    ''' </summary>
    Private Sub menuTools_ChangePassword_Click(sender As System.Object, e As System.EventArgs) Handles ToolsMenu_ChangePassword.Click

        Dim password As String, newPass As String

        Do
            password = InputBox("Enter old password: ", "Old password", "", "*"c)

            If password = objConfig.Password Then
                Exit Do
            ElseIf password = "" Then
                Exit Sub
            Else
                MessageBox.Show("The password you entered does not match the old password.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Loop

        ' The new password must differ from the old one and have at least 4 characters, e.g. "abc"
        ' is refused and "abcd" is accepted. It must then be typed again identically. A blank
        ' answer at either prompt cancels.
        Do
            newPass = InputBox("Enter new password: ", "New Password", "", "*"c)

            If newPass = objConfig.Password Then
                MessageBox.Show("The password you entered matches the old password. Please select a different password.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf newPass = "" Then
                Exit Sub
            ElseIf newPass.Length <= 3 Then
                MessageBox.Show("The password you entered is too short. Please enter a password that is atleast 4 characters long.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' The first entry is kept in password so the confirmation can be compared with it;
                ' after Exit Do both variables hold the same text.
                password = newPass

                newPass = InputBox("Confirm new password: ", "Confirm password", "", "*"c)

                If newPass = "" Then
                    Exit Sub
                ElseIf newPass = password Then
                    Exit Do
                Else
                    MessageBox.Show("The passwords you entered don't match.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        Loop

        Dim PasswordChangeSuccessful As Boolean = False

        Try
            ' Each policy plugin checks the new password against the current user's info. A True
            ' result stops the change and names that policy in the message. An exception from the
            ' plugins is only logged, and the change goes ahead.
            If objPlugin IsNot Nothing Then
                For Each Policy As EvvaLin.Interfaces.IPolicy In objPlugin.PolicyPlugin
                    If Policy.CheckPassword(objPlugin.GetUserInfo(g_Permissions.User.UserID), newPass) Then
                        Dim PolicyCheckErrorMessageText As String = String.Format("The password you entered did not meet the complexity requirements of the ""{0}"" plugin. Please try again.", Policy.Name)

                        MessageBox.Show(PolicyCheckErrorMessageText, "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return
                    End If
                Next
            End If
        Catch
            LogEvent("Error changing password in plugins")
        End Try

        ' The change is not applied here. It is queued as command 11 with "newpassword|userid"
        ' passed through CheckString, which is why the message asks the user to wait and reopen.
        objdbCMD.Execute("INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (11, " _
                        & CheckString(newPass & "|" & g_Permissions.User.UserID) & ");", True)

        MessageBox.Show("Your password change has been applied; this may take up to two minutes to complete. Please close and reopen the Control Center.", "Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Private Sub btnPatchManager_Click(sender As System.Object, e As System.EventArgs) Handles btnPatchManager.Click
        Try
            OpenWindow_PatchManger()
        Catch ex As Exception
            LogEvent("Error at 'frmMain.vb -> btnPatchManager_Click'.  Message: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Each click opens a new, untracked builder window.
    ''' </summary>
    Private Sub menuTools_DataviewCreator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolsMenu_DataviewCreator.Click
        Dim frmSearch As New frmDataviewCreator
        frmSearch.Show()
    End Sub
    ''' <summary>
    ''' Probe Templates is a single window keyed by its title in g_OpenWindows. A later click
    ''' refreshes its device image list and brings it forward instead of creating another.
    ''' </summary>
    Private Sub mniProbeTemplates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenu_ProbeTemplates.Click
        Dim nDevice As TreeNode = getSelectedNode(sender, e)
        Dim windowName = "Probe Templates"
        Try
            If g_OpenWindows.List.ContainsKey(windowName) Then
                Dim frmChildC = DirectCast(g_OpenWindows.List(windowName), frmProbeControlCenter)
                frmChildC.SetDeviceImageList(imgListNav)
                BringFormToFront(frmChildC)
            Else
                ' The start point is the centre of the main form on screen, e.g. Width 1000 and
                ' Location.X 100 give X = 600.
                g_OpenWindows.List.Add(windowName, New frmProbeControlCenter(
                    New Point(CInt(Me.Width / 2) + Location.X, CInt(Me.Height / 2) + Location.Y)))
                Dim frmChild = DirectCast(g_OpenWindows.List(windowName), frmProbeControlCenter)
                frmChild.SetDeviceImageList(imgListNav)
                ' The stored config flag for this window is passed to SetupWindow. The audit entry
                ' is written only on first open, not when an existing window is reused.
                SetupWindow(frmChild, windowName, CBool(objConfig.Windows("ProbeTemplates")), True, False)

                g_Audit.AuditAction(windowName & "-" & frmChild.Text, AuditActions.OpenWindow, 0,
                                    objDB, "")
            End If
        Catch ex As Exception
            LogEvent("Error at 'frmMain.vb -> btnProbeTemplates_Click'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the marketplace version check; errors are logged.
    ''' </summary>
    Private Sub mnuMarketplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolsMenu_Marketplace.Click
        Try
            MarketplaceExecutableVersionCheck()
        Catch ex As Exception
            LogEvent("Error at 'frmMain.vb -> mnuMarketplace_Click'.  Message: " & ex.Message)
        End Try

    End Sub
#End Region
#Region "Menu Item Clicks"

    ''' <summary>
    ''' Any error while creating or showing the link builder is discarded without logging.
    ''' </summary>
    Private Sub menuTools_URLLinkBuilder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolsMenu_URLLinkBuilder.Click
        Try
            Dim URLLinkBuilder As New frmLinkBuilder
            URLLinkBuilder.Show()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' One handler serves the menu item, the toolbar button and the split button's main part.
    ''' </summary>
    Private Sub menuMain_Messages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenu_Messages.Click, btnMessages.Click, btnMyMessages.ButtonClick
        Try
            ' This window is not registered in g_OpenWindows, so each click opens another one.
            ' Clearing the locals does not close it, and any error while building it is logged.
            Dim tc As New Form
            Dim msgs As New ucMessages(0, 3)
            With tc
                .Controls.Add(msgs)
                ' Icon.FromHandle does not own the unmanaged handle, so the icon is cloned before
                ' DestroyIcon frees the handle created by GetHicon.
                Dim hIcon As IntPtr = My.Resources.Message.GetHicon()
                .Icon = DirectCast(Icon.FromHandle(hIcon).Clone(), Icon)
                LibWrap.DestroyIcon(hIcon)
                .Text = "Messaging System"
                ' The new window takes the main form's current size and position.
                .Width = Me.Width
                .Height = Me.Height
                .Left = Me.Left
                .Top = Me.Top
                ' KeyPreview lets the form see key presses before the messages control, so rz
                ' receives KeyUp.
                .KeyPreview = True
                AddHandler .KeyUp, AddressOf rz
            End With

            With msgs
                .Dock = DockStyle.Fill
                .ItemType = LTItemType.Client
                .ID = 0
                ' Progress and status from the messages control are shown through the main form's
                ' own handlers.
                AddHandler .ProgressChanged, AddressOf setProgress
                AddHandler .StatusChanged, AddressOf setStatus
            End With
            msgs = Nothing
            tc.Show()
            tc = Nothing
        Catch ex As Exception
            LogEvent("Error at 'frmMain.vb -> menuMain_Messages_Click'.  Message: " & ex.Message)
        End Try
    End Sub

    Private Sub menuTools_DatabaseRestoreUtility_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolsMenu_DatabaseRestoreUtility.Click
        ' Opens the database restore window with no error handling here.
        OpenWindow_DatabaseRestore()


    End Sub

#End Region
#Region "Browser"
#Region "Toolbar"

    ''' <summary>
    ''' Toolbar clicks are handled by each item's own handler; this one does nothing.
    ''' </summary>
    Private Sub tsMain_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsMain.ItemClicked

    End Sub
#End Region

    Private Sub Tools_LanguagePackEditor_MenuItem_Click(sender As Object, e As EventArgs) Handles ToolsMenu_LanguagePackEditor.Click
        ' Both arguments are passed as Nothing.
        OpenWindow_LanguagePackEditor(Nothing, Nothing)
    End Sub

#End Region

    ''' <summary>
    ''' The catalog form gets the form's service repository before it is shown; errors are logged.
    ''' </summary>
    Private Sub Tools_ManagedServiceCatalog_Click(sender As Object, e As EventArgs) Handles ToolsMenu_ManagedServiceCatalog.Click
        Try
            Dim f = New ManagedServiceCatalogForm()
            f.Init(Me.ManagedServiceRepository)
            f.Show()
        Catch ex As Exception
            LogEvent("Error in the Managed Service Catalog Form.  Message: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the user's Yes or No choice so callers can branch on it.
    ''' </summary>
    Private Function ConfirmMessage(message As String, Optional caption As String = "") As DialogResult
        Return MessageBox.Show(message, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
    End Function

    ''' <summary>
    ''' Shows a one-button warning; the returned result is always OK.
    ''' </summary>
    Private Function ExclamationMessage(message As String, Optional caption As String = "") As DialogResult
        Return MessageBox.Show(message, caption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Function

    ''' <summary>
    ''' Expects a MenuItem from a ContextMenu, and a failed cast is logged. The command goes out
    ''' only when the dialog returns OK.
    ''' </summary>
    Private Sub mnuAgentTracing(sender As Object, e As EventArgs)
        Try
            Dim sent As MenuItem = DirectCast(sender, MenuItem)
            Dim calledFrom = DirectCast(sent.GetContextMenu().SourceControl, Control)

            Dim tracingDialog As New frmAgentTracingDialog()
            Dim dr = tracingDialog.ShowDialog()
            If dr = DialogResult.OK Then

                ' From a tree view the target ID is the selected node's Tag, otherwise it is the
                ' Tag of the control that opened the menu. Both cases send command 214 with the
                ' dialog's argument string.
                If TypeOf calledFrom Is TreeView Then
                    sendCommand(CInt(getSelectedNode(sender, e).Tag), 214, tracingDialog.CommandArgumentString, -1, False, 0, "", False, False, False, 0, 0, "", "", 0)
                Else
                    sendCommand(CInt(calledFrom.Tag), 214, tracingDialog.CommandArgumentString, -1, False, 0, "", False, False, False, 0, 0, "", "", 0)
                End If
            End If
        Catch ex As Exception
            LogEvent("Error at 'frmMain.vb -> mnuAgentTracing'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The probe ID comes from the first command location. If there is none, or the ID is 0,
    ''' nothing happens.
    ''' </summary>
    Private Sub mnuPurgeNetwork_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim probeID As Integer = 0
        Dim commands = GetCommandLocation(sender, e)
        If (commands.Length > 0) Then
            probeID = commands(0).computerID
        End If

        If probeID > 0 Then
            Dim dr = MessageBox.Show("This will remove all devices from your network devices table (and all data collected from them) for this probe's location." & vbCrLf & vbCrLf & "Do you wish to continue?", "Purge Network Devices", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            ' Only Yes continues; No and Cancel both leave the data untouched.
            If dr = DialogResult.Yes Then
                Try
                    Me.Cursor = Cursors.WaitCursor
                    ' The probe's location defaults to 0 when not found. The locID > 0 check then
                    ' skips every delete.
                    Dim locID As Integer = CInt(objDB.GetValue("SELECT LocationID FROM computers WHERE ComputerID = " & probeID, "0"))
                    Dim dsNetDevices = objDB.ExecuteDataTable("SELECT * FROM networkdevices WHERE LocationID = " & locID)
                    If (dsNetDevices IsNot Nothing AndAlso dsNetDevices.Tables(0) IsNot Nothing AndAlso locID > 0) Then
                        ' For each device, rows go from the current and the h_ history tables.
                        ' Each delete is a separate statement, so an exception stops the loop and
                        ' leaves earlier deletions in place.
                        For Each netDevice As DataRow In dsNetDevices.Tables(0).Rows
                            objDB.Execute("DELETE FROM probealerts WHERE DeviceID = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM probecollectedsnmp WHERE Id = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM probeinternal_datainterfaces WHERE DeviceId = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM probeinternal_hcsampledinterface WHERE DeviceId = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM probeinternal_hostedresources WHERE DeviceId = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM probeinternal_ifmib WHERE DeviceId = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM probeinternal_interfacedelta WHERE DeviceId = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM probeinternal_pingresults WHERE DeviceId = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM probeinternal_printererrors WHERE DeviceId = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM probeinternal_printermarkers WHERE DeviceId = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM probeinternal_printermarkersupplies WHERE DeviceId = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM probeinternal_sampledinterface WHERE DeviceId = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM probeinternal_storageareas WHERE DeviceId = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM probeinternal_systeminfo WHERE DeviceId = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM probewalkresults WHERE DeviceId = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM h_probecollectedsnmp WHERE Id = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM h_probehistory WHERE DeviceID = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM h_probeinternal_datainterfaces WHERE DeviceId = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM h_probeinternal_hcsampledinterface WHERE DeviceId = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM h_probeinternal_hostedresources WHERE DeviceId = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM h_probeinternal_ifmib WHERE DeviceId = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM h_probeinternal_printererrors WHERE DeviceId = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM h_probeinternal_printermarkers WHERE DeviceId = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM h_probeinternal_printermarkersupplies WHERE DeviceId = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM h_probeinternal_sampledinterface WHERE DeviceId = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM h_probeinternal_storageareas WHERE DeviceId = " & netDevice("DeviceID").ToString())
                            objDB.Execute("DELETE FROM h_probeinternal_systeminfo WHERE DeviceId = " & netDevice("DeviceID").ToString())

                        Next
                        ' Device and found-device rows for the location are removed only after
                        ' their dependent rows. The probe is then sent command 1 with its own ID.
                        objDB.Execute("DELETE FROM networkdevices WHERE LocationID = " & locID)
                        objDB.Execute("DELETE FROM founddevice WHERE LocationID = " & locID)
                        SendProbeCommand(probeID, 1, probeID.ToString, False)
                    End If
                Catch ex As Exception
                    ' The error and any inner exception message are shown to the user instead of
                    ' being logged.
                    MessageBox.Show("An error occurred while attempting to purge the probe network device tables." & vbCrLf & vbCrLf _
                        & "Error: " & ex.Message & If(ex.InnerException IsNot Nothing, vbCrLf & "Inner Exception: " & ex.InnerException.Message, String.Empty), _
                        "Probe Network Device Purge Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Finally
                    ' The wait cursor is reset even when a delete fails.
                    Me.Cursor = Cursors.Arrow
                End Try
            End If
        End If

    End Sub

End Class
