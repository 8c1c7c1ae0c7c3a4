' Opens the control center's administrative tools and record windows after checking the current
' user's system permissions, and logs most exceptions instead of passing them on. Most window
' methods follow one pattern: build a title key, look it up in g_OpenWindows.List, bring an
' existing window forward or else create the form, register it under that key, call SetupWindow
' and write an audit entry. The title key acts as the window's identity, so two requests that
' produce the same key reuse one window. Import loads CSV or XML data into the database and then
' reloads objCache. SQLPrompt starts an external mysql client process rather than a form.
Imports System.Globalization
Imports System.IO
Imports System.Windows
Imports System.Windows.Forms
Imports EvvaLin.Data.Access
Imports EvvaLin.Interfaces.Analytics.Automate
Imports EvvaLin.Interfaces.Db
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Repositories.Interfaces
Imports EvvaLinCommon
Imports IxbeDor.Controls.GridControl.Interfaces
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces
Imports MireVia.ControlCenter.Interfaces.Dal
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports MireVia.ViewModels
Imports Permissions = EvvaLinCommon.PermissionsManager.UserPermissions

Namespace ControlCenter

    Partial Public Class OpenWindow
        Implements IOpenWindow

#Region "IOpenWindow"

#End Region
        ''' <summary>
        ''' Requires all three of the Encryption, SQLQuery and PrintSetup permissions, and lacking
        ''' any one of them denies access. The ShowDialog result is not checked, so the name saved
        ''' afterwards is whatever PrinterSettings holds when the dialog closes.
        ''' </summary>
        Public Sub PrinterSetup() Implements IOpenWindow.PrinterSetup

            Try
                If (Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Encryption) OrElse
                    Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.SQLQuery) OrElse
                    Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.PrintSetup)) Then

                    ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                    Return
                End If

                Dim pDialog = New PrintDialog()
                Dim pd = New Drawing.Printing.PrintDocument()

                pDialog.Document = pd
                ' An empty saved name leaves the new PrintDocument's settings on the system
                ' default printer.
                If objConfig.Printer.Length > 0 Then
                    pDialog.PrinterSettings.PrinterName = objConfig.Printer
                End If
                pDialog.ShowDialog()

                objConfig.Printer = pDialog.PrinterSettings.PrinterName
            Catch ex As Exception
                ' Failures are only logged here; the user sees no message.
                g_Logger.LogEvent(String.Format("Error in Printer Setup.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
            End Try

        End Sub

        ''' <summary>
        ''' A user holding Encryption, SQLQuery and PrintSetup may run any import type. Any other
        ''' user may run only an XmlExpansion import, and only with the Programming permission. For
        ''' example, a user who lacks PrintSetup but holds Programming can import an XML expansion
        ''' but is denied a Contacts import.
        ''' </summary>
        Public Sub Import(importCommandType As modEnums.ImportType) Implements IOpenWindow.Import
            Try

                If (Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Encryption) OrElse
                    Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.SQLQuery) OrElse
                    Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.PrintSetup)) Then

                    If Not importCommandType.Equals(modEnums.ImportType.XmlExpansion) OrElse
                        Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Programming) Then

                        ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                        Return
                    End If
                End If


                ' SqlFile hands off to ImportSQL. The other branches handle the file dialog and
                ' database writes themselves.
                Select Case importCommandType
                    Case modEnums.ImportType.SqlFile
                        ImportSQL()
                    Case modEnums.ImportType.XmlExpansion
                        Dim file = getFile("EvvaLin Expansion(*.xml)|*.xml")
                        ' An empty path from getFile skips the whole expansion import, including
                        ' the cache reload.
                        If file.Length > 0 Then
                            ' Yes and No both import; they differ only in the Boolean passed to
                            ' importExpansion. Any other result imports nothing, but the cache is
                            ' still reloaded because the reload sits outside the Yes/No test.
                            Dim r = _windowService.ShowDialog(LocalizationService.GetString("frmMain", "XmlExpansionImportMessage", True), LocalizationService.GetString("frmMain", "XmlExpansionImportTitle", True), DialogButtons.YesNo)
                            If r = IxbeDor.Services.WindowService.Enums.DialogResult.Yes Then
                                Dim e As _Expansion = getExpansion(file)
                                importExpansion(e, True)
                            ElseIf r = IxbeDor.Services.WindowService.Enums.DialogResult.No Then
                                Dim e As _Expansion = getExpansion(file)
                                importExpansion(e, False)
                            End If
                            objCache.ReloadCache(CType(_db, db))
                        End If

                    ' The Contacts, Clients and Links imports share one flow: choose the column
                    ' list and label, ask for confirmation, read the CSV and send every row in one
                    ' multi-row INSERT statement.
                    Case modEnums.ImportType.Contacts, modEnums.ImportType.Clients, modEnums.ImportType.Links
                        Dim mySQL As String = ""
                        Dim FieldOrder As String = ""
                        Dim tableName As String = ""
                        Select Case importCommandType
                            Case modEnums.ImportType.Contacts
                                ' INSERT IGNORE makes MySQL skip rows that would break a unique
                                ' key instead of failing the whole statement. The CSV fields must
                                ' arrive in exactly this column order.
                                mySQL = "Insert IGNORE INTO Contacts (Firstname,Lastname,Address1,Address2,City,State,Zip,Phone,Fax,Email) "
                                FieldOrder = "Field Order is (Firstname,Lastname,Address1,Address2,City,State,Zip,Phone,Fax,Email). "
                                tableName = LocalizationService.GetString("Global", "Contacts", True)
                            Case modEnums.ImportType.Clients
                                mySQL = "Insert IGNORE INTO Clients (Name,Firstname,Lastname,Company,Address1,Address2,City,State,Zip,Phone,Fax,Comment) "
                                FieldOrder = "Field Order is (Name,Firstname,Lastname,Company,Address1,Address2,City,State,Zip,Phone,Fax,Comment)"
                                tableName = LocalizationService.GetString("Global", "Clients", True)
                            Case modEnums.ImportType.Links
                                mySQL = "Insert IGNORE INTO Links (Name,URL,Category) "
                                FieldOrder = "Field Order is (Name,URL,Category)"
                                tableName = LocalizationService.GetString("Global", "Links", True)
                        End Select
                        If _windowService.ShowDialog("The Import File is Comma Separated and all fields are enclosed in quotes." & vbCrLf &
                                    "All lines are terminated by Carriage-Return+LineFeed and the first list is skipped. " & vbCrLf & vbCrLf &
                                    FieldOrder, "Start Importing to " & tableName, DialogButtons.OKCancel) = IxbeDor.Services.WindowService.Enums.DialogResult.OK Then


                            ' File.Exists also covers a cancelled or empty selection, in which
                            ' case nothing is read or executed.
                            Dim csvFile As String = getFile("Comma Separated(*.csv)|*.csv")
                            If File.Exists(csvFile) Then
                                Dim sqlCommand As String = ""
                                ' ExpandEnvironmentVariables lets the chosen path contain %VAR%
                                ' references.
                                Using MyReader As New FileIO.TextFieldParser(System.Environment.ExpandEnvironmentVariables(csvFile))
                                    ' Lines that start with # are skipped as comments and produce
                                    ' no row.
                                    MyReader.CommentTokens = New String() {"#"}
                                    ' Fields are split on the current culture's list separator,
                                    ' for example a comma under en-US or a semicolon under many
                                    ' European cultures.
                                    MyReader.Delimiters = New String() {CultureInfo.CurrentCulture.TextInfo.ListSeparator}
                                    MyReader.HasFieldsEnclosedInQuotes = True
                                    ' The first line is discarded as a header. With no data lines
                                    ' after it, no value groups are built and the final statement
                                    ' has an empty Values list, which the database call rejects
                                    ' and the handler below reports.
                                    MyReader.ReadLine() 'Remove Header Line
                                    While Not MyReader.EndOfData
                                        ' Each data row is appended as one parenthesised group, so
                                        ' N rows give N groups in a single statement.
                                        sqlCommand += "("
                                        Dim currentRow() As String

                                        currentRow = MyReader.ReadFields

                                        For Each currentItem In currentRow
                                            ' Every field goes through CheckString with a comma
                                            ' argument, and the results are concatenated inside
                                            ' the current group.
                                            sqlCommand += CheckString(currentItem, ",", True)
                                        Next
                                        ' The one-character string is converted to a Char array
                                        ' for TrimEnd, which removes every trailing comma before
                                        ' the group is closed with ")," ready for the next row.
                                        sqlCommand = sqlCommand.TrimEnd(CType(",", Char())) & "),"
                                    End While
                                End Using
                                ' The comma after the last group is trimmed and the column header
                                ' is prepended. For two Links rows this gives "Insert IGNORE INTO
                                ' Links (Name,URL,Category)  Values (...),(...)".
                                sqlCommand = String.Format("{0} Values {1}", mySQL, sqlCommand.TrimEnd(CType(",", Char())))
                                _db.Execute(sqlCommand, False)
                                ' The cache is reloaded only after a successful Execute; an
                                ' exception skips to the handler.
                                objCache.ReloadCache(CType(_db, db))
                            End If
                        End If
                End Select

            Catch ex As Exception
                ' Unlike the other methods in this class, import errors are both logged and shown
                ' to the user.
                g_Logger.LogEvent(String.Format("Error performing Import.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
                _windowService.ShowDialog(String.Format("Error performing Import.  Message: {0}", ex.Message), "Import Failed", DialogButtons.OK)
            End Try
        End Sub


        ''' <summary>
        ''' Has no Try block, so exceptions from the permission check or
        ''' MarketplaceExecutableVersionCheck reach the caller.
        ''' </summary>
        Public Sub SolutionCenter() Implements IOpenWindow.SolutionCenter
            If (Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.SolutionCenter)) Then
                ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                Return
            End If

            MarketplaceExecutableVersionCheck()
            Return

        End Sub

        ''' <summary>
        ''' Keyed by a fixed title, so a call made while that key is registered brings the existing
        ''' Plugin Manager forward instead of creating a second one.
        ''' </summary>
        Public Sub PluginManager() Implements IOpenWindow.PluginManager

            Try
                If (Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.PluginManager)) Then
                    ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                    Return
                End If

                Const windowTitle As String = "Administrator\Plugin Manager"
                If g_OpenWindows.List.ContainsKey(windowTitle) Then
                    BringFormToFront(CType(g_OpenWindows.List.Item(windowTitle), frmPluginManager))
                Else
                    Dim frmPluginManager = New frmPluginManager
                    g_OpenWindows.List.Add(windowTitle, frmPluginManager)
                    SetupWindow(frmPluginManager, windowTitle, False, True, False)
                    ' The audit description joins the title key with the form's Text.
                    g_Audit.AuditAction(windowTitle & "-" & frmPluginManager.Text, Audit.auditEvent.Opened, 0, _db, "", "", "")
                End If

            Catch ex As Exception
                g_Logger.LogEvent(String.Format("Error opening the Plugin Manager Window.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
            End Try

        End Sub

        ''' <summary>
        ''' Same single-window pattern as the Plugin Manager, gated by BasicSetup; frmOptions is
        ''' constructed with Nothing as its argument.
        ''' </summary>
        Public Sub Options() Implements IOpenWindow.Options

            Try
                If (Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.BasicSetup)) Then
                    ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                    Return
                End If

                Const windowTitle As String = "Tech Management\Options"

                If g_OpenWindows.List.ContainsKey(windowTitle) Then
                    BringFormToFront(CType(g_OpenWindows.List.Item(windowTitle), frmOptions))
                Else
                    Dim ofrmOptions = New frmOptions(Nothing)
                    g_OpenWindows.List.Add(windowTitle, ofrmOptions)
                    SetupWindow(ofrmOptions, windowTitle, False, True, False)
                    g_Audit.AuditAction(windowTitle & "-" & ofrmOptions.Text, Audit.auditEvent.Opened, 0, _db, "", "", "")
                End If

            Catch ex As Exception
                g_Logger.LogEvent(String.Format("Error opening Options window.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
            End Try

        End Sub

        ''' <summary>
        ''' Differs from the other form openers: an existing editor is reactivated with Activate
        ''' rather than BringFormToFront, and a new one gets its Tag set and a FormClosed handler.
        ''' </summary>
        Public Sub LanguagePackEditor() Implements IOpenWindow.LanguagePackEditor

            Try
                If (Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Languages)) Then
                    ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                    Return
                End If

                Const windowTitle As String = "Language Pack Editor"
                Dim LangPackEditor As LanguagePackEditor
                If g_OpenWindows.List.ContainsKey(windowTitle) Then
                    LangPackEditor = CType(g_OpenWindows.List.Item(windowTitle), LanguagePackEditor)
                    LangPackEditor.Activate()
                Else
                    LangPackEditor = New LanguagePackEditor
                    g_OpenWindows.List.Add(windowTitle, LangPackEditor)
                    SetupWindow(LangPackEditor, windowTitle, False, True, False)
                    LangPackEditor.Tag = windowTitle
                    ' g_OpenWindows.Close receives the closing editor, whose Tag carries the same
                    ' title key used to register it.
                    AddHandler LangPackEditor.FormClosed, AddressOf g_OpenWindows.Close
                    g_Audit.AuditAction("Language Pack Editor" & "-" & LangPackEditor.Text, Audit.auditEvent.Opened, 0, _db, "", "", "")
                End If


            Catch ex As Exception
                g_Logger.LogEvent(String.Format("Error opening the Language Pack Editor.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
            End Try

        End Sub

        ''' <summary>
        ''' Requires both SQLQuery and Programming. It then either focuses a running mysql client or
        ''' starts a new one with credentials passed through the environment.
        ''' </summary>
        Public Sub SQLPrompt() Implements IOpenWindow.SQLPrompt

            Try
                If (Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.SQLQuery) OrElse
                    Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Programming)) Then

                    ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                    Return
                End If

                ' ToLower makes the check case-insensitive, so both HTTP and https server names
                ' are refused.
                If objConfig.ServerName.ToLower().StartsWith("http") Then
                    _windowService.ShowDialog("Cannot run the Mysql Prompt across http connections.", "Error", DialogButtons.OK)
                    Return
                End If

                Dim mysqlClientPath = GetMySqlClientPath(objdbMain)
                ' Null and empty paths are treated alike, and no process is started.
                If String.IsNullOrEmpty(mysqlClientPath) Then
                    _windowService.ShowDialog("Unable to find MySql client program.", "Error", DialogButtons.OK)
                    Return
                End If

                ' The check matches any process named mysql on the machine, not only ones started
                ' here. Each match is activated in turn, so the last one in the list ends up in
                ' front.
                If Process.GetProcessesByName("mysql").Count > 0 Then
                    Dim pList As Process() = Process.GetProcessesByName("mysql")
                    Dim p As Process
                    For Each p In pList
                        AppActivate(p.Id)
                    Next
                Else
                    ' The root-account path is taken only when objConfig.Server is set and Shift
                    ' is held at this moment; GetAsyncKeyState returns a negative value while the
                    ' key is down. Otherwise the configured user's credentials are used.
                    If objConfig.Server AndAlso LibWrap.GetAsyncKeyState(CInt(Keys.ShiftKey)) < 0 Then
                        Dim c As Microsoft.Win32.RegistryKey
                        ' The key is opened read-only under a path that inserts RegPath after
                        ' SOFTWARE. If the key is missing, nothing is launched and no message is
                        ' shown.
                        c = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(String.Format("SOFTWARE{0}\EvvaLin\Agent", RegPath), False)
                        Dim ls As EvvaLinSecurity = New EvvaLinSecurity("YOUR_ENCRYPTION_KEY")
                        If Not (c Is Nothing) Then
                            ' The default given to GetValue is itself encrypted, so Decrypt
                            ' receives ciphertext whether or not the value exists.
                            Dim MysqlPass As String = ls.Decrypt(CType(c.GetValue("MysqlPass", ls.Encrypt("pass")), String))
                            ' The host is the lowercased server name with scheme prefixes, every
                            ' slash and every colon removed; for example, "Host1/" becomes
                            ' "host1". UseShellExecute must be False for the EnvironmentVariables
                            ' set next to reach the child process.
                            Dim psi As New ProcessStartInfo(System.Environment.ExpandEnvironmentVariables(mysqlClientPath), String.Format(" -h {0} -u root Evvalin", objConfig.ServerName.ToLower().Replace("https://", "").Replace("http://", "").Replace("/", "").Replace(":", ""))) With {.UseShellExecute = False}
                            ' Passing the password in MYSQL_PWD keeps it off the client's command
                            ' line.
                            psi.EnvironmentVariables("MYSQL_PWD") = MysqlPass
                            System.Diagnostics.Process.Start(psi)
                            ' The registry key is closed only in the branch where it was opened
                            ' successfully.
                            c.Close()
                        End If
                        c = Nothing
                    Else
                        ' Same launch as the root path, but with the configured user name, which
                        ' is quoted in the arguments, and the configured password.
                        Dim psi As New ProcessStartInfo(System.Environment.ExpandEnvironmentVariables(mysqlClientPath), String.Format(" -h {0} -u ""{1}"" Evvalin", objConfig.ServerName.ToLower().Replace("https://", "").Replace("http://", "").Replace("/", "").Replace(":", ""), objConfig.Username)) With {.UseShellExecute = False}
                        psi.EnvironmentVariables("MYSQL_PWD") = objConfig.Password
                        System.Diagnostics.Process.Start(psi)
                    End If
                End If

            Catch ex As Exception
                g_Logger.LogEvent(String.Format("Error opening SQL Prompt window.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
                _windowService.ShowDialog(String.Format("Error opening SQL Prompt window.  Message: {0}", ex.Message), "Unable to Load", DialogButtons.OK)
            End Try

        End Sub

        ''' <summary>
        ''' Opens the User Class Manager window for users with the UserClassManager permission.
        ''' </summary>
        Public Sub UserClassManager() Implements IOpenWindow.UserClassManager
            Try
                If (Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UserClassManager)) Then
                    ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                    Return
                End If
                Const Title As String = "User Class Manager"
                If g_OpenWindows.List.ContainsKey(Title) Then
                    Dim userClassManagerWindow = CType(g_OpenWindows.List.Item(Title), PermissionsManagerWindow)
                    ' WPF Activate does not restore a minimized window, so it is restored to
                    ' Normal first.
                    If userClassManagerWindow.WindowState = WindowState.Minimized Then
                        userClassManagerWindow.WindowState = WindowState.Normal
                    End If

                    userClassManagerWindow.Activate()
                Else
                    ' The view model is built over _restDal. Only the title is audited, because
                    ' this window's text is not appended to the audit entry.
                    Dim userClassManagerWindow = New PermissionsManagerWindow(New PermissionsManagerWindowViewModel(_restDal))
                    g_OpenWindows.List.Add(Title, userClassManagerWindow)
                    SetupWindow(userClassManagerWindow, Title, False)
                    g_Audit.AuditAction(Title, Audit.auditEvent.Opened, 0, _db, "", "", "")
                End If
            Catch ex As Exception
                g_Logger.LogEvent(String.Format("Error opening User Class Manager window.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
            End Try

        End Sub

        ''' <summary>
        ''' Has no permission check of its own. It creates a WPF window of 780 by 400 from the grid
        ''' view model through WindowService rather than SetupWindow, and writes no audit entry.
        ''' </summary>
        Public Sub SystemContactsGridControl(dal As IControlCenterDAL) Implements IOpenWindow.SystemContactsGridControl
            Try
                Const Title As String = "GridControl\SystemContactsWindow"
                If g_OpenWindows.List.ContainsKey(Title) Then
                    clsWinControl.BringWindowToFront(CType(g_OpenWindows.List.Item(Title), Window))
                Else
                    Dim contactsGridViewModel As IGridControlViewModel = New SystemContactGridControlViewModel(dal, g_WindowOpener)
                    ' The caption is the localized "System" followed by the localized "Contacts",
                    ' joined with a space.
                    Dim contactsWindow = WindowService.CreateWindow(contactsGridViewModel, String.Format("{0} {1}", LocalizationService.GetString("Global", "System", True),
                                                                                         LocalizationService.GetString("Global", "Contacts", True)), True, 780, 400)
                    ' RemoveWindowFromWinControl handles Closed, and the Tag carries the key
                    ' registered just below.
                    AddHandler contactsWindow.Closed, AddressOf RemoveWindowFromWinControl
                    contactsWindow.Tag = Title
                    g_OpenWindows.List.Add(Title, contactsWindow)
                End If
            Catch ex As Exception
                g_Logger.LogEvent("Error opening SystemContactsGridControl: " & ex.Message, EventLogEntryType.Error, 1, False)

            End Try
        End Sub


        ''' <summary>
        ''' The permission check sits outside the Try, so its exceptions reach the caller, while
        ''' errors inside the Try are logged and yield Nothing.
        ''' </summary>
        Public Function ContactForm(Optional contactID As Integer = -1, Optional section As String = "", Optional loadMode As modEnums.ContactLoadModeType = modEnums.ContactLoadModeType.None, Optional loadModeId As Integer = 0, Optional isSystemContact As Boolean = False) As Form Implements IOpenWindow.ContactForm


            If (Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Contacts)) Then
                ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                Return Nothing
            End If

            Try
                ' Any id below 1 is normalized to -1, so 0 and -5 both open a new contact.
                If contactID < 1 Then
                    contactID = -1
                End If
                Dim windowTitle As String
                If contactID > 0 Then
                    ' Existing contacts are keyed by the name getContactName returns, so two ids
                    ' that return the same name share one window key.
                    windowTitle = "Contact\" & getContactName(contactID)
                Else
                    If (loadMode = modEnums.ContactLoadModeType.Location) Then
                        windowTitle = "New Contact\Location Contact"
                    ElseIf (loadMode = modEnums.ContactLoadModeType.Computer) Then
                        windowTitle = "New Contact\Computer Contact"
                    Else
                        windowTitle = "New Contact\New Contact"
                    End If
                End If

                Dim frmContact As frmContacts
                If g_OpenWindows.List.ContainsKey(windowTitle) Then
                    frmContact = CType(g_OpenWindows.List.Item(windowTitle), frmContacts)
                    BringFormToFront(frmContact)
                Else
                    ' The load-mode constructor is used only for a new contact with a load mode
                    ' and a positive loadModeId. A Location mode with loadModeId 0 therefore
                    ' builds a plain new-contact form that is still titled "New Contact\Location
                    ' Contact".
                    If contactID < 0 AndAlso loadMode <> modEnums.ContactLoadModeType.None AndAlso loadModeId > 0 Then
                        frmContact = New frmContacts(loadModeId, CInt(loadMode), isSystemContact)
                    Else
                        frmContact = New frmContacts(contactID, isSystemContact)
                    End If
                    g_OpenWindows.List.Add(windowTitle, frmContact)
                    ' The Contacts entry of objConfig.Windows is converted to Boolean and passed
                    ' as SetupWindow's third argument.
                    SetupWindow(frmContact, windowTitle, CBool(objConfig.Windows("Contacts")), True, False)
                    g_Audit.AuditAction(windowTitle & "-" & frmContact.Text, Audit.auditEvent.Opened, contactID, _db, "", "", "")
                End If

                ' The requested tab is focused whether the window was just created or already
                ' open.
                If (Not String.IsNullOrEmpty(section)) Then
                    FocusTabOnWindow(frmContact, section)
                End If

                Return frmContact

            Catch ex As Exception
                g_Logger.LogEvent(String.Format("Error opening the Contact window.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
            End Try

            Return Nothing
        End Function

        ''' <summary>
        ''' Opens an existing group by id, or a new-group window when groupId is 0 or less,
        ''' regardless of isNew.
        ''' </summary>
        Public Function GroupForm(Optional groupId As Integer = 0, Optional isNew As Boolean = False, Optional sectionName As String = "") As Form Implements IOpenWindow.GroupForm
            Dim windowTitle As String = ""
            Try
                If groupId > 0 Then
                    ' A group id missing from objCache.Groups gets the generic permission-denied
                    ' dialog.
                    If Not objCache.Groups.ContainsKey(groupId) Then
                        ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                        Return Nothing
                    End If
                    ' Dots in the cached group name become path separators; for example,
                    ' "Sites.East" gives the key "Group\Sites\East".
                    windowTitle = "Group\" & objCache.Groups.GetValue(groupId).Replace(".", "\")
                Else
                    If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ClientsGroupsAdd) Then
                        WindowService.ShowDialog("You do not have permission to create a group.", "Permission Denied", DialogButtons.OK)
                        Return Nothing
                    End If
                    windowTitle = "Group\New Group"
                End If

                Dim frmGroup As frmGroup
                If g_OpenWindows.List.ContainsKey(windowTitle) Then
                    frmGroup = CType(g_OpenWindows.List.Item(windowTitle), frmGroup)
                    BringFormToFront(frmGroup)
                Else
                    frmGroup = New frmGroup(groupId, isNew)
                    g_OpenWindows.List.Add(windowTitle, frmGroup)
                    ' The window setting is looked up under the localized Clients string, so the
                    ' key used depends on the current language.
                    SetupWindow(frmGroup, windowTitle, CBool(objConfig.Windows(LocalizationService.GetString("Global", "Clients", True))), True, False)
                    g_Audit.AuditAction(windowTitle & "-" & frmGroup.Text, Audit.auditEvent.Opened, groupId, _db, "", "", "")
                End If
                If (Not String.IsNullOrEmpty(sectionName)) Then
                    FocusTabOnWindow(frmGroup, sectionName)
                End If

                Return frmGroup

            Catch ex As Exception
                g_Logger.LogEvent(String.Format("Error opening the Group window.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
                Return Nothing
            End Try

        End Function


        ''' <summary>
        ''' Has no permission check here. Clients are keyed by id, so id 42 gives "Clients\Client -
        ''' 42", and any id of 0 or less opens the single new-client window.
        ''' </summary>
        Public Function ClientForm(Optional clientId As Integer = 0) As Form Implements IOpenWindow.ClientForm

            Dim localizer = New FormLocalizer()
            Dim frmClient As frmClients = Nothing
            Dim windowTitle As String

            Try
                If (clientId > 0) Then
                    windowTitle = String.Format("Clients\Client - {0}", clientId.ToString())
                Else
                    windowTitle = "New Client\New Client"
                End If

                If g_OpenWindows.List.ContainsKey(windowTitle) Then
                    frmClient = CType(g_OpenWindows.List.Item(windowTitle), frmClients)
                    BringFormToFront(frmClient)
                    Return frmClient
                End If

                frmClient = New frmClients(clientId)

                g_OpenWindows.List.Add(windowTitle, frmClient)
                SetupWindow(frmClient, windowTitle, CBool(objConfig.Windows(localizer.GetString("Global.Clients"))), True, False)
                g_Audit.AuditAction(windowTitle & "-" & frmClient.Text, Audit.auditEvent.Opened, clientId, _db, "", "", "")

            Catch ex As Exception
                ' Two log entries are written, a context line and the exception message. frmClient
                ' may already hold a registered form if SetupWindow or the audit call threw, and
                ' that form is then returned.
                If (clientId > 0) Then
                    g_Logger.LogEvent(String.Format("Could not Open Client {0}", clientId), EventLogEntryType.Error, 1, False)
                Else
                    g_Logger.LogEvent("Could not create new Client", EventLogEntryType.Error, 1, False)
                End If

                g_Logger.LogEvent(ex.Message, EventLogEntryType.Error, 1, False)
            End Try

            Return frmClient
        End Function

        Public Function ScriptForm(Optional scriptId As Integer = 0, Optional folderId As Integer = 0) As Form Implements IOpenWindow.ScriptForm

            Dim frmScript As frmScripts = Nothing
            Dim scriptTitle As String

            Try

                ' The query check runs only for an existing script when the user lacks
                ' ScriptLimited; users holding ScriptLimited skip it. The table read is lt_scripts
                ' when g_UsingPackedScripts is set.
                If scriptId > 0 AndAlso Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ScriptLimited) Then
                    Dim scriptTable As String = If(g_UsingPackedScripts, "lt_scripts", "scripts")

                    Dim query As String
                    If g_Permissions.User.UserClasses.Count > 1 Then
                        ' If IntegerListToCSV yields "3,7", each comma is replaced so the clause
                        ' becomes FIND_IN_SET('3',EditPermission) OR
                        ' FIND_IN_SET('7',EditPermission). A script whose EditPermission is empty
                        ' or '0,' also matches.
                        query = $"select ScriptID from {scriptTable} Where  (FIND_IN_SET('{SqlHelper.IntegerListToCSV(g_Permissions.User.UserClasses).Replace(",", "',EditPermission) OR FIND_IN_SET('")}',EditPermission) or EditPermission like '' or EditPermission like '0,') AND ScriptID={scriptId}"
                    Else
                        query = $"select ScriptID from {scriptTable} Where  (FIND_IN_SET('{SqlHelper.IntegerListToCSV(g_Permissions.User.UserClasses)}',EditPermission) or EditPermission like '' or EditPermission like '0,') AND ScriptID={scriptId}"
                    End If

                    Using con = EvvaLinConnectionFactory.CreateConnection(ConnectionSettings)
                        ' Access requires both that the query returns the requested id and that
                        ' the user holds the Scripts permission; failing either returns Nothing.
                        If Not (Convert.ToInt32(con.ExecuteScalarQuery(query)) = scriptId _
                                AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Scripts)) Then
                            ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                            Return Nothing
                        End If
                    End Using
                End If

                ' The title is resolved in this order: a new script, a node in the cached script
                ' tree, a cached script not yet placed in the tree, and finally a database lookup.
                scriptTitle = "Scripts"
                If scriptId = 0 Then
                    scriptTitle += "\New Script"
                ElseIf objCache.NodeExists(scriptId, clsCache.NodeType.Scripts) Then
                    scriptTitle = objCache.GetNode(scriptId, clsCache.NodeType.Scripts).FullPath
                ElseIf objCache.Scripts.ContainsKey(scriptId) Then 'for scripts that haven't been assigned yet
                    scriptTitle = $"Scripts\{objCache.Scripts(scriptId)} ({scriptId})"
                Else
                    ' Builds up to two folder levels above the script. In the MySQL literal '\\'
                    ' is one backslash, so script 12 "Cleanup" in folder "Maint" under "Ops"
                    ' yields "Ops\Maint\Cleanup (12)".
                    Dim query = "SELECT CONVERT(CONCAT(IFNULL(CONCAT(`FirstFolder`.`Name` ,'\\'),''),IFNULL(CONCAT(`SecondFolder`.`Name` ,'\\'),''),`Script`.`ScriptName`, ' (', `Script`.`ScriptId`, ')') USING utf8) AS `ScriptName` FROM `LT_scripts` Script LEFT JOIN `ScriptFolders` SecondFolder ON `SecondFolder`.`FolderId` = `Script`.`FolderId` LEFT JOIN `ScriptFolders` FirstFolder ON `FirstFolder`.`FolderId` = `SecondFolder`.`ParentId` WHERE `Script`.`ScriptId` = {0}"
                    Using con = EvvaLinConnectionFactory.CreateConnection(ConnectionSettings)
                        scriptTitle = con.ExecuteScalarQuery(String.Format(query, scriptId))
                    End Using
                    If String.IsNullOrEmpty(scriptTitle) Then
                        ' The exception is caught below and logged, so the caller receives Nothing
                        ' because frmScript is never assigned.
                        Throw New ArgumentException($"Unable to find script data for script id {scriptId} in folder id {folderId}.")
                    End If
                    scriptTitle = $"Scripts\{scriptTitle}"
                End If

                If g_OpenWindows.List.ContainsKey(scriptTitle) Then
                    frmScript = CType(g_OpenWindows.List.Item(scriptTitle), frmScripts)
                    BringFormToFront(frmScript)
                Else
                    frmScript = New frmScripts(scriptId, folderId)
                    g_OpenWindows.List.Add(scriptTitle, frmScript)
                    SetupWindow(frmScript, scriptTitle, False, True, False)
                    g_Audit.AuditAction(scriptTitle & "-" & frmScript.Text, Audit.auditEvent.Opened, scriptId, _db, "", "", "")
                End If

            Catch ex As Exception
                g_Logger.LogEvent($"OpenWindow - There was an error opening frmScripts for Script Id {scriptId}, FolderId {folderId}: {ex.Message}", EventLogEntryType.Error, 1, False)
            End Try

            Return frmScript
        End Function

    End Class

End Namespace
