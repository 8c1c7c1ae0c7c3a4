''' <summary>
''' The text console (frmConsole): what a console command is issued to, and writing a line to the
''' console window from other code.
''' </summary>
Module modConsole

    ''' <summary>
    ''' The console argument of sendCommand other than a console session (0 and up). None (-1) is what
    ''' the callers pass for "no console" and Redirector (-3) what they pass with a redirector's
    ''' command: both go to the one computer given. The other three are frmConsole's targets
    ''' (m_intConsoleID), for which sendCommand sends the command to all computers, the computers of
    ''' a client or of a location.
    ''' </summary>
    Public Enum ConsoleCmdTypes
        None = -1
        Redirector = -3
        AllComputers = -10
        ClientComputers = -11
        LocationComputers = -12
    End Enum

    ''' <summary>
    ''' Hands a queued command to the console window, whose timer shows its answer (status above 2)
    ''' and refreshes the window that sent it (nodeKey, its key in g_OpenWindows); a redirector's
    ''' command keeps its redirector (redirectorInfo) for the program the answer starts.
    ''' </summary>
    Public Sub ConsoleTrackCommand(cmdId As Integer, nodeKey As String, redirectorInfo As String)
        If cmdId <= 0 OrElse objFrmConsole Is Nothing OrElse objFrmConsole.IsDisposed OrElse objFrmConsole.ActiveWindows Is Nothing Then Return
        objFrmConsole.ActiveCommands &= cmdId & ","
        If Not String.IsNullOrEmpty(nodeKey) Then objFrmConsole.ActiveWindows(cmdId) = nodeKey
        If Not String.IsNullOrEmpty(redirectorInfo) Then objFrmConsole.ActiveRedir(cmdId) = redirectorInfo
    End Sub

    ''' <summary>
    ''' Adds a line to the console window, when it is open; the event log gets it too.
    ''' </summary>
    Public Sub ConsoleAddLine(text As String)
        LogEvent(text)
        If objFrmConsole Is Nothing OrElse objFrmConsole.IsDisposed Then Return
        If objFrmConsole.InvokeRequired Then
            objFrmConsole.BeginInvoke(New frmConsole.AddLineDelegate(AddressOf objFrmConsole.AddLine), text)
        Else
            objFrmConsole.AddLine(text)
        End If
    End Sub

End Module
