''' <summary>
''' Watches a viewer program that the console started for a redirector session (VNC viewer or
''' the redirector's own program). When the program ends the watcher is Finished, and, where the
''' console asked for one, the computer gets the command that closes its side of the session.
''' </summary>
Public Class clsProcessWatcher

    Private ReadOnly m_ComputerID As Integer
    Private ReadOnly m_CommandID As Integer
    Private ReadOnly m_ProcessID As Integer
    Private ReadOnly m_StopCommand As Integer
    Private ReadOnly m_StopParameters As String
    Private m_Timer As System.Threading.Timer
    Private m_Finished As Boolean

    ''' <summary>
    ''' computerID / commandID: the computer and the redirector command of the session;
    ''' processID: the started program (0 when it did not start); stopCommand: the command sent
    ''' to the computer when the program ends (-1: none) with stopParameters; host, fileName and
    ''' arguments: what was started, for the log.
    ''' </summary>
    Public Sub New(ByVal computerID As Integer, ByVal commandID As Integer, ByVal processID As Integer, ByVal stopCommand As Integer,
                   ByVal stopParameters As String, ByVal host As String, ByVal fileName As String, ByVal arguments As String)
        m_ComputerID = computerID
        m_CommandID = commandID
        m_ProcessID = processID
        m_StopCommand = stopCommand
        m_StopParameters = stopParameters
        Me.Host = host
        Me.FileName = fileName
        Me.Arguments = arguments
        If processID <= 0 Then
            OnProcessEnded()
        Else
            m_Timer = New System.Threading.Timer(AddressOf CheckProcess, Nothing, 2000, 2000)
        End If
    End Sub

    Public ReadOnly Property Host As String
    Public ReadOnly Property FileName As String
    Public ReadOnly Property Arguments As String

    ''' <summary>
    ''' True once the watched program has ended (or was killed).
    ''' </summary>
    Public ReadOnly Property Finished As Boolean
        Get
            Return m_Finished
        End Get
    End Property

    ''' <summary>
    ''' Ends the watched program (the console is closing) and stops watching.
    ''' </summary>
    Public Sub Kill()
        StopTimer()
        Try
            Dim p As Process = Process.GetProcessById(m_ProcessID)
            If Not p.HasExited Then p.Kill()
        Catch
            ' The program has already ended.
        End Try
        m_Finished = True
    End Sub

    Private Sub CheckProcess(ByVal state As Object)
        Dim running As Boolean
        Try
            running = Not Process.GetProcessById(m_ProcessID).HasExited
        Catch
            running = False
        End Try
        If Not running Then OnProcessEnded()
    End Sub

    Private Sub OnProcessEnded()
        If m_Finished Then Exit Sub
        StopTimer()
        m_Finished = True
        LogEvent("Redirector program ended (command " & m_CommandID & "): " & FileName)
        If m_StopCommand > 0 AndAlso m_ComputerID > 0 Then
            Try
                modCommands.sendCommand(m_ComputerID, m_StopCommand, m_StopParameters)
            Catch ex As Exception
                LogEvent("clsProcessWatcher: " & ex.Message)
            End Try
        End If
    End Sub

    Private Sub StopTimer()
        If m_Timer IsNot Nothing Then
            m_Timer.Dispose()
            m_Timer = Nothing
        End If
    End Sub

End Class
