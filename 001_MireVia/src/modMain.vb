Imports EvvaLin.Data.ControlChannel
Imports MireVia.Localization
Imports MireVia.EvvaLinConnection
Imports MireVia.SystemWrappers
Imports EvvaLinCommon
Imports Microsoft.Win32
Imports System.IO
Imports System.Threading
Imports EvvaLin.Interfaces
Imports System.Runtime.InteropServices
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports System.Windows.Forms

''' <summary>
''' Starts the client and runs one or more user sessions. Main installs exception handlers and calls
''' StartMe, which keeps one owning instance per session, takes login settings from the command line
''' and a login dialog, and opens five database connections on background threads. It then loads
''' config, permissions, cache and plugins, runs frmMain, and tears everything down in order when
''' frmMain closes. A later instance only forwards an evvalin: URL over local UDP through SendMail.
''' Machine setup is checked by DoElevatedFileCheck and applied by DoFileAndSystemConfig, on Vista
''' and later in an elevated copy relaunched with exactly two arguments.
''' </summary>
Module modMain
    Public IntDebug As Integer
    Public gDateOffset As Integer
    Public gTZOffset As Integer
    ''' <summary>
    ''' Colour palette filled during startup. Entries 0 to 3 are fixed, and 4 to 503 come from the
    ''' nested loops in StartMe. The array's 513 slots leave 504 to 512 unset.
    ''' </summary>
    Public C(512) As Color
    ''' <summary>
    ''' Major and minor parts of this assembly's own version, read when the module is first touched.
    ''' </summary>
    Friend MajVersion As Integer = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.Major
    Friend MinVersion As Integer = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.Minor
    Public ProgPath As String = "%programfiles%"
    Public RegPath As String = ""
    Public ScalingX As Double = 0
    Public ScalingY As Double = 0
    Friend DoingMultiComputerCommands As Boolean = False
    ''' <summary>
    ''' Starts as the current user's hive so that User and RegTech below can be read.
    ''' DoFileAndSystemConfig later reassigns this field to machine keys and closes them, so after
    ''' that it no longer refers to HKCU.
    ''' </summary>
    Friend BaseKey As RegistryKey = Registry.CurrentUser
    ''' <summary>
    ''' Opening SOFTWARE writable and calling CreateSubKey creates EvvaLin\Client on first access.
    ''' The dbUID value names the per-user subkey, or Default when it is absent.
    ''' </summary>
    Friend User As String = BaseKey.OpenSubKey("SOFTWARE", True).CreateSubKey("EvvaLin").CreateSubKey("Client").GetValue("dbUID", "Default").ToString
    ''' <summary>
    ''' Per-user settings key under Client, named by User and created if missing.
    ''' </summary>
    Friend RegTech As RegistryKey = BaseKey.OpenSubKey("SOFTWARE", True).CreateSubKey("EvvaLin").CreateSubKey("Client").CreateSubKey(User)
    Friend g_GlobalMIBDataTable As DataTable = Nothing
    Friend g_IsMIBTableLoading As Boolean = False
    Friend g_UsingPackedScripts As Boolean = False

    'Database vars
    Public objdbfrm As db
    ''' <summary>
    ''' Each of these five connections is assigned by its own ConnectBackChannel thread during
    ''' StartMe. StartMe waits for all five before loading commands and frmMain, and closes each one
    ''' at shutdown.
    ''' </summary>
    Public objdbtmr As db
    Public objdbCMD As db
    Public objdbTik As db
    Public objdbMain As db
    ''' <summary>
    ''' Assigned the login connection in StartMe rather than by a thread, and cleared at shutdown.
    ''' </summary>
    Public objdbfrmauto As db
    Public objdbConsole As db
    'Vars
    Public RecordsPerPage As Integer = 50
    ''' <summary>
    ''' Created in StartMe only by the instance that wins the mutex, using 41999 minus the session
    ''' number, the same number SendMail sends to. Closed after frmMain exits.
    ''' </summary>
    Public sSock As clsUDP
    Friend m_SaVedNode As TreeNode    'What node data was selected last
    Public WOW As Boolean         'Is this a 64 bit OS?
    Friend g_Logger As clsLogger
    Friend g_OpenWindows As clsWinControl
    Friend g_Permissions As PermissionsManager
    Friend g_Audit As clsAuditing
    Friend g_Timers As clsTimers
    Friend g_CommandSec As clsCommandSecurity
    Friend g_WindowOpener As ControlCenter.IOpenWindow
    Friend g_WindowService As IxbeDor.Services.WindowService.Interfaces.IWindowService
    Friend g_ScriptResultManager As MessagingService.ScriptResults.ScriptResultManager
    Friend g_NetworkProbeCommandMessageManager As MessagingService.NetworkProbeCommands.NetworkProbeCommandMessageManager
    Friend SQLDBWin As frmSqlDebug
    ''' <summary>
    ''' The SQL debug window under the name the Control Center's view model uses (SQLDBWin).
    ''' </summary>
    Friend Property sqlDebuggerWindow As frmSqlDebug
        Get
            Return SQLDBWin
        End Get
        Set(value As frmSqlDebug)
            SQLDBWin = value
        End Set
    End Property
#Region "Login Vars"
    ''' <summary>
    ''' Set from the login dialog's result. StartMe resets all three flags at its start.
    ''' </summary>
    Friend g_bLoggedIn As Boolean
    ''' <summary>
    ''' Main keeps calling StartMe while this is True after a session ends.
    ''' </summary>
    Friend g_bLogOut As Boolean
    Friend g_bExit As Boolean
    Friend g_bShiftToOpen As Boolean
    Friend g_bShowFastTalk As Boolean
    Friend g_ActiveUsers As Hashtable
    Friend g_SpellCheck As clsSpellCheck
#End Region

#Region "Version Vars"
    ''' <summary>
    ''' Filled from the server's Main configuration after login. GetRemoteAgentVersion picks one of
    ''' these three by the computer's platform.
    ''' </summary>
    Friend m_CurrentVersion As String
    Friend m_CurrentLinuxVersion As String
    Friend m_CurrentMacVersion As String
#End Region

#Region "Forms"
    Friend objFrmMain As frmMain
    Friend objFrmConsole As frmConsole
    Friend objFrmAlerts As frmAlerts
    Friend objFrmLoading As frmLoading
    Friend objFrmLTNewsFeed As frmLTNews
#End Region

#Region "Main Classes"
    Friend objCache As clsCache
    Friend objConfig As clsConfig
    Friend objPlugin As clsPlugin
#End Region

#Region "Global Variables"
    Friend g_SelectedComputers As ArrayList
    Friend WithEvents mnuOpenOutput As ContextMenu
#End Region

#Region "One Instance Variables"
    ''' <summary>
    ''' Name of the named mutex; StartMe sets it before creating m_Mutex.
    ''' </summary>
    Friend m_UniqueIdentifier As String
    ''' <summary>
    ''' Held for the whole session by the first instance and released after frmMain closes, on the
    ''' same thread that acquired it, as a Mutex requires.
    ''' </summary>
    Friend m_Mutex As Threading.Mutex
