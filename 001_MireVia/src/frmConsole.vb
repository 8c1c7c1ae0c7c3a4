Imports System.IO
Imports System.Runtime.InteropServices
Imports EvvaLin.Interfaces

''' <summary>
''' Implements the console window: a text menu typed into txtInput that steps through main,
''' computer, client, location and command menus, and an HTML output pane, ltConsole, fed by
''' AddLine. MenuHandler reads the current menu from m_Phase, records the chosen target in
''' m_intComputerID and m_intConsoleID, and hands chosen commands to sendCommand. The Shared
''' m_ActiveCommands string and the m_CommandPrompts, m_ActiveRedir and m_ActiveWindows tables,
''' exposed through Friend properties, hold the ids of issued commands and say what to do with their
''' results. tmrCommand_Tick polls the database for finished commands among those ids, routes
''' results to a plugin, a prompt window, a redirector or VNC launch, or a window refresh, and then
''' drops the id. Load must build the tables before it starts the timer, and FormClosed kills
''' launched processes and empties the shared state.
''' </summary>
Public Class frmConsole
    ''' <summary>
    ''' Index passed to SetWindowLong so that it replaces the window style value with CONSOLE_STYLE.
    ''' </summary>
    Const GWL_STYLE As Integer = (-16)
    ''' <summary>
    ''' Written whole over the existing style by SetCustomStyle, so any style bit not set in this
    ''' value is dropped from the window.
    ''' </summary>
    Const CONSOLE_STYLE As Integer = &H56C40000

    ''' <summary>
    ''' Win32 import used by SetCustomStyle, which treats a zero return as failure.
    ''' </summary>
    <DllImport("user32.dll")> _
    Private Shared Function SetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
    End Function

    ''' <summary>
    ''' Passed as the flags argument of SetWindowPos in SetCustomStyle, where the insert-after
    ''' handle, position and size are all zero.
    ''' </summary>
    Private Const FRAMECHANGED_FLAGS As UInteger = &H427UI
    ''' <summary>
    ''' SetLastError is enabled so that Marshal.GetLastWin32Error can read the Win32 error code
    ''' after a failed call.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SetWindowPos", SetLastError:=True)> _
    Private Shared Function SetWindowPos(ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal flags As UInteger) As Integer
    End Function


    ''' <summary>
    ''' Applies CONSOLE_STYLE to the window and then calls SetWindowPos, because Windows caches
    ''' frame data and a style change alone does not redraw the frame. Reading Handle creates the
    ''' window handle if it does not exist yet, so this can run before the form is shown.
    ''' </summary>
    Public Sub SetCustomStyle()

        If SetWindowLong(Handle, GWL_STYLE, CONSOLE_STYLE) = 0 Then
            Marshal.GetLastWin32Error()
        End If

        If SetWindowPos(Handle, IntPtr.Zero, 0, 0, 0, 0, FRAMECHANGED_FLAGS) = 0 Then
            Marshal.GetLastWin32Error()
        End If

    End Sub

    ''' <summary>
    ''' parent may be a Form, which makes this console an MDI child, or a Panel, which hosts it as a
    ''' child control; any other object, or Nothing, leaves the form standalone. InitializeComponent
    ''' runs first so the designer controls exist before the form is parented.
    ''' </summary>
    Public Sub New(Optional parent As Object = Nothing)
        MyBase.New()


        InitializeComponent()
        If parent IsNot Nothing Then
            If TypeOf parent Is Form Then
                Me.MdiParent = CType(parent, Form)
            End If

            ' The two type checks are independent, but no object is both a Form and a Panel, so at
            ' most one of them applies.
            If TypeOf parent Is Panel Then
                CType(parent, Panel).Controls.Add(Me)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Menu states stored in m_Phase. CmdMenu sits at 10, apart from the selection menus, and a
    ''' phase of 0, as set on close, is handled by the Case Else paths, which fall back to the main
    ''' menu.
    ''' </summary>
    Private Enum Phase As Integer
        MainMenu = 1
        PcMenu = 2
        ClientMenu = 3
        LocationMenu = 4
        CmdMenu = 10
    End Enum

    ''' <summary>
    ''' Delegate signature matching AddLine's single text parameter.
    ''' </summary>
    Public Delegate Sub AddLineDelegate(ByVal Text As String)
    ''' <summary>
    ''' Re-entrancy guard for tmrCommand_Tick. It is set while a poll runs, so a tick that fires
    ''' during a message box or the six-second wait returns at once.
    ''' </summary>
    Private m_inLoop As Boolean
    Private m_bCheckNextChar As Boolean
    ''' <summary>
    ''' m_LastCommands is the typed-input history, newest last and without duplicates; m_LastCmdID
    ''' indexes its newest entry.
    ''' </summary>
    Private m_LastCmdID As Integer
    Private m_LastCommands As New ArrayList
    ''' <summary>
    ''' Set once a redirect result containing ", connect to " has started a launch, and cleared when
    ''' a redirect command completes. While it is set, further redirect results are not launched. It
    ''' is one flag for all redirects, not one per command.
    ''' </summary>
    Private m_RedirConnected As Boolean
    ''' <summary>
    ''' Comma-separated ids of commands awaiting results, each followed by a comma, for example
    ''' "12,15,". The poll trims the last comma to build the SQL IN list and removes an id by
    ''' deleting "id,". Because it is Shared, every console instance sees the same list.
    ''' </summary>
    Private Shared m_ActiveCommands As String = ""
    ''' <summary>
    ''' Current menu as a Phase value; MenuHandler interprets the next typed line by it.
    ''' </summary>
    Private m_Phase As Integer
    ''' <summary>
    ''' Viewer and redirector processes started by the poll, each wrapped in a watcher. FormClosed
    ''' kills them, and the poll drops finished ones.
    ''' </summary>
    Private Shared m_ProcessWatchers As ArrayList
    ''' <summary>
    ''' m_intComputerID holds the chosen target: a computer id, a client id or a location id
    ''' depending on m_intConsoleID, or 0 for all computers. m_intConsoleID holds the
    ''' ConsoleCmdTypes value that says which kind it is.
    ''' </summary>
    Private m_intComputerID As Integer
    Private m_intCmdID As Integer
    Private m_intConsoleID As Integer
    ''' <summary>
    ''' Shared maps keyed by command id. m_CommandPrompts gives the open-window key of a prompt
    ''' form, m_ActiveRedir gives a "~"-separated redirector description, and m_ActiveWindows gives
    ''' the open-window key of the form to refresh when the command finishes. The poll removes
    ''' entries as it handles their results.
    ''' </summary>
    Private Shared m_CommandPrompts As Hashtable
    Private Shared m_ActiveRedir As Hashtable
    Private Shared m_ActiveWindows As Hashtable
    ''' <summary>
    ''' Database helper used by the poll and the location menu. It is assigned from objdbConsole in
    ''' Load, so it is Nothing until the form loads.
    ''' </summary>
    Friend objDB As db


#Region "Form Properties"
    ''' <summary>
    ''' These properties are backed by Shared fields, so setting one from any instance replaces the
    ''' list or table for every console.
    ''' </summary>
    Friend Property ActiveCommands() As String
        Get
            Return m_ActiveCommands
        End Get
        Set(ByVal Value As String)
            m_ActiveCommands = Value
        End Set
    End Property
    Friend Property CommandPrompts() As Hashtable
        Get
            Return m_CommandPrompts
        End Get
        Set(ByVal Value As Hashtable)
            m_CommandPrompts = Value
        End Set
    End Property
    Friend Property ActiveRedir() As Hashtable
        Get
            Return m_ActiveRedir
        End Get
        Set(ByVal Value As Hashtable)
            m_ActiveRedir = Value
        End Set
    End Property
    Friend Property ActiveWindows() As Hashtable
        Get
            Return m_ActiveWindows
        End Get
        Set(ByVal Value As Hashtable)
            m_ActiveWindows = Value
        End Set
    End Property
    ''' <summary>
    ''' HTML rule written between output blocks; ltConsole renders lines as HTML, as the font and
    ''' pre tags used throughout show.
    ''' </summary>
    Friend ReadOnly Property Divider() As String
        Get
            Return "<hr class=Divider>"
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Timer callback whose state must be a clsTimerState, or DirectCast throws. When the timer
    ''' exists it is paused with Change(-1, -1) and re-armed with a one-second due time and period,
    ''' and any failure from the restart is ignored.
    ''' </summary>
    Private Sub updateCommandStatus(ByVal state As Object)

        Dim instance As clsTimerState = DirectCast(state, clsTimerState)

        If Not instance.myTimer Is Nothing Then
            instance.myTimer.Change(-1, -1)
            Try
                instance.myTimer.Change(1000, 1000)
            Catch
            End Try
        Else
            Try
                instance.myTimer.Dispose()
            Catch
            End Try
        End If


        instance = Nothing
    End Sub
    ''' <summary>
    ''' Tears the console down: it saves the bounds, passes the close to g_OpenWindows, stops and
    ''' disposes the poll timer, kills every tracked process, and empties the shared id list and
    ''' tables. Because those tables are Shared, this clears them for all instances; Load creates
    ''' new ones.
    ''' </summary>
    Private Sub frmConsole_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Settings.setObjectBounds(Me)
        g_OpenWindows.Close(sender, e)
        Me.tmrCommand.Stop()
        Me.tmrCommand.Enabled = False
        Me.tmrCommand.Dispose()
        m_Phase = 0
        m_intComputerID = 0
        m_intCmdID = 0
        m_intConsoleID = 0

        Dim pw As clsProcessWatcher
        ' Each launched viewer or redirector process is ended through its watcher; the watcher
        ' list itself is not emptied here.
        For Each pw In m_ProcessWatchers
            pw.Kill()
        Next pw
        m_ActiveCommands = ""
        m_CommandPrompts.Clear()
        m_ActiveRedir.Clear()
        m_ActiveWindows.Clear()
        m_RedirConnected = False
        m_LastCommands.Clear()
        m_LastCmdID = 0
        m_bCheckNextChar = False
        m_inLoop = False

        mnuConsole.Dispose()
        m_tTip.Dispose()
    End Sub


    Private Sub frmConsole_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Listen for the MDI Close proc and make sure the console stays open.
        If e.CloseReason = Windows.Forms.CloseReason.UserClosing Then
            ' Only a user close is cancelled; closes caused by the MDI parent closing, Windows
            ' shutting down or Application.Exit still go through to FormClosed.
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Order matters: the database helper and the shared tables must exist before
    ''' startCommandTimer, because the first tick reads them. The welcome lines go through
    ''' objFrmConsole, so they land in whichever console that global refers to.
    ''' </summary>
    Private Sub frmConsole_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objDB = objdbConsole

        Me.Height = 150

        m_CommandPrompts = New Hashtable
        m_ActiveRedir = New Hashtable
        m_ActiveWindows = New Hashtable
        m_ProcessWatchers = New ArrayList
        ' Uses branding entry 2 as the product name when present and the fixed name otherwise.
        ' Both welcome lines end with a link that opens frmUsers for the current user.
        If objConfig.Branding IsNot Nothing AndAlso objConfig.Branding.ContainsKey(2) Then
            objFrmConsole.AddLine("[ Welcome To " & objConfig.Branding(2).ToString & " ] Started at " & getTimeStamp() & getFormLink(objConfig.Username, "frmUsers", "UserID=" & g_Permissions.User.UserID))
        Else
            objFrmConsole.AddLine("[ Welcome To EvvaLin ] Started at " & getTimeStamp() & getFormLink(objConfig.Username, "frmUsers", "UserID=" & g_Permissions.User.UserID))
        End If
        objFrmConsole.AddLine(Divider)
        buildGUIMenus()
        refreshToolTips()
        startCommandTimer()
    End Sub

    ''' <summary>
    ''' A new ToolTip replaces m_tTip on each call. Tips are attached only when the ShowToolTips
    ''' window setting converts to True; a value CBool cannot convert throws.
    ''' </summary>
    Private Sub refreshToolTips()
        With Me
            Me.m_tTip = New ToolTip
            If CBool(objConfig.Windows("ShowToolTips")) Then
                Me.m_tTip.RemoveAll()
                Call SetupToolTip(m_tTip, Text, ToolTipType.Default)
                Me.m_tTip.SetToolTip(.txtInput, Justify("Only Super Admins can enter EvvaLin Commands directly. To be a Super Admin you need Update access to Commands Table. This is very dangerous.", 30))
                Me.m_tTip.SetToolTip(.ltConsole, Justify("Displays the results on all commands sent to remotes." & vbCrLf & "Duplicate commands will be combined and returned together.", 30))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Builds the right-click menu: five dock positions and a Dock MDI toggle, all sharing
    ''' GUI_MenuHandler, which matches items by their text.
    ''' </summary>
    Private Sub buildGUIMenus()
        mnuConsole = New ContextMenu

        ' DockStyle
        Dim DockStyle As New MenuItem("DockStyle")
        mnuConsole.MenuItems.Add(DockStyle)
        Dim None As MenuItem = New MenuItem("None", New EventHandler(AddressOf GUI_MenuHandler))
        DockStyle.MenuItems.Add(None)
        Dim Top As MenuItem = New MenuItem("Top", New EventHandler(AddressOf GUI_MenuHandler))
        DockStyle.MenuItems.Add(Top)
        Dim Bottom As MenuItem = New MenuItem("Bottom", New EventHandler(AddressOf GUI_MenuHandler))
        DockStyle.MenuItems.Add(Bottom)
        Dim Left As MenuItem = New MenuItem("Left", New EventHandler(AddressOf GUI_MenuHandler))
        DockStyle.MenuItems.Add(Left)
        Dim Right As MenuItem = New MenuItem("Right", New EventHandler(AddressOf GUI_MenuHandler))
        DockStyle.MenuItems.Add(Right)
        ' A "-" caption makes a separator line in the submenu.
        DockStyle.MenuItems.Add("-")
        Dim mdidock As MenuItem = New MenuItem("Dock MDI", New EventHandler(AddressOf GUI_MenuHandler))
        DockStyle.MenuItems.Add(mdidock)


        Me.ContextMenu = mnuConsole
    End Sub
    ''' <summary>
    ''' Dispatches on the clicked item's caption. Each Case string must match the text given in
    ''' buildGUIMenus exactly, or the click does nothing.
    ''' </summary>
    Private Sub GUI_MenuHandler(ByVal sender As Object, ByVal e As EventArgs)
        Dim mi As MenuItem = CType(sender, MenuItem)
        Select Case (mi.Text)
            Case "None"
                Me.Dock = System.Windows.Forms.DockStyle.None
                Exit Select
            Case "Top"
                Me.Dock = System.Windows.Forms.DockStyle.Top
                Exit Select
            Case "Bottom"
                Me.Dock = System.Windows.Forms.DockStyle.Bottom
                Exit Select
            Case "Left"
                Me.Dock = System.Windows.Forms.DockStyle.Left
                Exit Select
            Case "Right"
                Me.Dock = System.Windows.Forms.DockStyle.Right
                Exit Select
            Case "Dock MDI"
                ' Toggles MDI membership: a standalone console joins objFrmMain and the item is
                ' checked, while an MDI child is detached and the item is unchecked.
                If Me.MdiParent Is Nothing Then
                    Me.MdiParent = objFrmMain
                    mi.Checked = True
                Else
                    Me.MdiParent = Nothing
                    mi.Checked = False
                End If
                Exit Select
        End Select
        mi = Nothing
    End Sub
    ''' <summary>
    ''' Handles internal links in the console output. sender is a string array: element 0 is the
    ''' link kind, element 1 the form name and element 2 a query such as "ComputerID=5;Tab=2". For a
    ''' form link the query becomes a Hashtable, which is wrapped in ltConsoleEventArgs and passed
    ''' to the matching objFrmMain.OpenWindow_ method. Unknown form names do nothing.
    ''' </summary>
    Private Sub Link_Click(ByVal sender As Object) Handles ltConsole.InternalLinkClick
        If TypeOf sender Is String() Then
            Dim data As String() = DirectCast(sender, String())
            Select Case data(0).ToLower()
                Case "form"
                    Dim hash As New Hashtable
                    If data(2) IsNot Nothing Then
                        Dim tmpVar As String() = Nothing
                        Dim tmp As String
                        ' Multiple pairs are split on ";" and each piece containing "=" is split
                        ' again, so "ComputerID=5;Tab=2" yields the keys ComputerID and Tab.
                        ' Pieces without "=" are skipped, and a repeated key makes Hashtable.Add
                        ' throw.
                        If data(2).Contains(";") Then
                            tmpVar = data(2).Split(";"c)
                            For Each tmp In tmpVar
                                If tmp.Contains("=") Then
                                    Dim formVar As String() = tmp.Split("="c)
                                    hash.Add(formVar(0), formVar(1))
                                    formVar = Nothing
                                End If
                            Next tmp
                        ElseIf data(2).Contains("=") Then
                            ' A single pair such as "UserID=3" is split directly. Only parts 0 and
                            ' 1 are used, so text after a second "=" is dropped.
                            tmpVar = data(2).Split("="c)
                            hash.Add(tmpVar(0), tmpVar(1))
                        End If

                        If Not tmpVar Is Nothing Then
                            Array.Clear(tmpVar, 0, tmpVar.Length)
                            tmpVar = Nothing
                        End If

                    End If

                    Dim lEvent As New ltConsoleEventArgs(hash)
                    ' The query is parsed before the form name is checked, so a link without a
                    ' form name still builds the table and then leaves.
                    If data(1) Is Nothing Then Exit Sub
                    ' Form names are compared in lower case; frmoutput opens the computer window.
                    Select Case data(1).ToLower()
                        Case "frmclient"
                            objFrmMain.OpenWindow_Clients(sender, lEvent)
                        Case "frmlocation"
                            objFrmMain.OpenWindow_Location(sender, lEvent)
                        Case "frmoutput"
                            objFrmMain.OpenWindow_Computer(sender, lEvent)
                        Case "frmusers"
                            objFrmMain.OpenWindow_Users(sender, lEvent)
                        Case "frmgroup"
                            objFrmMain.OpenWindow_Group(sender, lEvent)
                        Case "frmscripts"
                            objFrmMain.OpenWindow_Script(sender, lEvent)
                    End Select

                    hash.Clear()
                    hash = Nothing
                Case "tip"

            End Select
            Array.Clear(data, 0, data.Length)
            data = Nothing
        Else

        End If
    End Sub
#Region "Display Menu"
    ''' <summary>
    ''' Redraws the menu for m_Phase; an unknown or zero phase shows the main menu.
    ''' </summary>
    Private Sub displayMenu()
        Select Case (m_Phase)
            Case Phase.MainMenu
                displayMainMenu()
                Exit Select
            Case Phase.PcMenu
                displayPcMenu()
                Exit Select
            Case Phase.CmdMenu
                displayCmdMenu()
                Exit Select
            Case Phase.ClientMenu
                displayClientMenu()
                Exit Select
            Case Phase.LocationMenu
                displayLocationMenu()
                Exit Select
            Case Else
                displayMainMenu()
                Exit Select
        End Select
    End Sub
    ''' <summary>
    ''' Each display method writes its menu and then sets both the window caption and m_Phase, so
    ''' the next typed line is read against the menu just shown.
    ''' </summary>
    Private Sub displayMainMenu()
        objFrmConsole.AddLine()
        objFrmConsole.AddLine("[ <font color=blue>Main Menu</font> ]")
        objFrmConsole.AddLine(Divider)
        objFrmConsole.AddLine("  <font color=white>1</font> ) Select a Computer To Issue Commands")
        objFrmConsole.AddLine("  <font color=white>2</font> ) Select a Client                    ")
        objFrmConsole.AddLine("  <font color=white>3</font> ) Select a Location                  ")
        objFrmConsole.AddLine("  <hr width=200 align=left>")
        objFrmConsole.AddLine("  <font color=white>M</font> ) Redisplay Current Menu")
        objFrmConsole.AddLine("  <font color=white>C</font> ) Clear Console Output")
        objFrmConsole.AddLine("  <font color=white>H</font> ) Hide Console Window")
        objFrmConsole.AddLine("  <font color=white>X</font> ) Exit the system")
        objFrmConsole.AddLine(Divider)
        Me.Text = "Status - Main Menu"
        m_Phase = Phase.MainMenu
    End Sub
    ''' <summary>
    ''' Lists the cached computers two per line through getStrMsg, followed by 0 for all computers
    ''' and B for back.
    ''' </summary>
    Private Sub displayPcMenu()
        objFrmConsole.AddLine()
        objFrmConsole.AddLine("[ PC Selection ]")
        objFrmConsole.AddLine(Divider)
        Dim strMsg As String = ""
        strMsg = getStrMsg(objCache.Computers)
        If strMsg <> "" Then
            objFrmConsole.AddLine("<pre>" & strMsg & "</pre>")
            strMsg = ""
        End If
        objFrmConsole.AddLine("  0 ) All Computers                      ")
        objFrmConsole.AddLine("  B ) Back" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        objFrmConsole.AddLine()
        objFrmConsole.AddLine("Select a PC in which to Issue Commands")
        Me.Text = "Status - Computer Selection"
        m_Phase = Phase.PcMenu
    End Sub

    ''' <summary>
    ''' Same layout as the computer menu, built over objCache.Clients and without an all-targets
    ''' entry.
    ''' </summary>
    Private Sub displayClientMenu()
        objFrmConsole.AddLine()
        objFrmConsole.AddLine("[ Client Selection ]")
        objFrmConsole.AddLine(Divider)
        Dim strMsg As String = ""
        strMsg = getStrMsg(objCache.Clients)
        If strMsg <> "" Then
            objFrmConsole.AddLine("<pre>" & strMsg & "</pre>")
            strMsg = ""
        End If
        objFrmConsole.AddLine("  B ) Back" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)

        objFrmConsole.AddLine()
        objFrmConsole.AddLine("Select a Client in which to Issue Commands")
        Me.Text = "Status - Select a Client"
        m_Phase = Phase.ClientMenu
    End Sub
    ''' <summary>
    ''' Lists locations two per line, grouped under client headers. Each location's client is found
    ''' with one query per location, which defaults to -9999 when missing, and getClientName maps it
    ''' with "Not Selected" as fallback. Hashtable order is arbitrary, so only consecutive locations
    ''' of the same client share a header, and a client can get more than one header.
    ''' </summary>
    Private Sub displayLocationMenu()
        objFrmConsole.AddLine()
        objFrmConsole.AddLine("[ Location Selection ]")
        objFrmConsole.AddLine(Divider)
        Dim strMsg As String = ""
        Dim entryLine As String = ""
        Dim tmpStr As String = ""
        Dim lastClient As String = ""
        Dim d As DictionaryEntry
        For Each d In objCache.Locations
            If entryLine = "" Then
                Try
                    ' A failed lookup is ignored and leaves tmpStr holding the previous location's
                    ' client, so the entry joins that group.
                    tmpStr = getClientName(CInt(objDB.GetValue("select ClientID from locations where LocationID = " & CInt(d.Key), "-9999")), "Not Selected")
                Catch
                End Try
                ' A header is written only when the client differs from that of the previous
                ' entry.
                If tmpStr <> lastClient Then
                    lastClient = tmpStr
                    strMsg &= ControlChars.NewLine & Space(5) & "[ " & tmpStr & " ]" & ControlChars.NewLine
                End If
                entryLine = Space(5) & d.Key.ToString & " ) " & d.Value.ToString()
                strMsg &= entryLine
            Else
                Try
                    tmpStr = getClientName(CInt(objDB.GetValue("select ClientID from locations where LocationID = " & CInt(d.Key), "-9999")), "Not Selected")
                Catch
                End Try

                ' A new client ends the half-filled line with a blank line and a header. Clearing
                ' entryLine makes the next entry start a new left column.
                If tmpStr <> lastClient Then
                    lastClient = tmpStr
                    strMsg &= ControlChars.NewLine & ControlChars.NewLine & Space(5) & "[ " & tmpStr & " ]" & ControlChars.NewLine
                    entryLine = ""
                End If
                If entryLine = "" Then
                    ' Left column: keys are right-aligned in five characters, so key "7" gets four
                    ' spaces.
                    entryLine = Space(5 - Len(d.Key.ToString)) & d.Key.ToString & " ) " & d.Value.ToString()
                    strMsg &= entryLine
                Else
                    ' Right column: the padding puts the end of the key at character 30. With
                    ' entryLine "     7 ) Lab" (12 characters) and key "12", Space(30 - 12 - 2)
                    ' adds 16 spaces. A left entry wider than the column makes the count negative,
                    ' and Space throws.
                    strMsg &= Space(30 - entryLine.Length - Len(d.Key.ToString)) & d.Key.ToString & " ) " & d.Value.ToString()
                    strMsg &= ControlChars.NewLine
                    entryLine = ""
                End If
            End If
        Next d
        ' The output goes inside pre tags so the space padding keeps its columns in the HTML view.
        If strMsg <> "" Then
            objFrmConsole.AddLine("<pre>" & strMsg & "</pre>")
            strMsg = ""
            entryLine = ""
        End If
        objFrmConsole.AddLine("  B ) Back" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        objFrmConsole.AddLine()
        objFrmConsole.AddLine("Select a Location in which to Issue Commands")
        Me.Text = "Status - Select a Location"
        m_Phase = Phase.LocationMenu
        strMsg = Nothing
        entryLine = Nothing
        tmpStr = Nothing
        lastClient = Nothing
    End Sub

    ''' <summary>
    ''' Lists the cached commands and titles the prompt from m_intConsoleID: all computers, a client
    ''' or location name looked up from m_intComputerID, or otherwise a computer name.
    ''' </summary>
    Private Sub displayCmdMenu()
        objFrmConsole.AddLine()
        objFrmConsole.AddLine("[ Available Commands ]")
        objFrmConsole.AddLine(Divider)
        Dim strMsg As String = ""
        strMsg = getStrMsg(objCache.Commands)
        If strMsg <> "" Then
            objFrmConsole.AddLine("<pre>" & strMsg & "</pre>")
            strMsg = ""
        End If
        objFrmConsole.AddLine("  B ) Back" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        objFrmConsole.AddLine()

        If m_intConsoleID = CInt(modConsole.ConsoleCmdTypes.AllComputers) Then
            objFrmConsole.AddLine("Select a command to Issue to All Computers")
            Me.Text = "Status - Issue a command to All Computers"
        ElseIf m_intConsoleID = CInt(modConsole.ConsoleCmdTypes.ClientComputers) Then
            ' For client and location consoles m_intComputerID holds the client or location id, so
            ' it is looked up as that kind of name.
            Dim clientName As String = modDBaseHelper.getClientName(m_intComputerID, "Not Selected")
            objFrmConsole.AddLine("Select a command to Issue to " & clientName)
            Me.Text = "Status - Issue a command to " & clientName
            clientName = Nothing
        ElseIf m_intConsoleID = CInt(modConsole.ConsoleCmdTypes.LocationComputers) Then
            Dim locationName As String = modDBaseHelper.getLocationName(m_intComputerID, "Not Selected")
            objFrmConsole.AddLine("Select a command to Issue to " & locationName)
            Me.Text = "Status - Issue a command to " & locationName
            locationName = Nothing
        Else
            Dim computerName As String = modDBaseHelper.getComputerName(m_intComputerID)
            objFrmConsole.AddLine("Select a command to Issue to " & computerName)
            Me.Text = "Status - Issue a command to " & computerName
            computerName = Nothing
        End If
        m_Phase = Phase.CmdMenu
        strMsg = Nothing
    End Sub
#End Region
    ''' <summary>
    ''' Handles one line of typed input. sender must be a TextBox; the cast sits outside the Try, so
    ''' another type throws to the caller. The lower-cased text is matched against the options of
    ''' the current phase, and M, C, H and X are handled in every phase. After dispatch the line
    ''' goes into the history and the box is cleared; an exception inside the Try skips both and is
    ''' ignored.
    ''' </summary>
    Private Sub MenuHandler(ByVal sender As Object, ByVal e As EventArgs)
        Dim inputText As TextBox = DirectCast(sender, TextBox)
        Dim intTmpCmdID As Integer

        Try
            Select Case (m_Phase)
                Case Phase.MainMenu

                    Select Case (inputText.Text.ToLower())

                        Case "1"
                            displayPcMenu()
                            Exit Select
                        Case "2"
                            displayClientMenu()
                            Exit Select
                        Case "3"
                            displayLocationMenu()
                            Exit Select
                        Case "m"
                            displayMenu()
                            Exit Select
                        Case "c"
                            Me.ltConsole.Clear()
                            Exit Select
                        Case "h"
                            Me.Hide()
                            Exit Select
                        Case "x"
                            displayMainMenu()
                            Exit Select
                    End Select

                    Exit Select
                Case Phase.PcMenu
                    Select Case (inputText.Text.ToLower())

                        ' 0 targets all computers: m_intComputerID is reset to 0 and the console
                        ' type records that no single id applies.
                        Case "0"
                            m_intComputerID = 0
                            m_intConsoleID = modConsole.ConsoleCmdTypes.AllComputers
                            displayCmdMenu()
                            Exit Select
                        Case "b"
                            ' B sets the phase before redrawing, because displayMenu draws
                            ' whatever m_Phase holds.
                            m_Phase = Phase.MainMenu
                            displayMenu()
                            Exit Select
                        Case "m"
                            displayMenu()
                            Exit Select
                        Case "c"
                            Me.ltConsole.Clear()
                            Exit Select
                        Case "h"
                            Me.Hide()
                            Exit Select
                        Case "x"
                            displayMainMenu()
                            Exit Select
                        ' Any other input is taken as a computer id without checking the cache.
                        ' Text that is not a number makes CInt throw, which is ignored and leaves
                        ' the menu unchanged.
                        Case Else
                            Try
                                m_intComputerID = CInt(inputText.Text)
                                displayCmdMenu()
                            Catch

                            End Try
                            Exit Select
                    End Select
                    Exit Select
                Case Phase.ClientMenu

                    Select Case (inputText.Text.ToLower())
                        Case "b"
                            m_Phase = Phase.MainMenu
                            displayMenu()
                            Exit Select
                        Case "m"
                            displayMenu()
                            Exit Select
                        Case "c"
                            Me.ltConsole.Clear()
                            Exit Select
                        Case "h"
                            Me.Hide()
                            Exit Select
                        Case "x"
                            displayMainMenu()
                            Exit Select
                        Case Else
                            Try
                                ' A client id is accepted only if the client cache holds that key.
                                ' Unknown ids do nothing, and a non-number throws and is ignored.
                                If objCache.Clients.ContainsKey(CInt(inputText.Text)) Then
                                    m_intComputerID = CInt(inputText.Text)
                                    m_intConsoleID = modConsole.ConsoleCmdTypes.ClientComputers

                                    displayCmdMenu()
                                End If
                            Catch

                            End Try
                            Exit Select
                    End Select
                    Exit Select
                Case Phase.LocationMenu
                    Select Case (inputText.Text.ToLower())
                        Case "b"
                            m_Phase = Phase.MainMenu
                            displayMenu()
                            Exit Select
                        Case "m"
                            displayMenu()
                            Exit Select
                        Case "c"
                            Me.ltConsole.Clear()
                            Exit Select
                        Case "h"
                            Me.Hide()
                            Exit Select
                        Case "x"
                            displayMainMenu()
                            Exit Select
                        Case Else

                            Try
                                ' Same check, against the location cache. Here, unlike the other
                                ' menus, a conversion error is shown in a message box.
                                If objCache.Locations.ContainsKey(CInt(inputText.Text)) Then
                                    m_intComputerID = CInt(inputText.Text)
                                    m_intConsoleID = modConsole.ConsoleCmdTypes.LocationComputers

                                    displayCmdMenu()
                                End If
                            Catch ex As Exception
                                MsgBox(ex.Message)
                            End Try
                            Exit Select
                    End Select
                    Exit Select
                Case Phase.CmdMenu
                    Select Case (inputText.Text.ToLower())
                        Case "b"
                            ' B returns to the selection menu that led here, based on the console
                            ' type; all-computer and single-computer consoles both return to the
                            ' computer menu.
                            Select Case m_intConsoleID
                                Case modConsole.ConsoleCmdTypes.AllComputers
                                    m_Phase = Phase.PcMenu
                                Case modConsole.ConsoleCmdTypes.ClientComputers
                                    m_Phase = Phase.ClientMenu
                                Case modConsole.ConsoleCmdTypes.LocationComputers
                                    m_Phase = Phase.LocationMenu
                                Case Else
                                    m_Phase = Phase.PcMenu
                            End Select
                            displayMenu()
                            Exit Select
                        Case "m"
                            displayMenu()
                            Exit Select
                        Case "c"
                            Me.ltConsole.Clear()
                            Exit Select
                        Case "h"
                            Me.Hide()
                            Exit Select
                        Case "x"
                            displayMainMenu()
                            Exit Select
                        Case Else
                            Try
                                ' A command is sent only if its number is a key of the command
                                ' cache. The target is m_intComputerID, interpreted through
                                ' m_intConsoleID, and intTmpCmdID is zeroed before each call.
                                If objCache.Commands.ContainsKey(CInt(inputText.Text)) Then
                                    ' Check to see if we have parameters and separate them.
                                    If InStr(inputText.Text, " ") <> 0 Then
                                        intTmpCmdID = 0
                                        ' The parameters are the text from the first space onward,
                                        ' so the string passed keeps its leading space.
                                        sendCommand(m_intComputerID, CInt(inputText.Text), inputText.Text.Substring(inputText.Text.IndexOf(Char.Parse(" "))), m_intConsoleID, False, 0, "", False, False, False, 0, 0, "", "", intTmpCmdID)
                                    Else
                                        intTmpCmdID = 0
                                        sendCommand(m_intComputerID, CInt(inputText.Text), "", m_intConsoleID, False, 0, "", False, False, False, 0, 0, "", "", intTmpCmdID)
                                    End If
                                End If
                            Catch

                            End Try
                            Exit Select
                    End Select
                    Exit Select
                Case Else
                    Select Case (inputText.Text.ToLower())
                        Case "m"
                            displayMenu()
                            Exit Select
                        Case "c"
                            Me.ltConsole.Clear()
                            Exit Select
                        Case "h"
                            Me.Hide()
                            Exit Select
                        Case "x"
                            displayMainMenu()
                            Exit Select
                    End Select
            End Select

            ' The history keeps each distinct line once: a repeat is moved to the end, so typing
            ' "1", "2", "1" leaves ["2", "1"], and m_LastCmdID points at the newest entry.
            If m_LastCommands.Contains(inputText.Text) Then
                m_LastCommands.RemoveAt(m_LastCommands.IndexOf(inputText.Text))
                m_LastCommands.Add(inputText.Text)
            Else
                m_LastCommands.Add(inputText.Text)
            End If
            m_LastCmdID = m_LastCommands.Count - 1
            inputText.Clear()
            inputText = Nothing
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Formats a Hashtable as two entries per line for the menus. The first entry of a pair gets
    ''' five leading spaces; the second is padded so that its key ends at character 50, and then a
    ''' newline follows. For key "3" with value "Reboot" the left part is 15 characters, so a right
    ''' key "14" gets 50 - 15 - 2 = 33 spaces. An odd count leaves the last line without a newline,
    ''' and an empty table returns an empty string, which callers skip.
    ''' </summary>
    Private Function getStrMsg(ByVal table As Hashtable) As String
        Dim ret As String
        Dim entryLine As String = ""
        ret = ""

        Dim d As DictionaryEntry
        For Each d In table
            If entryLine = "" Then
                entryLine = Space(5) & d.Key.ToString() & " ) " & d.Value.ToString()
                ret &= entryLine
            ElseIf entryLine = "" Then
                entryLine = Space(5 - Len(d.Key.ToString)) & d.Key.ToString & " ) " & d.Value.ToString()
                ret &= entryLine
            Else
                ret &= Space(50 - entryLine.Length - Len(d.Key.ToString)) & d.Key.ToString & " ) " & d.Value.ToString()
                ret &= ControlChars.NewLine
                entryLine = ""
            End If
        Next d
        entryLine = Nothing
        Return ret
    End Function

    ''' <summary>
    ''' Enables and starts tmrCommand; any error from the timer is ignored.
    ''' </summary>
    Friend Sub startCommandTimer()
        Try
            Me.tmrCommand.Enabled = True
            Me.tmrCommand.Start()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Writes a full line to ltConsole. It is skipped once the control is disposed, and any write
    ''' error is swallowed, so a failure never reaches callers such as the poll.
    ''' </summary>
    Friend Sub AddLine(Optional ByVal Text As String = "")
        Try
            If Not ltConsole.IsDisposed Then
                ltConsole.WriteLine(Text)
            End If
        Catch
        End Try
    End Sub


    ''' <summary>
    ''' Writes text without ending the line; unlike AddLine, errors from the write propagate to the
    ''' caller.
    ''' </summary>
    Friend Sub Add(ByVal Text As String)
        If Not ltConsole.IsDisposed Then
            ltConsole.Write(Text)
        End If
    End Sub
    Private m_tTip As ToolTip

    ''' <summary>
    ''' Wraps a value in double quotes for a Windows command line so that it arrives as one
    ''' argument. Backslashes are counted and written only once the next character is known: before
    ''' a quote they are doubled plus one extra that escapes the quote, before other characters they
    ''' stay as they are, and at the end they are doubled so they do not escape the closing quote.
    ''' For example, a\"b becomes "a\\\"b", and an empty value becomes "".
    ''' </summary>
    Private Shared Function QuoteArgument(ByVal value As String) As String
        Dim sb As New System.Text.StringBuilder("""")
        Dim backslashes As Integer = 0
        For Each c As Char In value
            If c = "\"c Then
                backslashes += 1
            ElseIf c = """"c Then
                sb.Append("\"c, backslashes * 2 + 1)
                sb.Append(c)
                backslashes = 0
            Else
                sb.Append("\"c, backslashes)
                sb.Append(c)
                backslashes = 0
            End If
        Next
        sb.Append("\"c, backslashes * 2)
        sb.Append(""""c)
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Polls for completed commands. The guard keeps ticks from overlapping, and the Finally block
    ''' clears it on every exit, including Exit Sub. Each returned row is handled in its own Try, so
    ''' a failure is logged and the next row still runs. Routing tries, in order, a command plugin,
    ''' a prompt window and a redirector, and otherwise prints the output and refreshes the window.
    ''' Tunnel handling for command 127, id removal and watcher cleanup then run for each row that
    ''' gets that far.
    ''' </summary>
    Private Sub tmrCommand_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrCommand.Tick

        If m_inLoop Then
            Exit Sub
        End If

        m_inLoop = True
        Try
            Dim s_CmdStatus As DataSet
            Dim data As DataRow

            If m_ActiveCommands IsNot Nothing AndAlso m_ActiveCommands <> "" Then

                'Check for completed commands
                txtInput.Text = m_ActiveCommands.TrimEnd(Char.Parse(","))
                ' Rows come back only for ids in m_ActiveCommands whose Status is above 2, joined
                ' to their computer. The columns by position are: 0 output, 1 command id, 2
                ' computer id, 3 command number, 4 parameters, 5 local address, 6 router address
                ' and 7 computer name. The rest of the method relies on these indexes. For
                ' "12,15," the IN list is 12,15.
                s_CmdStatus = objDB.ExecuteDataTable("select commands.output, commands.CmdID, commands.ComputerID,commands.Command, commands.Parameters,computers.LocalAddress,computers.RouterAddress,computers.Name from commands join computers on computers.computerid=commands.computerid where Status > 2 and CmdID in (" & m_ActiveCommands.TrimEnd(Char.Parse(",")) & ")")

                If s_CmdStatus IsNot Nothing Then
                    If s_CmdStatus.Tables(0).Rows.Count > 0 Then
                        For Each data In s_CmdStatus.Tables(0).Rows
                            Try
                                ' Output that begins with -9999 skips all routing and display, but
                                ' such rows still go through the tunnel check and are removed from
                                ' the pending list below.
                                If InStr(data(0).ToString(), "-9999") <> 1 Then
                                    If Not data(0).ToString() Is Nothing Then
                                        ' A plugin registered for the command number takes
                                        ' precedence over every other route.
                                        If objPlugin IsNot Nothing AndAlso objPlugin.CommandPlugin IsNot Nothing AndAlso objPlugin.CommandPlugin.ContainsKey(CInt(data(3))) Then
                                            Try

                                                Dim cmd As IControlCommand = CType(objPlugin.CommandPlugin(CInt(data(3))), IControlCommand)
                                                Dim f As System.Windows.Forms.Form = Nothing
                                                ' The m_ActiveWindows entry is consumed here. The
                                                ' form found through g_OpenWindows becomes the last
                                                ' argument to ProcessCommand and may be Nothing.
                                                If m_ActiveWindows.ContainsKey(CInt(data(1))) Then
                                                    Dim sKey As String = m_ActiveWindows(CInt(data(1))).ToString()
                                                    If g_OpenWindows.List.ContainsKey(sKey) Then
                                                        If TypeOf g_OpenWindows.List(sKey) Is System.Windows.Forms.Form Then
                                                            f = DirectCast(g_OpenWindows.List(sKey), System.Windows.Forms.Form)
                                                            If Not f.IsDisposed Then
                                                                f = Nothing
                                                            End If
                                                        End If
                                                    End If
                                                    m_ActiveWindows.Remove(CInt(data(1)))

                                                End If

                                                ' Whatever text the plugin returns is written to the
                                                ' console.
                                                AddLine(cmd.ProcessCommand(data(0).ToString(), CInt(data(1)), CInt(data(2)), data(4).ToString(), data(5).ToString(), data(6).ToString(), data(7).ToString(), f))
                                                f = Nothing
                                                cmd = Nothing

                                            Catch ex As Exception
                                                g_Logger.LogEventHandler("Console Timer1.1 ", ex)
                                            End Try
                                        ElseIf m_CommandPrompts.ContainsKey(CInt(data(1))) Then
                                            'Display configurable menu for system (web control center for example)
                                            Try
                                                ' Prompt route: if the window named in
                                                ' m_CommandPrompts is open, the output goes to
                                                ' ComputerCMDPrompt for that frmOutput and its
                                                ' pending list is refreshed; if it is not open, the
                                                ' output is printed to the console instead. A window
                                                ' of another type makes CType throw, which is
                                                ' logged.
                                                Dim fname As String = m_CommandPrompts(data(1)).ToString()
                                                If g_OpenWindows.List.ContainsKey(fname) Then
                                                    Dim objFrmTmp As frmOutput
                                                    objFrmTmp = CType(g_OpenWindows.List(fname), frmOutput)

                                                    ' A disposed form jumps straight to the removal at
                                                    ' skipPrompt.
                                                    If objFrmTmp.IsDisposed Then
                                                        GoTo skipPrompt
                                                    End If
                                                    modUtil.ComputerCMDPrompt(data(0).ToString(), objFrmTmp)

                                                    ' BeginInvoke queues the refresh on the form's
                                                    ' message loop instead of running it inside this
                                                    ' tick.
                                                    objFrmTmp.BeginInvoke(New MethodInvoker(AddressOf objFrmTmp.fillPendingCommands))
                                                Else
                                                    AddLine(getTable(getTimeStamp() & "[ Output for " & getFormLink(getComputerName(CInt(data(2))), "frmOutput", "ComputerID=" & CStr(data(2))) & " <font class=Command>" & getCommandName(CInt(data(3))) & "</font> ] #" & CStr(data(1)), data(0).ToString(), True))
                                                End If
                                            Catch ex As Exception
                                                g_Logger.LogEventHandler("Console Timer1.2 ", ex)
                                            End Try
skipPrompt:
                                            ' Reached after success, after an error and through
                                            ' the GoTo, so a prompt entry is removed once its
                                            ' result is handled in any way.
                                            m_CommandPrompts.Remove(CInt(data(1)))
                                        ElseIf m_ActiveRedir.ContainsKey(CInt(data(1))) Then
                                            ' Redirect route. Known failure phrases in the output
                                            ' raise a message box over the main window, and the
                                            ' row then continues with the steps below.
                                            If data(0).ToString().Contains("User Denied") OrElse data(0).ToString().Contains("VNC is Disabled") Then
                                                System.Windows.Forms.MessageBox.Show(CType(objFrmMain, System.Windows.Forms.IWin32Window), data(0).ToString(), "User Denied", MessageBoxButtons.OK)
                                            ElseIf data(0).ToString().Contains("already connected") Then
                                                System.Windows.Forms.MessageBox.Show(CType(objFrmMain, System.Windows.Forms.IWin32Window), data(0).ToString(), "User Connected", MessageBoxButtons.OK)
                                            ElseIf data(0).ToString().Contains("Could not be started") Then
                                                System.Windows.Forms.MessageBox.Show(CType(objFrmMain, System.Windows.Forms.IWin32Window), data(0).ToString(), "VNC Failed", MessageBoxButtons.OK)
                                            End If
                                            ' Only one redirect launches at a time: while
                                            ' m_RedirConnected is set, later redirect rows are
                                            ' neither printed nor launched.
                                            If Not m_RedirConnected Then
                                                AddLine(getTable(getTimeStamp() & "[ Output for " & getFormLink(getComputerName(CInt(data(2))), "frmOutput", "ComputerID=" & CStr(data(2))) & " <font class=Command>" & getCommandName(CInt(data(3))) & "</font> ] #" & CStr(data(1)), data(0).ToString(), True))


                                                Dim strClientHost As String = ""
                                                Dim strClientPort As String = ""
                                                ' A launch happens only for output containing ",
                                                ' connect to " (matched in lower case). The last
                                                ' space-separated token is split on ":" into host
                                                ' and port, so output ending in srv:5901 gives host
                                                ' srv and port 5901.
                                                If InStr(data(0).ToString().ToLower(), ", connect to ") > 0 Then
                                                    m_RedirConnected = True
                                                    Dim tmpCredentials() As String = modUtil.SplitString(data(0).ToString(), " ")
                                                    Dim tmpConnectInfo() As String = modUtil.SplitString(tmpCredentials.GetValue(tmpCredentials.Length - 1).ToString(), ":")
                                                    Dim strHost As String = objConfig.ServerName
                                                    Try
                                                        If Not CBool(objConfig.Prop("RedirectorUsesServer", "True")) Then
                                                            strHost = tmpConnectInfo.GetValue(0).ToString()
                                                        Else
                                                            If strHost = "127.0.0.1" Then
                                                                strHost = tmpConnectInfo.GetValue(0).ToString()
                                                            End If
                                                            If objConfig.ServerName.ToLower.StartsWith("http") AndAlso objConfig.ServerName.ToLower.Contains("://") Then
                                                                strHost = objConfig.ServerName.Substring(objConfig.ServerName.IndexOf("://") + 3)
                                                                If strHost.ToLower.Contains(":") Then
                                                                    strHost = strHost.Substring(0, strHost.IndexOf(":"))
                                                                End If
                                                            End If

                                                        End If
                                                    Catch ex As Exception
                                                    End Try
                                                    strClientPort = tmpConnectInfo.GetValue(1).ToString()



                                                    Dim objFrmOut As frmOutput = Nothing
                                                    Try
                                                        ' Command 209 starts a VNC viewer from the
                                                        ' application folder against host::port; other
                                                        ' commands run the redirector program described in
                                                        ' m_ActiveRedir.
                                                        If CInt(data(3)) = 209 Then ' Run VNC 
                                                            Dim ViewerName As String = "uvncviewer.exe"
                                                            objConfig.buildVNCargs()
                                                            modMain.ConfigVNC(strHost, strClientPort)
                                                            Dim VNCOptions As String = objConfig.Windows("VNCOptions").ToString()
                                                            ' The viewer and options are overridden in order, so
                                                            ' later matches win. OldLabVNCProg replaces the
                                                            ' viewer, and OldLabVNCArgs replaces the options
                                                            ' unless it is "1". Then, with MACVNC enabled,
                                                            ' mobiles and MACs get their own viewer and options,
                                                            ' and with UNIXVNC enabled, Unix computers do.
                                                            If objConfig.Prop("OldLabVNCProg", "").ToString() <> "" Then
                                                                ViewerName = objConfig.Prop("OldLabVNCProg", "").ToString()
                                                            End If
                                                            If objConfig.Prop("OldLabVNCArgs", "1").ToString() <> "1" Then
                                                                VNCOptions = objConfig.Prop("OldLabVNCArgs", "").ToString()
                                                            End If
                                                            If CBool(objConfig.Prop("MACVNC", "True")) Then
                                                                If objCache.Mobiles.Contains(CInt(data(2))) Then
                                                                    ViewerName = "vncview33.exe"
                                                                    VNCOptions = objConfig.Prop("MOBILEVNCARGS", "/encoding raw ") & " "
                                                                End If
                                                                If objCache.MACs.Contains(CInt(data(2))) Then
                                                                    ViewerName = "uvncviewer.exe"
                                                                    VNCOptions = objConfig.Prop("MACVNCARGS", "") & " "
                                                                End If
                                                            End If
                                                            If CBool(objConfig.Prop("UNIXVNC", "True")) Then
                                                                If objCache.Unix.Contains(CInt(data(2))) Then
                                                                    ViewerName = "uvncviewer.exe"
                                                                    VNCOptions = objConfig.Prop("UNIXVNCARGS", "/encoding zywrle")
                                                                End If
                                                            End If
                                                            Try
                                                                ' A missing viewer stops the launch with a message.
                                                                ' Exit Sub leaves the whole tick, so the remaining
                                                                ' rows wait for the next poll and this id stays
                                                                ' pending.
                                                                If Not File.Exists(Application.StartupPath & "\" & ViewerName) Then
                                                                    MsgBox("Could not Find the VNC Viewer, please restart the Control Center as Administrative user.")
                                                                    Exit Sub
                                                                End If
                                                            Catch
                                                            End Try

                                                            Dim strLocalHost As String = ""
                                                            Dim strLocalPort As String = ""
                                                            Dim ProgVars As String() = Nothing
                                                            ' The m_ActiveRedir entry is split on "~": part 0 is
                                                            ' the local port and part 5 the local host, and both
                                                            ' are recorded in the process watcher. An entry too
                                                            ' short for part 5 leaves the host empty.
                                                            If m_ActiveRedir.Item(CInt(data(1))).ToString().IndexOf("~") > -1 Then
                                                                Try
                                                                    ProgVars = modUtil.SplitString(m_ActiveRedir.Item(CInt(data(1))).ToString(), "~")
                                                                    strLocalPort = ProgVars(0)
                                                                    strLocalHost = ProgVars(5)
                                                                Catch
                                                                End Try
                                                            End If
                                                            Try
                                                                ' Only users who hold ViewDevicePasswords see the
                                                                ' options in the logged command line; the viewer
                                                                ' itself receives them either way.
                                                                If VNCOptions.Length > 0 Then
                                                                    If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.ViewDevicePasswords) Then
                                                                        AddLine(getTimeStamp() & "Trying to run: <font color=green>" & Application.StartupPath & "\" & ViewerName & " " & VNCOptions & " " & strHost & "::" & strClientPort & "</font>")
                                                                    Else
                                                                        AddLine(getTimeStamp() & "Trying to run: <font color=green>" & Application.StartupPath & "\" & ViewerName & " " & strHost & "::" & strClientPort & "</font>")
                                                                    End If

                                                                    ' The target is quoted as one argument. The watcher
                                                                    ' records the computer id, command id and process
                                                                    ' id, plus the exact program and arguments launched;
                                                                    ' launches with options store "LabVNC" in the port
                                                                    ' field.
                                                                    Dim vncTarget As String = QuoteArgument(strHost & "::" & strClientPort)
                                                                    Dim iProcId As Integer = RunProcess(Application.StartupPath & "\" & ViewerName, VNCOptions & " " & vncTarget)
                                                                    m_ProcessWatchers.Add(New clsProcessWatcher(CInt(data(2)), CInt(data(1)), iProcId, -1, "LabVNC", strLocalHost, System.Windows.Forms.Application.StartupPath & "\" & ViewerName, VNCOptions & " " & vncTarget))
                                                                Else
                                                                    AddLine(getTimeStamp() & "Trying to run: <font color=green>" & Application.StartupPath & "\" & ViewerName & " " & strHost & "::" & strClientPort & "</font>")
                                                                    Dim vncTarget As String = QuoteArgument(strHost & "::" & strClientPort)
                                                                    Dim iProcId As Integer = RunProcess(Application.StartupPath & "\" & ViewerName, vncTarget)
                                                                    m_ProcessWatchers.Add(New clsProcessWatcher(CInt(data(2)), CInt(data(1)), iProcId, -1, strLocalPort, strLocalHost, System.Windows.Forms.Application.StartupPath & "\" & ViewerName, vncTarget))
                                                                End If
                                                            Catch ex As Exception
                                                                modUtil.LogEvent("Failed to connect VNC " & ex.Message)
                                                            End Try
                                                            ViewerName = Nothing
                                                            VNCOptions = Nothing
                                                        Else
                                                            'Run default redirector app
                                                            Dim PA() As String = Nothing
                                                            Dim LocalPort As String = ""
                                                            Dim tmpPA As String = ""

                                                            ' The redirector description parts are: 0 local
                                                            ' port, 1 computer id, 2 program (a leading "!" is
                                                            ' dropped), 3 argument text, and 5 the host given to
                                                            ' the watcher. Without a "~" nothing is run.
                                                            If m_ActiveRedir.Item(CInt(data(1))).ToString().IndexOf("~") > -1 Then
                                                                PA = modUtil.SplitString(m_ActiveRedir.Item(CInt(data(1))).ToString(), "~")
                                                                LocalPort = PA(0)
                                                                Dim strLocalHost As String = ""
                                                                Dim strCmd As String = ""

                                                                strCmd = PA(2)

                                                                strLocalHost = PA(3)
                                                                If strCmd.StartsWith("!") Then
                                                                    strCmd = strCmd.Substring(1)
                                                                End If
                                                                Dim ComputerID As Integer = CInt(data(2))
                                                                If PA.Length > 2 Then
                                                                    ComputerID = CInt(PA(1))
                                                                End If

                                                                If strCmd <> "" Then
                                                                    ' When the program or its arguments contain "%",
                                                                    ' placeholders are filled from a table seeded with
                                                                    ' the VNC options, host, port and start path.
                                                                    ' LoadVariables then adds values for the computer,
                                                                    ' its location and its client, and ReplaceVariables
                                                                    ' applies them. Environment variables are expanded
                                                                    ' afterwards for every non-empty program.
                                                                    If strCmd.IndexOf("%") > -1 OrElse strLocalHost.IndexOf("%") > -1 Then
                                                                        Dim tmpHash As New Hashtable
                                                                        tmpHash.Add("%VNCOptions%", objConfig.Windows("VNCOptions").ToString())
                                                                        tmpHash.Add("%LocalIP1%", strHost)
                                                                        tmpHash.Add("%LocalPort1%", strClientPort)
                                                                        tmpHash.Add("%startpath%", Application.StartupPath)
                                                                        modMain.ConfigVNC(strHost, strClientPort)
                                                                        LoadVariables(tmpHash, ComputerID, 1, objDB.Conn, "%")
                                                                        LoadVariables(tmpHash, ComputerID, 7, objDB.Conn, "%")
                                                                        LoadVariables(tmpHash, ComputerID, 8, objDB.Conn, "%")
                                                                        LoadVariables(tmpHash, ComputerID, 10, objDB.Conn, "%")
                                                                        LoadVariables(tmpHash, getLocationID(ComputerID, objDB), 3, objDB.Conn, "%")
                                                                        LoadVariables(tmpHash, getLocationID(ComputerID, objDB), 12, objDB.Conn, "%")
                                                                        LoadVariables(tmpHash, getClientID(ComputerID, objDB), 2, objDB.Conn, "%")
                                                                        LoadVariables(tmpHash, getClientID(ComputerID, objDB), 11, objDB.Conn, "%")
                                                                        strCmd = ReplaceVariables(strCmd, tmpHash)
                                                                        strLocalHost = ReplaceVariables(strLocalHost, tmpHash)
                                                                        tmpHash.Clear()
                                                                        tmpHash = Nothing
                                                                        ComputerID = 0
                                                                    End If
                                                                    strCmd = Environment.ExpandEnvironmentVariables(strCmd)
                                                                    strLocalHost = Environment.ExpandEnvironmentVariables(strLocalHost)

                                                                    If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.ViewDevicePasswords) OrElse tmpPA.Length < 1 Then
                                                                        AddLine(getTimeStamp() & "Trying to run: <font color=green>" & strCmd & "</font>")
                                                                    Else
                                                                        AddLine(getTimeStamp() & "Trying to run: <font color=green>" & tmpPA & "</font>")
                                                                    End If
                                                                    ' The command line actually run is the filled
                                                                    ' program with the filled arguments, and the watcher
                                                                    ' stores both.
                                                                    Dim iProcId As Integer = RunProcess(strCmd, strLocalHost)
                                                                    m_ProcessWatchers.Add(New clsProcessWatcher(CInt(data(2)), CInt(data(1)), iProcId, -1, LocalPort, PA(5), strCmd, strLocalHost))
                                                                    strCmd = Nothing

                                                                End If
                                                            End If
                                                            tmpPA = Nothing
                                                            LocalPort = Nothing
                                                            PA = Nothing

                                                        End If    ' if 209 else
                                                    Catch ex As Exception
                                                        ' A launch failure leaves the redirector listening,
                                                        ' so the console prints how to connect to its port
                                                        ' by hand to release it.
                                                        AddLine(getTimeStamp() & "<font color=red>An Error occurred:</font> " & ex.Message)
                                                        AddLine(getTimeStamp() & "Redirector is Still Listening at Port " & strClientPort)
                                                        AddLine(getTimeStamp() & "A connection must me made to the redirector server or the connection will remain open.")
                                                        AddLine(getTimeStamp() & "Connect with an application maually to " & objConfig.ServerName & " on port " & strClientPort & " or ")
                                                        AddLine(getTimeStamp() & "Run [ Telnet " & objConfig.ServerName & " " & strClientPort & " ] from a Local Command Prompt to Reset the Connection")
                                                        AddLine(Divider)
                                                    End Try
                                                    ' A reset call for this command id is stored in
                                                    ' objDB.SQLString after each launch attempt, whether
                                                    ' it succeeded or failed.
                                                    objDB.SQLString = "call sp_ResetCommand(" & data(1).ToString() & ")"
                                                    Try
                                                        ' For a command without an m_ActiveWindows entry,
                                                        ' ToString on Nothing throws, and that is ignored.
                                                        ' Otherwise an open frmOutput gets its pending list
                                                        ' refreshed; the entry is removed afterwards in
                                                        ' either case.
                                                        Dim sKey As String = m_ActiveWindows(CInt(data(1))).ToString()
                                                        If g_OpenWindows.List.Contains(sKey) Then
                                                            objFrmOut = CType(g_OpenWindows.List(sKey), frmOutput)
                                                        End If

                                                        If objFrmOut IsNot Nothing AndAlso Not objFrmOut.IsDisposed Then
                                                            objFrmOut.BeginInvoke(New MethodInvoker(AddressOf objFrmOut.fillPendingCommands))
                                                        End If
                                                        sKey = Nothing
                                                    Catch ex As Exception
                                                    End Try
                                                    m_ActiveWindows.Remove(CInt(data(1)))
                                                    tmpCredentials = Nothing
                                                    tmpConnectInfo = Nothing
                                                    strHost = Nothing
                                                    strClientPort = Nothing
                                                    objFrmOut = Nothing
                                                End If
                                                strClientPort = Nothing
                                                strClientHost = Nothing
                                            End If
                                        Else
                                            ' Plain route: a permission refusal is shown in a
                                            ' message box, the window registered for the command
                                            ' is refreshed, and then the output is printed.
                                            If data(0).ToString().Contains("Permission Denied") Then
                                                System.Windows.Forms.MessageBox.Show(CType(objFrmMain, System.Windows.Forms.IWin32Window), data(0).ToString(), "Permission Denied", MessageBoxButtons.OK)
                                            End If
                                            If m_ActiveWindows.ContainsKey(CInt(data(1))) Then
                                                Dim fname As String = m_ActiveWindows(CInt(data(1))).ToString()

                                                If fname <> "" Then

                                                    If g_OpenWindows.List.ContainsKey(fname) Then

                                                        ' A data view refreshes its list for the command
                                                        ' numbers listed; other commands leave it alone.
                                                        If TypeOf g_OpenWindows.List(fname) Is frmDataView Then
                                                            Dim f As frmDataView = DirectCast(g_OpenWindows.List(fname), frmDataView)
                                                            Select Case CInt(data(3))
                                                                'Commands that whill show up on toolbar
                                                                Case 20, 21, 110
                                                                    f.BeginInvoke(New MethodInvoker(AddressOf f.RefreshList))

                                                                Case 16, 17, 18, 19, 28, 43, 116
                                                                    f.BeginInvoke(New MethodInvoker(AddressOf f.RefreshList))

                                                            End Select
                                                        ElseIf TypeOf g_OpenWindows.List(fname) Is frmOutput Then
                                                            Dim objFrm As frmOutput = DirectCast(g_OpenWindows.List(fname), frmOutput)

                                                            ' For a computer window the command number picks the
                                                            ' refresh method. And binds tighter than Or, so the
                                                            ' first test matches 20, 21, 35, 210 and 110.
                                                            ' Whichever branch runs, the pending list is
                                                            ' refreshed afterwards.
                                                            If Not objFrm.IsDisposed = True Then
                                                                If CInt(data(3)) > 19 And CInt(data(3)) < 22 Or CInt(data(3)) = 35 Or CInt(data(3)) = 210 Or CInt(data(3)) = 110 Then
                                                                    objFrm.BeginInvoke(New MethodInvoker(AddressOf objFrm.RDisplay))
                                                                ElseIf CInt(data(3)) = 16 Then
                                                                    objFrm.BeginInvoke(New MethodInvoker(AddressOf objFrm.fillLogs))
                                                                ElseIf CInt(data(3)) = 17 Or CInt(data(3)) = 110 Or CInt(data(3)) = 123 Or CInt(data(3)) = 124 Then
                                                                    objFrm.BeginInvoke(New MethodInvoker(AddressOf objFrm.RDisplay))
                                                                ElseIf CInt(data(3)) = 18 Then
                                                                    objFrm.BeginInvoke(New MethodInvoker(AddressOf objFrm.fillProcesses))
                                                                ElseIf CInt(data(3)) = 19 Then
                                                                    objFrm.BeginInvoke(New MethodInvoker(AddressOf objFrm.fillStartup))
                                                                ElseIf CInt(data(3)) = 28 Then
                                                                    objFrm.BeginInvoke(New MethodInvoker(AddressOf objFrm.fillServices))
                                                                ElseIf CInt(data(3)) = 43 Then
                                                                    objFrm.BeginInvoke(New MethodInvoker(AddressOf objFrm.fillPrinters))
                                                                ElseIf CInt(data(3)) = 210 Then
                                                                    objFrm.BeginInvoke(New MethodInvoker(AddressOf objFrm.fillProcesses))
                                                                ElseIf CInt(data(3)) = 116 Then
                                                                    objFrm.BeginInvoke(New MethodInvoker(AddressOf objFrm.fillShadowProtect))
                                                                ElseIf CInt(data(3)) = 101 Then
                                                                    objFrm.BeginInvoke(New MethodInvoker(AddressOf objFrm.FillHotfix))
                                                                ElseIf CInt(data(3)) = 113 Then
                                                                    ' Need to run vnc as a seperate process and queue the cleanup after the process finishes.
                                                                    Dim ViewerName As String = "vncviewer.exe"
                                                                    ' Command 113 launches a viewer whose target is the
                                                                    ' command output itself: vncviewer.exe by default,
                                                                    ' vncview41.exe when AltVNCViewer is set, and
                                                                    ' vncview33.exe for mobiles and MACs regardless of
                                                                    ' that setting. A missing viewer is extracted into
                                                                    ' the start folder.
                                                                    If My.Settings.AltVNCViewer Then
                                                                        ViewerName = "vncview41.exe"
                                                                    End If
                                                                    If objCache.Mobiles.Contains(CInt(data(2))) OrElse objCache.MACs.Contains(CInt(data(2))) Then
                                                                        ViewerName = "vncview33.exe"
                                                                    End If
                                                                    Try
                                                                        If Not File.Exists(Application.StartupPath & "\" & ViewerName) Then
                                                                            ExtractFile(ViewerName, Application.StartupPath, False)
                                                                        End If
                                                                    Catch
                                                                    End Try

                                                                    If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.ViewDevicePasswords) Then
                                                                        AddLine(getTimeStamp() & "Trying to run: <font color=green>" & Application.StartupPath & "\" & ViewerName & " " & objConfig.Windows("VNCOptions").ToString() & " " & data(0).ToString() & "</font>")
                                                                    Else
                                                                        AddLine(getTimeStamp() & "Trying to run: <font color=green>" & Application.StartupPath & "\" & ViewerName & "</font>")
                                                                    End If
                                                                    ' Pauses this tick for six seconds before starting
                                                                    ' the viewer; m_inLoop keeps other ticks out in the
                                                                    ' meantime.
                                                                    System.Threading.Thread.Sleep(6000)
                                                                    ' The parameters must contain "|". The part after it
                                                                    ' goes into the watcher as "0|" followed by that
                                                                    ' part; parameters without it make the index throw,
                                                                    ' and the row's Catch logs the error.
                                                                    Dim pTmp() As String = data(4).ToString().Split("|"c)
                                                                    Dim vncTarget As String = QuoteArgument(data(0).ToString().Trim())
                                                                    Dim iProcId As Integer = RunProcess(Application.StartupPath & "\" & ViewerName, objConfig.Windows("VNCOptions").ToString() & " " & vncTarget)
                                                                    m_ProcessWatchers.Add(New clsProcessWatcher(CInt(data(2)), CInt(data(1)), iProcId, 113, "0|" & pTmp(1), "", Application.StartupPath & "\" & ViewerName, objConfig.Windows("VNCOptions").ToString() & " " & vncTarget))
                                                                End If
                                                                objFrm.BeginInvoke(New MethodInvoker(AddressOf objFrm.fillPendingCommands))
                                                            End If
                                                        End If
                                                        ' The window entry is removed only when the window
                                                        ' was found open; otherwise it stays in
                                                        ' m_ActiveWindows.
                                                        m_ActiveWindows.Remove(CInt(data(1)))
                                                    End If
                                                End If
                                                fname = Nothing

                                            End If


                                            AddLine(getTable(getTimeStamp() & "[ Output for " & getFormLink(getComputerName(CInt(data(2))), "frmOutput", "ComputerID=" & CStr(data(2))) & " <font class=Command>" & getCommandName(CInt(data(3))) & "</font> ] #" & CStr(data(1)), data(0).ToString(), True))

                                        End If
                                    End If
                                End If
                                ' Tunnel command 127: the part of the parameters before "|" names
                                ' a tunnel in modTunnels.Tunnels. With NewTunnels off, the entry
                                ' is a frmTunnel that is given the connect host and port when the
                                ' output says "Redir Ready, Connect", and empty strings otherwise.
                                ' With it on, the entry is a clsTunnel that is started with this
                                ' command id on "Tunnel Started waiting for Connection" and
                                ' stopped otherwise.
                                If CInt(data(3)) = 127 Then
                                    If data(4).ToString().Contains("|") Then
                                        Dim strTunName As String = data(4).ToString().Split("|"c)(0)
                                        If modTunnels.Tunnels.ContainsKey(strTunName) Then
                                            If Not CBool(objConfig.Prop("NewTunnels", "False")) Then
                                                Dim P2PForm As frmTunnel = CType(modTunnels.Tunnels.Item(strTunName), frmTunnel)
                                                If data(0).ToString().Contains("Redir Ready, Connect") Then
                                                    Dim tmpCredentials() As String = modUtil.SplitString(data(0).ToString(), " ")
                                                    Dim tmpConnectInfo() As String = modUtil.SplitString(tmpCredentials.GetValue(tmpCredentials.Length - 1).ToString(), ":")
                                                    ' Same host choice as for redirects above, applied
                                                    ' to the tunnel's connect output.
                                                    Dim strHost As String = objConfig.ServerName
                                                    Try
                                                        If Not CBool(objConfig.Prop("RedirectorUsesServer", "True")) Then
                                                            strHost = tmpConnectInfo.GetValue(0).ToString()
                                                        Else
                                                            If strHost = "127.0.0.1" Then
                                                                strHost = tmpConnectInfo.GetValue(0).ToString()
                                                            End If
                                                            If objConfig.ServerName.ToLower.StartsWith("http") AndAlso objConfig.ServerName.ToLower.Contains("://") Then
                                                                strHost = objConfig.ServerName.Substring(objConfig.ServerName.IndexOf("://") + 3)
                                                                If strHost.ToLower.Contains(":") Then
                                                                    strHost = strHost.Substring(0, strHost.IndexOf(":"))
                                                                End If
                                                            End If

                                                        End If
                                                    Catch ex As Exception
                                                    End Try

                                                    P2PForm.SetCommandRecieved(strHost, tmpConnectInfo.GetValue(1).ToString())
                                                Else
                                                    P2PForm.SetCommandRecieved("", "")
                                                End If
                                                P2PForm = Nothing
                                            Else
                                                Dim newtun As clsTunnel = DirectCast(modTunnels.Tunnels.Item(strTunName), clsTunnel)
                                                If data(0).ToString().Contains("Tunnel Started waiting for Connection") Then
                                                    newtun.CommandID = CInt(data(1))
                                                    newtun.Start()
                                                Else
                                                    LogEvent("P2P_Stop: Stop Issued from Console, " & data(0).ToString())
                                                    newtun.Stop()
                                                End If

                                            End If
                                        End If
                                    End If
                                End If

                                'If Command Output isn't Redir Output
                                If InStr(data(0).ToString().ToLower(), "redir connected") = 0 Then
                                    ' Ids stay pending while the output reports "redir connected",
                                    ' so the redirect is polled again. Any other output removes
                                    ' "id,", so id 12 turns "12,15," into "15,". A finished
                                    ' redirect also drops its m_ActiveRedir entry and clears
                                    ' m_RedirConnected, so the next redirect can launch.
                                    m_ActiveCommands = m_ActiveCommands.Replace(data(1).ToString() & ",", "")
                                    If m_ActiveRedir.ContainsKey(CInt(data(1))) Then
                                        m_ActiveRedir.Remove(CInt(data(1)))
                                        m_RedirConnected = False
                                        AddLine(getTable(getTimeStamp() & "[ Output for " & getFormLink(getComputerName(CInt(data(2))), "frmOutput", "ComputerID=" & CStr(data(2))) & " <font class=Command>" & getCommandName(CInt(data(3))) & "</font> ] #" & CStr(data(1)), "Redirection Complete", True))
                                    End If
                                End If
                                Dim pw As clsProcessWatcher
                                ' At most one finished watcher is removed per row. Exit For is
                                ' needed because removing from the ArrayList while enumerating it
                                ' would make the next step of the loop throw.
                                For Each pw In m_ProcessWatchers
                                    If pw.Finished Then
                                        m_ProcessWatchers.Remove(pw)
                                        Exit For
                                    End If
                                Next pw
                            Catch ex As Exception
                                g_Logger.LogEventHandler("Console Timer1  ", ex)
                            End Try
                        Next
                    End If
                End If

                Try
                    ' When the query returned Nothing, Dispose throws and the error is ignored.
                    s_CmdStatus.Dispose()
                Catch

                End Try
                s_CmdStatus = Nothing
                ' The input box is left showing the ids that are still pending.
                txtInput.Text = m_ActiveCommands.TrimEnd(Char.Parse(","))
            End If


        Catch ex As Exception
            g_Logger.LogEventHandler("Console Timer2 ", ex)
        Finally
            m_inLoop = False
        End Try
    End Sub
End Class
