''' <summary>
''' The text console (frmConsole): what a console command is issued to, and writing a line to the
''' console window from other code.
''' </summary>
Module modConsole

    ''' <summary>
    ''' Targets of a console command other than one computer (frmConsole's m_intConsoleID). They are
    ''' below zero so they never stand for a console session, and sendCommand sends the command to
    ''' all computers, the computers of a client or of a location.
    ''' </summary>
    Public Enum ConsoleCmdTypes
        AllComputers = -1
        ClientComputers = -2
        LocationComputers = -3
    End Enum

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