#End Region

    ''' <summary>
    ''' Last-chance handler for the app domain: it logs through g_Logger and ends the process with
    ''' exit code 0. If g_Logger is still Nothing, the Catch swallows the failure and
    ''' Environment.Exit is not reached here.
    ''' </summary>
    Public Sub UnhandledExceptionEventHandler(sender As Object, e As UnhandledExceptionEventArgs)
        Try
            ' Log the exception and exit
            Dim ex As Exception = CType(e.ExceptionObject, Exception)
            g_Logger.LogEventHandler("unhandled exception ", ex)
            Environment.Exit(0)
        Catch exc As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Receives exceptions from UI threads because Main sets CatchException mode. It only logs, so
    ''' the message loop keeps running after the failure.
    ''' </summary>
    Public Sub UnhandledThreadExceptionEventHandler(sender As Object, e As ThreadExceptionEventArgs)
        Try
            LogEvent("Observed unhandled exception: " & e.Exception.Source.ToString() & " " & e.Exception.TargetSite.Name & " " & e.Exception.Message & " " & e.Exception.Message)
        Catch exc As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets DoFile on any of several mismatches between this machine and the server configuration.
    ''' When DoFile is set, it writes the branded icon and runs DoFileAndSystemConfig, elevated on
    ''' Vista and later. ElnoLin is the value from the Config table, compared with the ELNOLIN
    ''' environment variable. Every path returns False, so the work is the side effect, not the
    ''' result.
    ''' </summary>
    Public Function DoElevatedFileCheck(ElnoLin As String, Objdb As db) As Boolean
        Try
            Dim DoFile As Boolean = False
            ' A True result from DependancyCheck also forces the repair run.
            If DependancyCheck(Objdb) Then
                DoFile = True
            End If
            ' When both icon copies exist, a difference in byte length marks the installed copy as
            ' stale. A missing Setup copy also triggers repair, while a missing shared copy
            ' alongside a present Setup copy does not.
            If File.Exists(Application.StartupPath & "\Setup\EvvaLinApp.ico") _
            AndAlso File.Exists(Environment.ExpandEnvironmentVariables("%ALLUSERSPROFILE%\Evvalin Client\EvvaLinApp.ico")) Then
                Dim srcFI As New FileInfo(Application.StartupPath & "\Setup\EvvaLinApp.ico")
                Dim desFI As New FileInfo(Environment.ExpandEnvironmentVariables("%ALLUSERSPROFILE%\Evvalin Client\EvvaLinApp.ico"))
                If srcFI.Length <> desFI.Length Then
                    DoFile = True
                End If
            ElseIf Not File.Exists(Application.StartupPath & "\Setup\EvvaLinApp.ico") Then
                DoFile = True
            End If
            Try
                ' A leftover VNC.Config is removed here. If it cannot be deleted, the repair run
                ' is requested so it can try again.
                If File.Exists(Environment.ExpandEnvironmentVariables("%ALLUSERSPROFILE%\Evvalin Client\VNC.Config")) Then
                    File.Delete(Environment.ExpandEnvironmentVariables("%ALLUSERSPROFILE%\Evvalin Client\VNC.Config"))
                End If
            Catch ex As Exception
                DoFile = True
            End Try

            ' A False result from writing the start event triggers repair. DoFileAndSystemConfig
            ' begins by calling CreateSources on the logger.
            If Not g_Logger.LogEventEntry("EvvaLin Started by " & objConfig.Username, EventLogEntryType.Information, 2, False) Then
                DoFile = True
            End If
            ' Direct database servers only. A server name starting with http skips both the
            ' ELNOLIN and the ODBC checks.
            If objConfig.ServerName.ToLower.StartsWith("http") = False Then
                ' ExpandEnvironmentVariables leaves %ELNOLIN% unchanged when the variable is
                ' undefined, so an unset variable does not equal a real path and repair runs.
                If Not Environment.ExpandEnvironmentVariables("%ELNOLIN%") = ElnoLin Then
                    DoFile = True
                End If

                Dim reader As RegistryKey
                Dim driver As RegistryKey
                Dim MySqlODBC As Tuple(Of Version, String)

                Try
                    reader = Registry.LocalMachine.OpenSubKey("SOFTWARE\MySQL AB\")
                    driver = Registry.LocalMachine.OpenSubKey("SOFTWARE\ODBC\ODBCINST.INI\")
                    ' Finds the newest qualifying MySQL ODBC driver of version 3.51 or later. Both
                    ' registry keys are disposed inside the helpers.
                    MySqlODBC = GetLatestMySqlOdbcDriver(reader, driver, New Version("3.51"))
                    Dim CurrentRegistry As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE" & RegPath & "\ODBC\ODBC.INI\evvalin", False)
                    ' Repair is needed when no usable driver is found, when the evvalin DSN is
                    ' absent, or when its SERVER differs from LT_REPORTSERVER (which falls back to
                    ' the server name).
                    If MySqlODBC.Item1 IsNot Nothing AndAlso Not String.IsNullOrEmpty(MySqlODBC.Item2) AndAlso CurrentRegistry IsNot Nothing Then
                        If CurrentRegistry.GetValue("SERVER", "").ToString <> objConfig.Prop("LT_REPORTSERVER", objConfig.ServerName).ToString Then DoFile = True
                    Else
                        DoFile = True
                    End If
                Catch ex As Exception
                    ' Any registry failure counts as needing repair. This includes a missing MySQL
                    ' AB key, which reaches the helper as Nothing and throws there.
                    DoFile = True
                End Try
            End If
            ' Cache starts False and only an Allow rule raises it, so a file whose rules never
            ' cover the mask also triggers repair.
            Dim Cache As Boolean = False
            ' The cache permission check is skipped once repair is already due. Its own failures,
            ' such as a missing CurrentCacheDates.xml, are swallowed and leave DoFile unchanged.
            If Not DoFile Then
                Try
                    ' Cache folder per server and user. Scheme prefixes, slashes and colons are
                    ' stripped from the server name, so a name made of the http scheme, host srv,
                    ' port 80 and a trailing slash becomes srv80.
                    Dim path As String = objConfig.CachePath & "\EvvaLin Client\Cache\" & objConfig.ServerName.ToLower.Replace("https://", "").Replace("http://", "").Replace("/", "").Replace(":", "") & "\" & g_Permissions.User.UserID & "\"
                    path = Environment.ExpandEnvironmentVariables(path)
                    Dim acl As FileSecurity = File.GetAccessControl(path & "\CurrentCacheDates.xml")
                    If acl IsNot Nothing Then
                        Dim Rules As AuthorizationRuleCollection = acl.GetAccessRules(True, True, GetType(SecurityIdentifier))
                        If Rules IsNot Nothing Then
                            ' Only rules that grant every bit of the mask 278 count. Rules are
                            ' walked in the order GetAccessRules returns them and the last match
                            ' wins, so a later Deny cancels an earlier Allow.
                            For Each Rule As FileSystemAccessRule In Rules
                                If (Rule.FileSystemRights And 278) = 278 Then
                                    If Rule.AccessControlType = AccessControlType.Allow Then Cache = True
                                    If Rule.AccessControlType = AccessControlType.Deny Then Cache = False
                                End If
                            Next
                            If Not Cache Then
                                DoFile = True
                            End If
                        Else
                            DoFile = True
                        End If
                    Else
                        DoFile = True
                    End If
                Catch ex As Exception

                End Try
            End If
            If DoFile Then
                Try
                    ' The branded icon goes to the shared profile folder first;
                    ' DoFileAndSystemConfig then moves it into the Setup folder.
                    If objConfig.Branding.ContainsKey(BrandingKeys.Icon) Then
                        Dim tIcon As Icon = objConfig.Branding(BrandingKeys.Icon)
                        Using inFile As FileStream = New FileStream(Environment.ExpandEnvironmentVariables("%ALLUSERSPROFILE%\Evvalin Client\EvvaLinApp.ico"), FileMode.Create)
                            tIcon.Save(inFile)
                            inFile.Close()
                        End Using
                    End If
                Catch ex As Exception

                End Try
                ' On Vista and later the program relaunches itself with the runas verb and exactly
                ' two quoted arguments: ElnoLin without a trailing backslash, and the report
                ' server. StartMe recognises that pair and only runs DoFileAndSystemConfig. This
                ' process blocks until the copy exits, and a refused prompt is swallowed.
                If ISVista() Then
                    Dim dc As New Process
                    Dim FI As New ProcessStartInfo()
                    FI.LoadUserProfile = False
                    FI.Verb = "runas"
                    FI.WorkingDirectory = Application.StartupPath
                    FI.FileName = Application.ExecutablePath
                    FI.Arguments = """" & ElnoLin.TrimEnd("\"c) & """ """ & objConfig.Prop("LT_REPORTSERVER", objConfig.ServerName).ToString & """"
                    FI.UseShellExecute = True
                    FI.WindowStyle = ProcessWindowStyle.Hidden
                    dc.StartInfo = FI
                    Try
                        dc.Start()
                        dc.WaitForExit()
                    Catch
                    End Try
                    dc = Nothing
                Else
                    ' Before Vista there is no relaunch; the configuration runs in this process.
                    DoFileAndSystemConfig(ElnoLin, objConfig.Prop("LT_REPORTSERVER", objConfig.ServerName).ToString)
                End If
                Return False
            End If
        Catch ex As Exception
            LogEvent("Evelated File Check Error: " & ex.Message)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Collects the Version value of each subkey starting with MySQL Connector/ODBC
    ''' (case-insensitive) that parses and lies within the optional bounds, inclusive at both ends.
    ''' With minVersion 3.51, entries 5.1.5 and 3.51.30 are kept and 3.0 is dropped. Unparsable or
    ''' empty values are logged and skipped. The Using block disposes myKey, so callers must not
    ''' reuse the key they pass.
    ''' </summary>
    Private Function checkRegistryKeyForMySqlOdbcVersions(myKey As RegistryKey, Optional minVersion As Version = Nothing, Optional maxVersion As Version = Nothing) As List(Of Version)
        Dim checkedversions As New List(Of Version)

        Using myKey
            Dim strVersion As String
            Dim verVersion As Version
            For Each subKey As String In myKey.GetSubKeyNames()
                If subKey.ToUpperInvariant().StartsWith("MySQL Connector/ODBC".ToUpperInvariant()) Then
                    Using Upg As RegistryKey = myKey.OpenSubKey(subKey)
                        strVersion = Upg.GetValue("Version", String.Empty).ToString()
                        If String.IsNullOrEmpty(strVersion) Then
                            LogEvent("No Mysql ODBC Version found in the registry.")
                            Continue For
                        End If
                        Try
                            verVersion = New Version(strVersion)
                            'Version should look like this 5.1.5
                            If minVersion IsNot Nothing AndAlso verVersion < minVersion Then
                                Continue For
                            End If

                            If maxVersion IsNot Nothing AndAlso verVersion > maxVersion Then
                                Continue For
                            End If

                            checkedversions.Add(verVersion)
                            Continue For
                        Catch ex As Exception
                            LogEvent("Unable to parse Mysql ODBC Version : " & ex.Message)
                        End Try
                    End Using
                End If
            Next
        End Using

        Return checkedversions
    End Function

    ''' <summary>
    ''' Picks a driver from ODBCINST.INI subkeys named MySQL ODBC x.y, accepting only those whose
    ''' major and minor match a version found by checkRegistryKeyForMySqlOdbcVersions. The first
    ''' accepted key becomes the result. A later key replaces it only when its version is higher and
    ''' it is either below 5.2 or has ANSI in its name. Returns (Nothing, empty string) when nothing
    ''' qualifies.
    ''' </summary>
    Private Function GetLatestMySqlOdbcDriver(versionKey As RegistryKey, driverKey As RegistryKey, Optional minVersion As Version = Nothing, Optional maxVersion As Version = Nothing) As Tuple(Of Version, String)

        Dim latestDriver As Tuple(Of Version, String) = New Tuple(Of Version, String)(Nothing, String.Empty)
        'get the latest & allowed version from the local
        Dim availableMySqlOdbcVersions As List(Of Version) = checkRegistryKeyForMySqlOdbcVersions(versionKey, minVersion, maxVersion)

        If availableMySqlOdbcVersions.Count = 0 Then
            driverKey.Dispose()
            Return latestDriver
        End If
        Dim ansiCutOff As New Version("5.2")


        Using driverKey
            Dim driverVersion As Version
            Dim setCurrentVersion As Boolean
            Dim driverPath As String
            For Each subKey As String In driverKey.GetSubKeyNames()
                If subKey.ToUpperInvariant().StartsWith("MySQL ODBC ".ToUpperInvariant()) Then
                    Try
                        Using Upg As RegistryKey = driverKey.OpenSubKey(subKey)
                            ' The third space-separated word is the version, so MySQL ODBC 5.3
                            ' ANSI Driver gives 5.3. A name without a parsable third word throws,
                            ' and the Catch logs it and moves on.
                            driverVersion = New Version(subKey.Split(" "c)(2))
                            driverPath = Upg.GetValue("Driver", String.Empty).ToString()
                            If String.IsNullOrEmpty(driverPath) Then
                                LogEvent("No Driver Found in the registry for " & subKey)
                                Continue For
                            End If
                            setCurrentVersion = availableMySqlOdbcVersions.Any(Function(x) x.Major = driverVersion.Major AndAlso x.Minor = driverVersion.Minor)

                            ' Worked cases: with connectors 5.1 and 5.3 installed, a 5.1 key seen
                            ' first is replaced by a later 5.3 ANSI key, because 5.3 is higher and
                            ' the name contains ANSI. With only 5.3 installed, a 5.3 Unicode key
                            ' seen first stays, because the later 5.3 ANSI key is equal, not
                            ' higher.
                            If latestDriver.Item1 IsNot Nothing AndAlso
                               setCurrentVersion AndAlso
                               latestDriver.Item1 < driverVersion AndAlso
                               (driverVersion < ansiCutOff OrElse (driverVersion >= ansiCutOff AndAlso subKey.ToUpperInvariant.Contains("ANSI"))) Then
                                latestDriver = New Tuple(Of Version, String)(driverVersion, driverPath)
                            Else
                                If latestDriver.Item1 Is Nothing AndAlso setCurrentVersion Then
                                    latestDriver = New Tuple(Of Version, String)(driverVersion, driverPath)
                                End If
                            End If
                            LogEvent(driverPath)
                            'Version should look like this 5.x.x
                            Continue For
                        End Using
                    Catch ex As Exception
                        LogEvent("Unable to parse Mysql ODBC Driver: " & ex.Message)
                        Continue For
                    End Try
                End If
            Next
        End Using
        Return latestDriver
    End Function

    ''' <summary>
    ''' Creates or updates the evvalin system DSN under the plain SOFTWARE path, without RegPath,
    ''' during normal startup. Nothing is written when no qualifying driver exists. An existing DSN
    ''' only has SERVER updated, while a new one gets every value plus an entry under ODBC Data
    ''' Sources.
    ''' </summary>
    Private Sub SetMySQLOdbc()
        Try
            Dim reader As RegistryKey = Nothing
            Dim driver As RegistryKey = Nothing
            Dim MySqlODBC As Tuple(Of Version, String)
            reader = Registry.LocalMachine.OpenSubKey("SOFTWARE\MySQL AB\")
            driver = Registry.LocalMachine.OpenSubKey("SOFTWARE\ODBC\ODBCINST.INI\")
            MySqlODBC = GetLatestMySqlOdbcDriver(reader, driver, New Version("3.51"))

            Dim Writer As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\ODBC\ODBC.INI\evvalin", True)
            If MySqlODBC.Item1 Is Nothing OrElse
                    String.IsNullOrEmpty(MySqlODBC.Item2) Then
                Return
            End If

            If Writer Is Nothing Then
                Writer = Registry.LocalMachine.CreateSubKey("SOFTWARE\ODBC\ODBC.INI\evvalin", RegistryKeyPermissionCheck.ReadWriteSubTree)
                Writer.SetValue("DATABASE", "evvalin")
                Writer.SetValue("DESCRIPTION", "EvvaLin MSP")
                Writer.SetValue("Driver", String.Format("{0}", MySqlODBC.Item2))
                Writer.SetValue("UID", "Admin")
                Writer.SetValue("PWD", "Admin")
                Writer.SetValue("SERVER", objConfig.Prop("LT_REPORTSERVER", objConfig.ServerName).ToString)
                Writer.Close()

                Writer = Registry.LocalMachine.CreateSubKey("SOFTWARE\ODBC\ODBC.INI\ODBC Data Sources")
                ' Drivers from 5.2 on are named with ANSI: 5.3 gives MySQL ODBC 5.3 ANSI Driver,
                ' and 5.1 gives MySQL ODBC 5.1 Driver.
                Dim parsedAnsi As String = If(MySqlODBC.Item1 >= New Version("5.2"), "ANSI ", String.Empty)
                Writer.SetValue("evvalin", String.Format("MySQL ODBC {0}.{1} {2}Driver", MySqlODBC.Item1.Major, MySqlODBC.Item1.Minor, parsedAnsi))
                Writer.Close()
                objFrmLoading.SetStatus("Created", 1)
            Else
                If Writer IsNot Nothing Then
                    Try
                        Writer.SetValue("SERVER", objConfig.Prop("LT_REPORTSERVER", objConfig.ServerName).ToString)
                        Writer.Close()

                    Catch ex As Exception
                        LogEvent("Exception in SetMySQLOdbc: " & ex.Message)
                    End Try
                End If
            End If
        Catch ex As Exception
            LogEvent("Exception in SetMySQLOdbc: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Performs the machine-wide setup that DoElevatedFileCheck requests; on Vista and later it
    ''' runs in the elevated copy started with two arguments. Each step has its own Try, so one
    ''' failure does not stop the rest. ElnoLin goes into the machine environment and ServerName
    ''' into the DSN.
    ''' </summary>
    Public Sub DoFileAndSystemConfig(ElnoLin As String, ServerName As String)
        Try
            Try
                ' Logger sources are created before the empty-ElnoLin exit below, so they are
                ' created even when nothing else runs.
                g_Logger.CreateSources("")
            Catch
            End Try

            ProcessDeps()
            ' An empty or missing ElnoLin ends the method after the dependency step, skipping
            ' every later step.
            If ElnoLin Is Nothing OrElse ElnoLin = "" Then Exit Sub
            Try
                ' Moves the icon from the shared profile folder into Setup, replacing any older
                ' copy. File.Move cannot overwrite an existing file, which is why the delete comes
                ' first.
                If File.Exists(Environment.ExpandEnvironmentVariables("%ALLUSERSPROFILE%\Evvalin Client\EvvaLinApp.ico")) Then
                    If Not Directory.Exists(Application.StartupPath & "\Setup\") Then
                        Directory.CreateDirectory(Application.StartupPath & "\Setup\")
                    End If
                    If File.Exists(Environment.ExpandEnvironmentVariables("" & Application.StartupPath & "\Setup\EvvaLinApp.ico")) Then
                        File.Delete(Environment.ExpandEnvironmentVariables("" & Application.StartupPath & "\Setup\EvvaLinApp.ico"))
                    End If
                    File.Move(Environment.ExpandEnvironmentVariables("%ALLUSERSPROFILE%\Evvalin Client\EvvaLinApp.ico"), Environment.ExpandEnvironmentVariables("" & Application.StartupPath & "\Setup\EvvaLinApp.ico"))
                End If
            Catch ex As Exception

            End Try
            Try
                If File.Exists(Application.StartupPath & "\Setup\EvvaLinApp.ico") AndAlso File.Exists(Environment.ExpandEnvironmentVariables("%ALLUSERSPROFILE%\Evvalin Client\EvvaLinApp.ico")) Then
                    File.Copy(Environment.ExpandEnvironmentVariables("%ALLUSERSPROFILE%\Evvalin Client\EvvaLinApp.ico"), Application.StartupPath & "\Setup\EvvaLinApp.ico", True)
                End If
            Catch
            End Try
            Try

                If File.Exists(Environment.ExpandEnvironmentVariables("%ALLUSERSPROFILE%\Evvalin Client\VNC.Config")) Then
                    File.Delete(Environment.ExpandEnvironmentVariables("%ALLUSERSPROFILE%\Evvalin Client\VNC.Config"))
                End If
            Catch ex As Exception

            End Try

            Try
                If Not Environment.ExpandEnvironmentVariables("%ELNOLIN%") = ElnoLin Then
                    ' Writes ELNOLIN to the machine environment only when the stored value
                    ' differs. It then broadcasts WM_SETTINGCHANGE with the Environment string so
                    ' running programs reload it, waiting at most 5000 ms. The module field
                    ' BaseKey is reused here and left closed.
                    BaseKey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Control\Session Manager\Environment", True)
                    ' -9999 is the default for an absent value, so a missing variable counts as
                    ' different and gets written.
                    If Not BaseKey.GetValue("ELNOLIN", "-9999").ToString = ElnoLin Then
                        BaseKey.SetValue("ELNOLIN", ElnoLin)
                        Dim MsgReturn As Integer = 0
                        Dim Msg As Integer = 0
                        Dim wParam As Integer = 0
                        Dim lParam As String = "Environment"
                        Const HWND_BROADCAST As Integer = &HFFFF
                        Const WM_SETTINGCHANGE As Integer = &H1A

                        LibWrap.SendMessageTimeoutS(HWND_BROADCAST, WM_SETTINGCHANGE, wParam, lParam, 0, 5000, Msg)
                    End If
                    BaseKey.Close()
                End If

            Catch ex As Exception
            End Try
            Try
                ' Sets the IPv4 loopback MTU to 1500 persistently, on both the interface and its
                ' subinterface, through hidden cmd /c netsh calls.
                RunProcessHide(Environment.ExpandEnvironmentVariables("%windir%\System32\CMD.exe"), "/c netsh interface ipv4 set interface ""Loopback Pseudo-Interface 1"" mtu=1500 store=persistent")
                RunProcessHide(Environment.ExpandEnvironmentVariables("%windir%\System32\CMD.exe"), "/c netsh interface ipv4 set subinterface ""Loopback Pseudo-Interface 1"" mtu=1500 store=persistent")
            Catch ex As Exception
            End Try
            Try
                ' Registers VViewer.dll from the Program Files client folder silently with
                ' regsvr32, and waits for it to finish.
                Dim regs As Process = System.Diagnostics.Process.Start(Environment.ExpandEnvironmentVariables("%Windir%\System32\regsvr32.exe"), "/s """ & Environment.ExpandEnvironmentVariables("%programfiles%\Evvalin client\VViewer.dll") & """")
                If Not regs.HasExited Then
                    regs.WaitForExit()
                End If
            Catch ex As Exception
            End Try

            Try
                ' Registers the evvalin: URL protocol. Opening such a link starts this executable
                ' with the URL as args(0), which StartMe either forwards to the running instance
                ' through SendMail or handles itself after login.
                BaseKey = Registry.ClassesRoot.CreateSubKey("EvvaLin")
                BaseKey.SetValue("", "URL:EvvaLin MSP Protocol")
                BaseKey.SetValue("URL Protocol", "")
                BaseKey.Close()
                BaseKey = Registry.ClassesRoot.CreateSubKey("EvvaLin").CreateSubKey("DefaultIcon")
                BaseKey.SetValue("", Application.ExecutablePath)
                BaseKey.Close()
                BaseKey = Registry.ClassesRoot.CreateSubKey("EvvaLin").CreateSubKey("Shell").CreateSubKey("Open").CreateSubKey("Command")
                BaseKey.SetValue("", Application.ExecutablePath & " %1")
                BaseKey.Close()

                ' App Paths lets the shell find MireVia.exe by name. The Applications key points
                ' the taskbar group icon at the icon moved into Setup above.
                BaseKey = Registry.LocalMachine.CreateSubKey("Software" & RegPath & "\Microsoft\Windows\CurrentVersion\App Paths\MireVia.exe")
                BaseKey.SetValue("", Application.ExecutablePath)
                BaseKey.SetValue("Path", Path.GetDirectoryName(Application.ExecutablePath))
                BaseKey.Close()
                BaseKey = Registry.LocalMachine.CreateSubKey("Software" & RegPath & "\Classes\Applications\mirevia.exe")
                BaseKey.SetValue("TaskbarGroupIcon", Application.StartupPath & "\Setup\EvvaLinApp.ico")
                BaseKey.Close()
            Catch ex As Exception
            End Try
            Try
                ' Stores the browser emulation value 10000 as a DWORD for this program and
                ' LTBrowser.exe under the machine FeatureControl key.
                BaseKey = Registry.LocalMachine.CreateSubKey("Software\Microsoft\Internet Explorer\MAIN\FeatureControl\FEATURE_BROWSER_EMULATION\")
                BaseKey.SetValue("MireVia.exe", 10000, RegistryValueKind.DWord)
                BaseKey.SetValue("LTBrowser.exe", 10000, RegistryValueKind.DWord)
                BaseKey.Close()
            Catch ex As Exception
            End Try
            ' DSN setup runs only for direct database servers; http servers skip it, matching the
            ' check in DoElevatedFileCheck.
            If Not ServerName.ToLower.StartsWith("http") Then
                Try
                    ' Since windows 7 x64, when u add a system DSN, it puts it in the 32bit registry
                    ' This code is mostly for 32bit XP registries
                    Dim reader As RegistryKey = Nothing
                    Dim driver As RegistryKey = Nothing
                    Dim MySqlODBC As Tuple(Of Version, String)
                    reader = Registry.LocalMachine.OpenSubKey("SOFTWARE\MySQL AB\")
                    driver = Registry.LocalMachine.OpenSubKey("SOFTWARE\ODBC\ODBCINST.INI\")
                    MySqlODBC = GetLatestMySqlOdbcDriver(reader, driver, New Version("3.51"))

                    ' Three outcomes. If a driver is found and no DSN exists, the DSN is created
                    ' with every value. If the DSN exists and the driver path is known, SERVER and
                    ' Driver are updated only when SERVER differs. Otherwise nothing changes.
                    Dim Writer As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE" & RegPath & "\ODBC\ODBC.INI\evvalin", True)
                    If Not MySqlODBC.Item1 Is Nothing AndAlso _
                       Not String.IsNullOrEmpty(MySqlODBC.Item2) AndAlso Writer Is Nothing Then
                        Writer = Registry.LocalMachine.CreateSubKey("SOFTWARE" & RegPath & "\ODBC\ODBC.INI\evvalin", RegistryKeyPermissionCheck.ReadWriteSubTree)
                        If Writer IsNot Nothing Then
                            Writer.SetValue("DATABASE", "evvalin")
                            Writer.SetValue("DESCRIPTION", "EvvaLin MSP")
                            Writer.SetValue("Driver", MySqlODBC.Item2)
                            Writer.SetValue("UID", "Admin")
                            Writer.SetValue("PWD", "Admin")
                            Writer.SetValue("SERVER", ServerName)
                            Writer.Close()

                            Writer = Registry.LocalMachine.CreateSubKey("SOFTWARE" & RegPath & "\ODBC\ODBC.INI\ODBC Data Sources")
                            Dim parsedAnsi As String = If(MySqlODBC.Item1 >= New Version("5.2"), "ANSI ", String.Empty)
                            Writer.SetValue("evvalin", String.Format("MySQL ODBC {0}.{1} {2}Driver", MySqlODBC.Item1.Major, MySqlODBC.Item1.Minor, parsedAnsi))
                            Writer.Close()
                            objFrmLoading.SetStatus("Created", 1)
                        End If
                    ElseIf Writer IsNot Nothing AndAlso Not String.IsNullOrEmpty(MySqlODBC.Item2) Then
                        If Not Writer.GetValue("SERVER", "").ToString = ServerName Then
                            Try
                                Writer.SetValue("SERVER", ServerName)
                                Writer.SetValue("Driver", MySqlODBC.Item2)
                                Writer.Close()
                            Catch
                            End Try
                        End If
                    End If
                Catch ex As Exception
                    LogEvent("DSN Config Error: " & ex.Message)
                End Try
            End If

            Try
                Dim regs As Process = System.Diagnostics.Process.Start(Environment.ExpandEnvironmentVariables("%Windir%\System32\CACLS.exe"), Environment.ExpandEnvironmentVariables("%windir%\Temp /E /G Everyone:F"))
                If Not regs.HasExited Then
                    regs.WaitForExit()
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            LogEvent("Updating Files Error" & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Entry point, running single-threaded apartment as Windows Forms and the WPF login window
    ''' require. Handlers are attached and the exception mode set before any window exists, because
    ''' SetUnhandledExceptionMode throws once a window has been created. Only the first StartMe
    ''' receives the real command line.
    ''' </summary>
    <STAThread>
    Public Sub Main(args() As String)
        AddHandler Application.ThreadException, AddressOf UnhandledThreadExceptionEventHandler
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf UnhandledExceptionEventHandler

        modEmbeddedDLLs.IntiEmbeddedDllHandler()

        StartMe(args)
        ' File > Log off (g_bLogOut) shows the sign-in again, without the command line's auto login.
        Do While g_bLogOut
            ' StartMe resets g_bLogOut to False at its start, so this repeats only when something
            ' sets it again during that session. Each later pass starts with no arguments, so
            ' auto-login and forwarded URLs apply only once.
            StartMe(New String() {})
        Loop
    End Sub
    ''' <summary>
    ''' Certificate policy that StartMe installs through ServicePointManager. It accepts a server
    ''' certificate only when the reported problem code is zero.
    ''' </summary>
    Friend Class MyPolicy
        Implements System.Net.ICertificatePolicy

        Public Sub New()
        End Sub

        Public Function CheckValidationResult(srvPoint As System.Net.ServicePoint, cert As System.Security.Cryptography.X509Certificates.X509Certificate, request As System.Net.WebRequest, Problem As Integer) As Boolean Implements System.Net.ICertificatePolicy.CheckValidationResult
            Return Problem = 0
        End Function

    End Class
    ''' <summary>
    ''' Runs one full session: network defaults, login, startup loading, frmMain, then ordered
    ''' shutdown. Most steps sit in their own Try and log and continue on failure. Failures in
    ''' unprotected parts fall to the outer Catch, which logs and exits. When started elevated with
    ''' two arguments on Vista or later, it only runs DoFileAndSystemConfig and returns.
    ''' </summary>
    Public Sub StartMe(args() As String)

        Try

            System.Net.ServicePointManager.CertificatePolicy = New MyPolicy()
            ' The protocol flags are combined with Or, so any of them can be negotiated. The limit
            ' of 50 concurrent connections applies per host, and Nagle is turned off so small
            ' requests are sent without delay.
            System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Ssl3 Or Net.SecurityProtocolType.Tls Or Net.SecurityProtocolType.Tls11 Or Net.SecurityProtocolType.Tls12
            System.Net.ServicePointManager.DefaultConnectionLimit = 50
            System.Net.ServicePointManager.UseNagleAlgorithm = False
            System.Windows.Forms.Application.EnableVisualStyles()
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)
            ' g_Logger must exist before anything below logs, and before the handlers registered
            ' in Main can log.
            g_Logger = New clsLogger("Control Center")
            'Make sure our mutex name is set
            m_UniqueIdentifier = "MireVia"

            Try
                ' Ensures our MySql assembly is loaded correctly.
                MySqlDataLoader.Load(True)
            Catch ex As Exception
                g_Logger.LogEvent("Control Center unable to load MySql Data DLL: " & ex.ToString, EventLogEntryType.Information, 1, False)
            End Try

            Try
                ' Ensures our version specific temp files are cleaned up.
                TempFileHandler.CleanAll()
            Catch ex As Exception
                g_Logger.LogEvent("Failed to cleanup temporary files: " & ex.ToString, EventLogEntryType.Information, 1, False)
            End Try

            Try
                ' This matches the argument pair from DoElevatedFileCheck's relaunch: ElnoLin and
                ' the report server. A login command line has at least seven arguments, so it does
                ' not match.
                If ISVista() AndAlso args.Length = 2 Then
                    DoFileAndSystemConfig(args(0), args(1))
                    Return
                End If
            Catch
            End Try
            LogEvent("Control Center Started")
            'Check to see how many consoles are running
            Dim Terminal As String = System.Environment.GetEnvironmentVariable("SESSIONNAME")
            If Terminal Is Nothing Then Terminal = "Console"
            Dim TerminalNumber As Integer = 0
            If Terminal <> "Console" Then
                Dim parts() As String = Terminal.Split(CChar("#"))
                If IsNumeric(parts(1)) Then TerminalNumber = CInt(parts(1))
            End If
            Try
                ' The named mutex is created unowned, and WaitOne with a 1 ms wait claims it. Only
                ' the first instance in the session gets it and creates sSock. A later instance
                ' with an evvalin: argument forwards it and exits; any other later instance
                ' carries on starting.
                m_Mutex = New Threading.Mutex(False, m_UniqueIdentifier)
                If m_Mutex.WaitOne(1, True) Then
                    Try
                        sSock = New clsUDP(41999 - TerminalNumber)
                    Catch
                    End Try
                Else 'exit out
                    If args.Length > 0 Then
                        Try
                            If args(0).StartsWith("evvalin:") Then
                                SendMail(args(0), TerminalNumber)
                                Exit Sub
                            End If
                        Catch
                        End Try
                    End If
                End If
            Catch ex As Exception
                ' If creating or waiting on the mutex throws, an evvalin: argument is still
                ' forwarded. With an empty args array the index throws and is swallowed.
                Try
                    If args(0).StartsWith("evvalin:") Then
                        SendMail(args(0), TerminalNumber)
                        Exit Sub
                    End If
                Catch
                End Try
            End Try

            ' Per-session state is reset here so each pass of Main's logout loop starts fresh.
            g_bLogOut = False
            g_bLoggedIn = False
            g_bExit = False  'clear the Exit variable
            objConfig = New clsConfig
            objCache = New clsCache
            g_ActiveUsers = New Hashtable
            g_OpenWindows = New clsWinControl
            g_SelectedComputers = New ArrayList()

            ' Positions: 1 user, 2 password, 3 server (trailing slashes trimmed), 4 port, 5
            ' database, 6 slow link, all required. Position 7 is not read. Then 8 auto login, 9
            ' cache path, 10 save local data, and 11 an evvalin URL moved into args(0) so the
            ' check before frmMain forwards it. Missing required positions throw into the outer
            ' Catch and end startup.
            If args.Length > 0 AndAlso args(0).ToLower() = "login" Then
                objConfig.Username = args(1).Trim
                objConfig.Password = args(2).Trim
                objConfig.ServerName = args(3).Trim("/"c)
                objConfig.Port = CInt(args(4))
                objConfig.Database = args(5).Trim
                objConfig.SlowLink = CBool(args(6))

                ' The Length > 3 test passes only words such as True or False to CBool, so short
                ' values like 1 are ignored.
                If args.Length > 8 AndAlso args(8).Length > 3 AndAlso CBool(args(8)) Then
                    g_bLoggedIn = True
                End If

                If args.Length > 9 AndAlso System.IO.Directory.Exists(Environment.ExpandEnvironmentVariables(args(9))) Then
                    ' CachePath is replaced only when the expanded folder already exists.
                    objConfig.CachePath = Environment.ExpandEnvironmentVariables(args(9))
                End If

                ' Position 10 set to False stops saving local data, with the same length guard as
                ' position 8.
                If args.Length > 10 AndAlso args(10).Length > 3 AndAlso Not CBool(args(10)) Then
                    objConfig.SaveLocalData = False
                End If
                If args.Length > 11 Then
                    args(0) = args(11)
                End If
            ElseIf args.Length > 0 AndAlso args(0).ToLower() = "help" Then
                MsgBox("MireVia.exe login [Username] [Password] [ServerName] [Port] [Database] [True|False - Slowlink] [True|False - SSL] {True|False - Auto Login} {CachePath - Path to store cache files} {True|False - save registry data} {EvvaLinURL}" & vbCrLf & "All {} switches are Optional.")
                Exit Sub
            End If
            Try
                ' Reads the desktop's logical DPI and stores it relative to 96, so 120 DPI gives a
                ' factor of 1.25. Both factors stay 0 if this fails.
                Const LOGPIXELSX As Integer = 88
                Const LOGPIXELSY As Integer = 90
                Dim hDesktop As IntPtr = LibWrap.GetDesktopWindow()
                If hDesktop <> IntPtr.Zero Then
                    Dim hDesktopDC As IntPtr = LibWrap.GetWindowDC(hDesktop)

                    'our display settings
                    Dim w As Double = LibWrap.GetDeviceCaps(hDesktopDC, LOGPIXELSX)
                    Dim h As Double = LibWrap.GetDeviceCaps(hDesktopDC, LOGPIXELSY)
                    LibWrap.ReleaseDC(hDesktop, hDesktopDC)
                    ScalingX = (w / 96)
                    ScalingY = (h / 96)
                End If
            Catch ex As Exception
            End Try

            EvvaLin.Interfaces.Localization.FormLocalizer.LocalizationService = MireVia.Localization.LocalizationService.Instance

            ' Only one WPF Application may exist per AppDomain, so it is created once and reused
            ' on later logout passes. OnExplicitShutdown keeps it alive when the login window
            ' closes.
            If System.Windows.Application.Current Is Nothing Then
                Dim wpfApplication As New System.Windows.Application
                wpfApplication.ShutdownMode = System.Windows.ShutdownMode.OnExplicitShutdown
            End If

            ' A True dialog result copies the view model's values into objConfig. Any other
            ' result, including Nothing, leaves g_bLoggedIn False and g_bExit True.
            Dim loginVm As New LoginViewModel(New RegistryWrap(), New EvvaLinConnectionFactory())
            Dim loginWindow As New LoginWindow(loginVm)
            Dim loginResult As Boolean? = loginWindow.ShowDialog()

            If loginResult.GetValueOrDefault() Then
                objConfig.ServerName = loginVm.Server.Trim("/"c)

                objConfig.Username = loginVm.Username
                objConfig.Password = loginVm.Password
                objConfig.Database = loginVm.Database
                objConfig.SavePassword = loginVm.RememberPassword
                objConfig.SlowLink = loginVm.UseSlowLink
                objConfig.DefaultCultureCode = loginVm.LanguagePack.Name
            End If
            g_bLoggedIn = loginResult.GetValueOrDefault()
            g_bExit = Not loginResult.GetValueOrDefault()

            Try
                If g_bLoggedIn = True Then
                    objConfig.SetServer()
                    MireVia.Localization.LocalizationService.Instance.ClearCache()

                    ' Four random bytes become a number from 10000 to 89998. For example, 100000
                    ' Mod 79999 is 20001, plus 10000 gives 30001. The same suffix is appended to
                    ' the user name and the password before each is encrypted.
                    Dim randomBytes(3) As Byte
                    Using rng As New System.Security.Cryptography.RNGCryptoServiceProvider()
                        rng.GetBytes(randomBytes)
                    End Using
                    Dim Rand As String = (BitConverter.ToUInt32(randomBytes, 0) Mod 79999UI + 10000UI).ToString
                    Dim s As New EvvaLinSecurity("ENCRYPTION_KEY_PLACEHOLDER")
                    objConfig.WebUsername = s.Encrypt(objConfig.Username + Rand)
                    objConfig.WebPassword = s.Encrypt(objConfig.Password + Rand)
                    s = Nothing
                    If CBool(objConfig.Windows("SQLDebug")) Then
                        SQLDBWin = New frmSqlDebug()
                        SQLDBWin.Show()
                    End If
                    ' The login connection serves the splash, config, cache and update queries. It
                    ' is also stored as objdbfrmauto and objdbfrm, and is closed last at shutdown.
                    Dim objdbLogin As db = New db

                    objFrmLoading = New frmLoading
                    Try
                        Dim CacheFolder As String = Environment.ExpandEnvironmentVariables(objConfig.CachePath & "\EvvaLin Client\Cache\" & objConfig.ServerName.ToLower.Replace("https://", "").Replace("http://", "").Replace("/", "").Replace(":", "") & "\")
                        If Not Directory.Exists(CacheFolder) Then
                            Directory.CreateDirectory(CacheFolder)
                        End If
                        ' The splash image is the document with ID -1. It is downloaded into the
                        ' server's cache folder when missing or older than its lastedit time, then
                        ' drawn as the loading form's background. Any failure only logs Brand
                        ' Splash Error.
                        objdbLogin.SQLString = "Select Filename,lastedit from Documents where DocumentID=-1 Limit 1;"
                        Dim cs As DataSet = objdbLogin.ExecuteDataTable(objdbLogin.SQLString)
                        If Not cs Is Nothing AndAlso cs.Tables(0).Rows.Count > 0 Then
                            For Each DR As DataRow In cs.Tables(0).Rows
                                If File.Exists(Environment.ExpandEnvironmentVariables("%ALLUSERSPROFILE%\EvvaLin Client\Cache\" & objConfig.ServerName.ToLower.Replace("https://", "").Replace("http://", "").Replace("/", "").Replace(":", "") & "\" & DR(0).ToString)) Then
                                    If File.GetLastWriteTime(Environment.ExpandEnvironmentVariables("%ALLUSERSPROFILE%\EvvaLin Client\Cache\" & objConfig.ServerName.ToLower.Replace("https://", "").Replace("http://", "").Replace("/", "").Replace(":", "") & "\" & DR(0).ToString)) < CDate(DR(1)) Then
                                        Call SaveFileFromSql(Environment.ExpandEnvironmentVariables("%ALLUSERSPROFILE%\EvvaLin Client\Cache\" & objConfig.ServerName.ToLower.Replace("https://", "").Replace("http://", "").Replace("/", "").Replace(":", "") & "\" & DR(0).ToString), "Select Data,LENGTH(Data) from Documents where DocumentID=-1", objdbLogin)
                                    End If
                                Else
                                    Call SaveFileFromSql(Environment.ExpandEnvironmentVariables("%ALLUSERSPROFILE%\EvvaLin Client\Cache\" & objConfig.ServerName.ToLower.Replace("https://", "").Replace("http://", "").Replace("/", "").Replace(":", "") & "\" & DR(0).ToString), "Select Data,LENGTH(Data) from Documents where DocumentID=-1", objdbLogin)
                                End If
                                Dim logFile As New FileStream(Environment.ExpandEnvironmentVariables("%ALLUSERSPROFILE%\EvvaLin Client\Cache\" & objConfig.ServerName.ToLower.Replace("https://", "").Replace("http://", "").Replace("/", "").Replace(":", "") & "\" & DR(0).ToString), FileMode.Open, FileAccess.Read)
                                ' Image.FromStream needs its stream open for the image's lifetime,
                                ' so a Bitmap copy is kept and the stream closed.
                                Using img As Image = Image.FromStream(logFile)
                                    objFrmLoading.BackgroundImage = New Bitmap(img)
                                End Using
                                logFile.Close()
                            Next

                        End If
                        Try
                            cs.Dispose()
                        Catch
                        End Try
                        cs = Nothing
                    Catch LogEx As Exception
                        LogEvent("Brand Splash Error: " & LogEx.Message)
                    End Try
                    objFrmLoading.Show()
                    objFrmLoading.SetStatus("Connected")

                    ' Five threads each construct one db into a module field while permissions,
                    ' config and cache load. The wait loop before command loading blocks until all
                    ' five are set. t7b and t8 run at above-normal priority.
                    Dim t6 As New Thread(AddressOf ConnectBackChannel)
                    t6.IsBackground = True
                    t6.Start()

                    Dim t7 As New Thread(AddressOf ConnectBackChannel2)
                    t7.IsBackground = True
                    t7.Start()


                    Dim t7a As New Thread(AddressOf ConnectBackChannel3)
                    t7a.IsBackground = True
                    t7a.Start()

                    objFrmLoading.SetStatus("Connecting BackChannel")

                    Dim t7b As New Thread(AddressOf ConnectBackChannel4)
                    t7b.Priority = ThreadPriority.AboveNormal
                    t7b.IsBackground = True
                    t7b.Start()

                    Dim t8 As New Thread(AddressOf ConnectBackChannel5)
                    t8.Priority = ThreadPriority.AboveNormal
                    t8.IsBackground = True
                    t8.Start()

                    objdbfrmauto = objdbLogin
                    If objdbLogin Is Nothing Then
                        Exit Sub
                    Else
                        'Check to see if we are on a slowlink
                        If objConfig.SlowLink Then
                            ' Slow links page 25 records, or My.Settings.SlowLinkSize when
                            ' positive, instead of the default 50.
                            RecordsPerPage = 25
                            If My.Settings.SlowLinkSize > 0 Then
                                RecordsPerPage = My.Settings.SlowLinkSize
                            End If
                        End If

                        objFrmLoading.SetStatus("Loading Permissions")
                        ' Permissions load through their own managed connection built from
                        ' objConfig, not through objdbLogin. g_Permissions.User.UserID is then
                        ' used by every later per-user step.
                        Dim evvalinContext As New EvvaLinCommon.ManagedSqlContext(New ManagedSQLConnection(objConfig))
                        Dim permissionRepository As New EvvaLinCommon.PermissionRepository(objConfig, New EvvaLinConnection.EvvaLinConnectionFactory, evvalinContext)
                        g_Permissions = New PermissionsManager(objConfig.Username, permissionRepository)
                        objFrmLoading.SetStatus("Loaded Permissions")

                        objdbfrm = objdbLogin

                        objFrmLoading.SetStatus("Loading Config")
                        ' Registry-style settings come from the database before LoadConfig reads
                        ' the rest; SaveRegistryToDB writes them back at shutdown.
                        objConfig.LoadRegistryfromDB(objdbLogin)
                        objConfig.LoadConfig(objdbLogin, False)

                        Try
                            ' Agent versions are read before the update check, so
                            ' GetRemoteAgentVersion has them even when auto-update is off or a
                            ' debugger is attached.
                            m_CurrentVersion = String.Format("{0}.{1}", objConfig.Main("MajorVersion"), objConfig.Main("MinorVersion"))
                            m_CurrentLinuxVersion = objConfig.Main("LinuxClientVersion").ToString
                            m_CurrentMacVersion = objConfig.Main("MacClientVersion").ToString
                            If Not System.Diagnostics.Debugger.IsAttached Then
                                objFrmLoading.SetStatus("Update Check")
                                If Not CBool(objConfig.Branding(BrandingKeys.DisableAutoUpdate)) Then
                                    Dim strDesiredClientVersion As String = objConfig.Main("ClientVersion").ToString()
                                    If String.IsNullOrEmpty(strDesiredClientVersion) Then
                                        strDesiredClientVersion = "0.0.0.0"
                                    Else
                                        strDesiredClientVersion = strDesiredClientVersion.Insert(3, ".") & ".0.0"
                                    End If
                                    Dim vDesiredClientVersion As Version = New Version(strDesiredClientVersion)
                                    Dim vRunningVersion As Version = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version
                                    LogEvent(String.Format("Current MireVia Version: {0}. Server's desired version: {1}.", vRunningVersion.ToString(2), vDesiredClientVersion.ToString(2)))
                                    ' Only a newer server version downloads ClientUpdate.exe to
                                    ' %Temp%, deleting any old copy first. Over http the download
                                    ' is asynchronous and polled every 500 ms while pumping
                                    ' messages, so the progress bar updates. Otherwise http and
                                    ' then https are tried synchronously.
                                    If vDesiredClientVersion > vRunningVersion Then
                                        LogEvent("Updating...")
                                        Dim wc As New Net.WebClient
                                        If File.Exists(Environment.ExpandEnvironmentVariables("%Temp%\ClientUpdate.exe")) Then
                                            File.Delete(Environment.ExpandEnvironmentVariables("%Temp%\ClientUpdate.exe"))
                                        End If
                                        AddHandler wc.DownloadProgressChanged, AddressOf UpdateDownloadProgress
                                        objFrmLoading.SetProgressBarStatus(1, 100)
                                        If objConfig.ServerName.ToLower.StartsWith("http") Then
                                            objFrmLoading.SetStatus("Downloading File")
                                            wc.DownloadFileAsync(New Uri(objConfig.Prop("SystemURL", objConfig.ServerName) & "/Evvalin/Updates/ClientUpdate.exe"), Environment.ExpandEnvironmentVariables("%Temp%\ClientUpdate.exe"))
                                        Else
                                            Try
                                                objFrmLoading.SetStatus("Downloading File")
                                                wc.DownloadFile(New Uri(objConfig.Prop("SystemURL", "http://" & objConfig.ServerName) & "/Evvalin/Updates/ClientUpdate.exe"), Environment.ExpandEnvironmentVariables("%Temp%\ClientUpdate.exe"))
                                            Catch exHttp As Exception
                                                Try
                                                    objFrmLoading.SetStatus("Downloading File SSL")
                                                    wc.DownloadFile(New Uri(objConfig.Prop("SystemURL", "https://" & objConfig.ServerName) & "/Evvalin/Updates/ClientUpdate.exe"), Environment.ExpandEnvironmentVariables("%Temp%\ClientUpdate.exe"))
                                                Catch exSSL As Exception
                                                    LogEvent("Unable to download ClientUpdate via any mechanism: " & exSSL.ToString)
                                                End Try
                                            End Try
                                        End If
                                        Do While wc.IsBusy
                                            Threading.Thread.Sleep(500)
                                            Application.DoEvents()
                                        Loop
                                        objConfig.SaveConfig(objdbLogin)
                                        ' If the file arrived, config is saved, the updater is
                                        ' started (elevated on Vista and later) and this process
                                        ' exits. A failed download falls through and startup
                                        ' continues.
                                        If File.Exists(Environment.ExpandEnvironmentVariables("%Temp%\ClientUpdate.exe")) Then
                                            Dim AppRestart As New Process
                                            Dim FI As New ProcessStartInfo()
                                            FI.LoadUserProfile = False
                                            If ISVista() Then
                                                FI.Verb = "runas"
                                            End If
                                            FI.WorkingDirectory = Path.GetDirectoryName(Environment.ExpandEnvironmentVariables("%Temp%\ClientUpdate.exe"))
                                            FI.FileName = Path.GetFileNameWithoutExtension(Environment.ExpandEnvironmentVariables("%Temp%\ClientUpdate.exe"))
                                            FI.Arguments = ""
                                            FI.UseShellExecute = True
                                            FI.WindowStyle = ProcessWindowStyle.Normal
                                            AppRestart.StartInfo = FI
                                            Try
                                                AppRestart.Start()
                                            Catch
                                            End Try
                                            objdbLogin.Close()
                                            System.Windows.Forms.Application.Exit()
                                            Exit Sub
                                        End If
                                        wc.Dispose()
                                        wc = Nothing
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            ' Access-denied messages from the update path relaunch the client
                            ' elevated through RunAsAdmin and end this copy. Other errors are only
                            ' logged.
                            If ex.Message.Contains("is denied.") OrElse ex.Message.Contains("is not allowed.") Then
                                If RunAsAdmin() Then
                                    objConfig.SaveConfig(objdbLogin)
                                    objdbLogin.Close()
                                    Exit Sub
                                End If
                            Else
                                g_Logger.LogEventHandler("Update Check ", ex)
                            End If
                        End Try

                        Try
                            ' The branded icon is rewritten in the shared folder at each login,
                            ' which feeds the size comparison in DoElevatedFileCheck.
                            If objConfig.Branding.ContainsKey(BrandingKeys.Icon) Then
                                Using inFile As FileStream = New FileStream(Environment.ExpandEnvironmentVariables("%ALLUSERSPROFILE%\Evvalin Client\EvvaLinApp.ico"), FileMode.Create)
                                    CType(objConfig.Branding(BrandingKeys.Icon), Icon).Save(inFile)
                                    inFile.Close()
                                End Using
                            End If
                        Catch
                        End Try

                        objFrmLoading.SetStatus("Loading Cache")

                        ' LoadCache and then ReloadCache both use objdbLogin; the back-channel
                        ' connections may still be opening at this point.
                        objCache.LoadCache(objdbLogin)
                        objCache.ReloadCache(objdbLogin)
                        Try
                            ' SetMySQLOdbc writes under the machine hive, and a failure is only
                            ' logged. DoElevatedFileCheck just below examines the DSN again.
                            SetMySQLOdbc()
                        Catch ex As Exception
                            LogEvent("StartMe Exception MySQLOdbc: " & ex.Message)
                        End Try
                        Try
                            ' ElnoLin comes from the Config table, with -9999 when absent.
                            ' DoElevatedFileCheck returns False on each path, so this exit branch
                            ' is not taken.
                            If DoElevatedFileCheck(objdbfrm.GetValue("Select ElnoLin From Config", "-9999"), objdbfrm) Then
                                Application.Exit()
                                Exit Sub
                            End If
                        Catch
                        End Try

                        Try
                            'Auth Anvil Check
                            If CBool(objConfig.Prop("AuthAnvil", "False")) Then
                                If My.Settings.AuthAnvil = CBool(objConfig.Prop("AuthAnvil", "False")) Then
                                    'They can get in, it is in the registry
                                ElseIf objConfig.Prop("AuthAnvilURL", "") = "" OrElse My.Settings.AuthAnvilURL = objConfig.Prop("AuthAnvilURL", "") Then
                                    'they can get in too
                                Else
                                    objdbLogin.Close()
                                    objdbLogin = Nothing
                                    MsgBox("Access has been denied because login was not validated by AuthAnvil.", MsgBoxStyle.Critical)
                                    Application.Exit()
                                    Exit Sub
                                End If
                            End If
                        Catch
                        End Try

                        ' Users without any UserSec row cannot log in. The -9999 default from a
                        ' failed query also counts as below 1 and exits.
                        If CInt(objdbLogin.GetValue("Select Count(*) From UserSec Where UserID=" & g_Permissions.User.UserID, "-9999")) < 1 Then
                            objdbLogin.Close()
                            objdbLogin = Nothing
                            MsgBox("The User account is not allowed to login as it has no access to any computers.")
                            Application.Exit()
                            Exit Sub
                        End If

                        objFrmLoading.SetStatus("Loading Plugins")
                        Try
                            'Load the Plugins
                            objPlugin = New clsPlugin
                            ' Plugins initialize only when at least one is found. Load failures
                            ' are swallowed, so objPlugin may be Nothing afterwards; the policy
                            ' loops test for that.
                            If objPlugin.PluginCount > 0 Then objPlugin.Initialize()
                        Catch ex As Exception

                        End Try

                        Try
                            If objPlugin IsNot Nothing Then
                                For Each p As IPolicy In objPlugin.PolicyPlugin
                                    ' A policy plugin returning True from CheckLogin blocks this
                                    ' user, and the program exits without opening frmMain.
                                    If p.CheckLogin(objPlugin.GetUserInfo(g_Permissions.User.UserID), "") Then
                                        Application.Exit()
                                        Exit Sub
                                    End If
                                Next
                            End If
                        Catch
                        End Try

                        Try
                            'VOIP
                            If Not objConfig.ServerName.ToLower.StartsWith("http") Then
                                If Directory.Exists(objConfig.Main("ElnoLin").ToString.TrimEnd("\"c) & "\WksInstall") Then
                                    objFrmLoading.SetStatus("Connected", 3)
                                Else
                                    objFrmLoading.SetStatus("Unavailable", 3)
                                End If
                            Else
                                objFrmLoading.SetStatus("Unused via HTTP", 3)
                            End If

                        Catch ex As Exception
                            g_Logger.LogEventHandler("Update Check ", ex)
                        End Try
                        If Not objConfig.ServerName.ToLower.StartsWith("http") Then
                            objFrmLoading.SetStatus("ODBC Check")
                            objFrmLoading.SetStatus("Available", 1)
                        Else
                            objFrmLoading.SetStatus("Unused via HTTP", 1)
                        End If
                        Try
                            Dim EipAddr As String = ""
                            ' GetRouter returns the router address and fills EipAddr by reference
                            ' with the local address.
                            objConfig.RouterIP = GetRouter(EipAddr)
                            objConfig.IP = EipAddr
                        Catch ex As Exception
                            g_Logger.LogEventHandler("IP\Router Check ", ex)

                        End Try

                        Try
                            objFrmLoading.SetStatus("License Check")
                            If objConfig.Main("License").ToString.Trim = "" Then
                                MsgBox("You do not have a license. The server cannot connect to license.example to obtain a licence.")
                            End If
                        Catch ex As Exception
                            g_Logger.LogEventHandler("License Check ", ex)
                        End Try

                        Try
                            objFrmLoading.SetStatus("Randomizing Colors")
                            ' Entries 0 to 3 are fixed colours; the loops below fill the rest.
                            C(0) = Color.FromArgb(255, 45, 159, 28)
                            C(1) = Color.FromArgb(255, 236, 205, 32)
                            C(2) = Color.FromArgb(255, 238, 147, 45)
                            C(3) = Color.FromArgb(255, 225, 74, 23)
                            ' The loops give 10 red, 10 green and 5 blue steps, 500 colours in
                            ' slots 4 to 503, and even slots swap red and blue. Slot 4 is
                            ' FromArgb(25, 25, 250) and slot 5 is FromArgb(250, 25, 75).
                            Dim Counter As Integer = 4
                            Dim y As Integer = 0
                            Dim z As Integer = 0
                            For x As Integer = 250 To 25 Step -25 'red
                                For y = 25 To 250 Step 25 'green
                                    For z = 25 To 250 Step 50  'blue
                                        If Counter Mod 2 = 0 Then
                                            C(Counter) = Color.FromArgb(z, y, x)
                                        Else
                                            C(Counter) = Color.FromArgb(x, y, z)
                                        End If
                                        Counter += 1
                                    Next
                                Next
                            Next
                            Counter = 0
                        Catch ex As Exception
                            g_Logger.LogEventHandler("Color ", ex)
                        End Try

                        Try
                            InitTunnels()
                        Catch ex As Exception
                            LogEvent("Tunnel Init Error:" & ex.Message)
                        End Try

                        ' The spell checker is created only when the LoadWord window setting is
                        ' true, and it is closed at shutdown.
                        If CBool(objConfig.Windows("LoadWord")) Then
                            objFrmLoading.SetStatus("Loading Word")
                            g_SpellCheck = New clsSpellCheck
                        End If

                        objFrmLoading.SetStatus("Register User")
                        ' The login is audited and the user marked online with this host name. The
                        ' matching offline update and logout audit run after frmMain closes.
                        g_Audit.AuditAction(Net.Dns.GetHostName(), LogType.LOGIN_LOGOUT, 0, objdbLogin, "")
                        objdbLogin.Execute("Update users_extend Set Online=1,Status=IF(Status=0,1,Status),Login=Now(),HostName=" & CheckString(Net.Dns.GetHostName(), " ", True) & " where UserID=" & g_Permissions.User.UserID)
                        objFrmLoading.SetStatus("Back channel connecting.")
                        ' Waits in 50 ms steps, with no timeout, until all five back-channel
                        ' threads have assigned their connections.
                        Do Until objdbConsole IsNot Nothing AndAlso _
                                 objdbCMD IsNot Nothing AndAlso _
                                 objdbMain IsNot Nothing AndAlso _
                                 objdbtmr IsNot Nothing AndAlso _
                                 objdbTik IsNot Nothing
                            Threading.Thread.Sleep(50)
                        Loop

                        Try
                            objFrmLoading.SetStatus("Loading Commands")
                            ' Services are resolved from IoC and commands registered only after
                            ' the connections exist. Failures are logged and frmMain still opens.
                            g_WindowService = IoC.Instance.GetInstance(Of IxbeDor.Services.WindowService.Interfaces.IWindowService)()
                            g_WindowOpener = IoC.Instance.GetInstance(Of ControlCenter.IOpenWindow)()
                            objConfig.TunnelManager = IoC.Instance.GetInstance(Of RemoteConnections.Tunnels.Interfaces.ITunnelManager)()
                            Commands.CommandRegistry.RegisterCommands()
                            g_ScriptResultManager = New MessagingService.ScriptResults.ScriptResultManager()
                            g_NetworkProbeCommandMessageManager = IoC.Instance.GetInstance(Of MessagingService.NetworkProbeCommands.NetworkProbeCommandMessageManager)()
                        Catch ex As Exception
                            g_Logger.LogEventHandler("Command Registration ", ex)
                        End Try

                        objFrmLoading.SetStatus("Loading Control Center")
                        objFrmMain = New frmMain
                        Try
                            ' An evvalin URL from the command line, or from login position 11, is
                            ' sent over local UDP to this instance's own sSock now that frmMain
                            ' exists.
                            If args.Length > 0 AndAlso args(0).StartsWith("evvalin:") Then
                                SendMail(args(0), TerminalNumber)
                            End If
                        Catch ex As Exception
                            LogEvent("Start Send mail Args Error:" & ex.Message)
                        End Try

                        Try
                            objConfig.SaveConfig(objdbLogin)
                            ' Blocks until frmMain closes. Config is saved both before the message
                            ' loop and after it.
                            System.Windows.Forms.Application.Run(objFrmMain)
                        Catch ex As Exception
                            ' A missing Interfaces.dll is detected by matching the exception text
                            ' and reported to the user.
                            If ex.Message.ToLower.IndexOf("interfaces.dll") > -1 Then
                                MsgBox("Missing Plugin DLL in the Control Center directory: Interfaces.dll", MsgBoxStyle.Critical)
                            End If
                            g_Logger.LogEventHandler("Run FrmMain ", ex)
                        End Try

                        ' Shutdown order: config, registry and cache are saved, then settings are
                        ' saved and the socket and mutex released. Policy plugins are then told of
                        ' the logout and decommissioned, and the user is marked offline and
                        ' audited. Finally windows close, each back-channel connection closes, and
                        ' the login connection closes last.
                        Try
                            objConfig.SaveConfig(objdbLogin)
                            objConfig.SaveRegistryToDB(objdbLogin)
                            objCache.SaveCache()

                        Catch ex As Exception
                            LogEvent("CCStartup Error:" & ex.Message)
                        End Try

                        Try
                            My.Settings.Save()
                            If sSock IsNot Nothing Then
                                sSock.Close()
                            End If
                        Catch ex As Exception
                            LogEvent("Sock Close\Setting Save Error:" & ex.Message)
                        End Try

                        Try
                            ' ReleaseMutex must run on the owning thread, and StartMe stays on one
                            ' thread throughout. An instance that never owned the mutex lands in
                            ' the Catch.
                            If m_Mutex IsNot Nothing Then
                                m_Mutex.ReleaseMutex()
                            End If
                        Catch ex As Exception
                            LogEvent(String.Format("Mutex release error: {0}", ex.Message))
                        End Try

                        Try
                            If objPlugin IsNot Nothing Then
                                For Each p As IPolicy In objPlugin.PolicyPlugin
                                    p.ProcessLogout(objPlugin.GetUserInfo(g_Permissions.User.UserID))
                                Next
                            End If
                        Catch ex As Exception
                            LogEvent("Policy Logout Error:" & ex.Message)
                        End Try

                        Try
                            objPlugin.DecommissionPlugins()
                            If g_ScriptResultManager IsNot Nothing Then g_ScriptResultManager.Dispose() : g_ScriptResultManager = Nothing
                        Catch ex As Exception
                            LogEvent("Decommision Plugin Error:" & ex.Message)
                        End Try
                        If g_SpellCheck IsNot Nothing Then
                            g_SpellCheck.Close()
                        End If
                        g_SpellCheck = Nothing
                        objFrmMain = Nothing
                        ' Clears the online flag and status set at login.
                        objdbLogin.Execute("Update users_extend Set Online=0,Logout=Now(),Status=0 where UserID=" & g_Permissions.User.UserID)
                        g_Audit.AuditAction("", LogType.LOGOUT, 0, objdbLogin, "")
                        g_OpenWindows.CloseAll()
                        g_OpenWindows = Nothing
                        objdbTik.Close()
                        objdbTik = Nothing
                        objdbCMD.Close()
                        objdbCMD = Nothing
                        objdbtmr.Close()
                        objdbtmr = Nothing
                        objdbMain.Close()
                        objdbMain = Nothing
                        objdbConsole.Close()
                        objdbConsole = Nothing
                        objdbfrmauto = Nothing

                        objdbLogin.Close()
                        objdbLogin = Nothing
                        If SQLDBWin IsNot Nothing Then
                            SQLDBWin.Close()
                            SQLDBWin.Dispose()
                        End If
                    End If

                Else
                    ' A cancelled login exits without loading anything.
                    Application.Exit()
                End If
                If g_bExit Then
                    GC.Collect()
                    Application.Exit()
                End If

            Catch ex As Exception
                g_Logger.LogEventHandler("Run Inside ModMain ", ex)
            End Try

        Catch ex As Exception
            g_Logger.LogEventHandler("Run ModMain ", ex)
        End Try
        ' Reached after a normal session or a caught failure; the early returns above skip it.
        Application.Exit()
    End Sub

    Friend Sub SendMail(message As String, ConsoleNumber As Integer)
        Dim x As Integer = 1
        Try
            Dim sender As New System.Net.Sockets.UdpClient()
            sender.Connect(Net.IPAddress.Parse("127.0.0.1"), 41999 - ConsoleNumber)
            x += 1
            Dim s As New EvvaLinSecurity("ENCRYPTION_KEY_PLACEHOLDER")
            Dim Buffer As Byte() = System.Text.Encoding.GetEncoding(1252).GetBytes("0420" & message)
            x += 1
            sender.Send(Buffer, Buffer.Length)
            x += 1
            sender.Close()
            s = Nothing
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' ConnectBackChannel through ConnectBackChannel5 each run on a thread started in StartMe. Each
    ''' only constructs one db into its module field, which the wait loop in StartMe polls.
    ''' </summary>
    Public Sub ConnectBackChannel(st As Object)
        objdbCMD = New db
    End Sub
    Public Sub ConnectBackChannel2(st As Object)
        objdbMain = New db
    End Sub
    Public Sub ConnectBackChannel3(st As Object)
        objdbtmr = New db
    End Sub
    Public Sub ConnectBackChannel4(st As Object)
        objdbConsole = New db
    End Sub
    Public Sub ConnectBackChannel5(st As Object)
        objdbTik = New db
    End Sub
    Public Sub ConnectBackChannel6(st As Object)
        objdbfrmauto = New db
    End Sub

    ''' <summary>
    ''' On Vista and later, when the process is not elevated, relaunches this executable with runas
    ''' and no arguments, logs, exits, and returns True so the caller stops. A refused prompt still
    ''' leads to exit. Otherwise it returns False and does nothing.
    ''' </summary>
    Public Function RunAsAdmin() As Boolean
        If ISVista() AndAlso Not IsElevated() Then
            Dim dc As New Process
            Dim FI As New ProcessStartInfo()
            FI.LoadUserProfile = False
            FI.Verb = "runas"
            FI.WorkingDirectory = Application.StartupPath
            FI.FileName = Application.ExecutablePath
            FI.Arguments = ""
            FI.UseShellExecute = True
            FI.WindowStyle = ProcessWindowStyle.Normal
            dc.StartInfo = FI
            Try
                dc.Start()
            Catch
            End Try
            LogEvent("Rerunning Client as Administrator")
            Application.Exit()
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Reads TokenElevationType from the current process token into unmanaged memory. Returns True
    ''' only when the field reads 2; a result of a different length, or any failure, gives False.
    ''' The buffer and token handle are freed in Finally.
    ''' </summary>
    Public Function IsElevated() As Boolean
        Try
            Dim ElevationType As New TOKEN_ELEVATION
            With ElevationType
                .TokenIsElevated = 0
            End With
            Dim dwReturnLength As Integer
            Dim pTokenElevationInfo As System.IntPtr
            Dim dwLength As Integer = Marshal.SizeOf(ElevationType)
            pTokenElevationInfo = Marshal.AllocHGlobal(dwLength)
            Dim hProcToken As IntPtr
            Try
                '// Get the token for the current process

                LibWrap.OpenProcessToken(Process.GetCurrentProcess().Handle, AccessToken.TOKEN_QUERY, hProcToken)
                '// Get the elevation type for the process from it's token
                LibWrap.GetTokenInformation(hProcToken, TOKEN_INFORMATION_CLASS.TokenElevationType, pTokenElevationInfo.ToInt32, dwLength, dwReturnLength)
                If dwLength = dwReturnLength Then
                    ElevationType = DirectCast(Marshal.PtrToStructure(pTokenElevationInfo, GetType(TOKEN_ELEVATION)), TOKEN_ELEVATION)
                End If
            Finally
                LibWrap.CloseHandle(hProcToken)
                Marshal.FreeHGlobal(pTokenElevationInfo)
            End Try
            '// Given the token type, determine whether UAC is on
            '//		Elevated means it's on and this is an elevated process
            '//		Limited means it's on and this is an limited process
            '//		Default means it's either off or the user is not an admin (limited or otherwise)
            If ElevationType.TokenIsElevated = 2 Then
                Return True ' IsElevated
            End If
        Catch
        End Try
        Return False ' Default return
    End Function
    ''' <summary>
    ''' True for Windows NT version 6 or later, which is the condition guarding every elevated
    ''' relaunch path.
    ''' </summary>
    Public Function ISVista() As Boolean
        If Environment.OSVersion.Platform() = PlatformID.Win32NT AndAlso Environment.OSVersion.Version.Major >= 6 Then
            Return True
        End If
        Return False
    End Function


    ''' <summary>
    ''' Overwrites VNC.Config in the shared profile folder from the Windows settings in objConfig.
    ''' DoElevatedFileCheck and DoFileAndSystemConfig delete the file at a later start. Any failure,
    ''' such as a missing setting, is swallowed, leaving the file partly written or absent.
    ''' </summary>
    Friend Sub ConfigVNC(Host As String, Port As String)
        Try
            Using sw As StreamWriter = New StreamWriter(Environment.ExpandEnvironmentVariables("%ALLUSERSPROFILE%\EvvaLin Client\VNC.Config"), False)
                sw.WriteLine("[connection]")
                sw.WriteLine("Host=" & Host)
                sw.WriteLine("Port=" & Port)
                sw.WriteLine("[options]")
                sw.WriteLine("use_encoding_1=1")
                sw.WriteLine("viewonly=0")
                sw.WriteLine("fullscreen=0")
                ' A VNCColors value of 64 or less selects 8-bit colour.
                If CInt(objConfig.Windows("VNCColors")) <= 64 Then
                    sw.WriteLine("8bit=1")
                Else
                    sw.WriteLine("8bit=0")
                End If
                If CBool(objConfig.Windows("VNCShared")) Then
                    sw.WriteLine("shared=1")
                Else
                    sw.WriteLine("shared=0")
                End If
                sw.WriteLine("belldeiconify=0")
                If CBool(objConfig.Windows("VNCClipboard")) Then
                    sw.WriteLine("disableclipboard=0")
                Else
                    sw.WriteLine("disableclipboard=1")
                End If
                sw.WriteLine("restricted=0")
                If CBool(objConfig.Windows("VNCSwapmouse")) Then
                    sw.WriteLine("swapmouse=1")
                Else
                    sw.WriteLine("swapmouse=0")
                End If
                sw.WriteLine("emulate3=1")
                sw.WriteLine("cursorshape=1")
                sw.WriteLine("noremotecursor=0")
                'PE=0 raw
                'PE=1 ultra
                'PE=2 rre
                'PE=5 hextile
                'PE=7 tight
                'pe=8 cursor pos
                'PE=16 zrle
                If objConfig.Windows.ContainsKey("VNCSpeed") Then
                    ' Named encodings map case-insensitively as the list above shows, so Tight
                    ' writes 7 and zlib writes 16. A numeric value, an unknown name or a missing
                    ' key writes 8.
                    If Not IsNumeric(objConfig.Windows("VNCSpeed")) Then
                        Select Case objConfig.Windows("VNCSpeed").ToString.ToLower
                            Case "zrle" : sw.WriteLine("preferred_encoding=16")
                            Case "tight" : sw.WriteLine("preferred_encoding=7")
                            Case "zlib" : sw.WriteLine("preferred_encoding=16")
                            Case "zlibhex" : sw.WriteLine("preferred_encoding=16")
                            Case "ultra" : sw.WriteLine("preferred_encoding=1")
                            Case "zywrle" : sw.WriteLine("preferred_encoding=16")
                            Case "raw" : sw.WriteLine("preferred_encoding=0")
                            Case "rre" : sw.WriteLine("preferred_encoding=2")
                            Case "corre" : sw.WriteLine("preferred_encoding=2")
                            Case "hextile" : sw.WriteLine("preferred_encoding=5")
                            Case Else : sw.WriteLine("preferred_encoding=8")
                        End Select
                    Else
                        sw.WriteLine("preferred_encoding=8")
                    End If
                Else
                    sw.WriteLine("preferred_encoding=8")
                End If

                sw.WriteLine("compresslevel=" & objConfig.Windows("VNCCompression").ToString)
                sw.WriteLine("quality=" & objConfig.Windows("VNCQuality").ToString)
                sw.WriteLine("emulate3timeout=100")
                sw.WriteLine("emulate3fuzz=4")
                sw.WriteLine("localcursor=1")
                ' Auto-scale changes only fitwindow; the scale ratio stays 1 to 1 either way.
                If CBool(objConfig.Windows("VNCAutoScale")) Then
                    sw.WriteLine("scale_den=1")
                    sw.WriteLine("scale_num=1")
                    sw.WriteLine("fitwindow=1")
                Else
                    sw.WriteLine("scale_den=1")
                    sw.WriteLine("scale_num=1")
                    sw.WriteLine("fitwindow=0")
                End If
                sw.WriteLine("local_cursor_shape=1")
                sw.Close()
            End Using
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the expected agent version from the computer's platform in objCache: Mac first, then
    ''' Unix, else the version built from MajorVersion.MinorVersion.
    ''' </summary>
    Friend Function GetRemoteAgentVersion(computerId As Integer) As String
        If objCache.MACs.Contains(computerId) Then
            Return m_CurrentMacVersion
        ElseIf objCache.Unix.Contains(computerId) Then
            Return m_CurrentLinuxVersion
        Else
            Return m_CurrentVersion
        End If
    End Function

End Module
