Imports EvvaLin.Interfaces

''' <summary>
''' The Control Center's logger (g_Logger): writes to the Windows event log under its source
''' when that is possible, and always to the daily log file of LoggingHelper. It is also the
''' ILogger handed to the connections.
''' </summary>
Friend Class clsLogger
    Implements ILogger

    Private ReadOnly m_Source As String
    Private ReadOnly m_Helper As Logging.LoggingHelper
    Private Const LogName As String = "EvvaLin"

    Public Sub New(source As String)
        m_Source = source
        m_Helper = New Logging.LoggingHelper()
    End Sub

    Public ReadOnly Property LoggingHelper As Logging.LoggingHelper
        Get
            Return m_Helper
        End Get
    End Property

    ''' <summary>
    ''' Registers the event log source (needs administrator rights; run by the elevated setup).
    ''' </summary>
    Public Sub CreateSources(machineName As String)
        If Not EventLog.SourceExists(m_Source) Then
            EventLog.CreateEventSource(m_Source, LogName)
        End If
    End Sub

    ''' <summary>
    ''' Writes one entry to the event log; False when the log or source can't be written.
    ''' </summary>
    Public Function LogEventEntry(message As String, type As EventLogEntryType, eventId As Integer, debugOnly As Boolean) As Boolean
        Try
            If debugOnly AndAlso IntDebug = 0 Then Return True
            EventLog.WriteEntry(m_Source, message, type, eventId)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Logs a message. With debugOnly the message is kept only while debugging (IntDebug &gt; 0).
    ''' </summary>
    Public Sub LogEvent(message As String, Optional type As EventLogEntryType = EventLogEntryType.Information, Optional eventId As Integer = 1, Optional debugOnly As Boolean = False)
        If debugOnly AndAlso IntDebug = 0 Then Return
        Try
            System.Diagnostics.Debug.WriteLine(m_Source & ": " & message)
            Select Case type
                Case EventLogEntryType.Error, EventLogEntryType.FailureAudit
                    m_Helper.LogError(message)
                Case EventLogEntryType.Warning
                    m_Helper.LogWarning(message)
                Case Else
                    m_Helper.LogInformational(message)
            End Select
            If type = EventLogEntryType.Error Then LogEventEntry(message, type, eventId, False)
        Catch
        End Try
    End Sub

    Public Sub LogEventHandler(message As String, ex As Exception)
        If ex Is Nothing Then
            LogEvent(message, EventLogEntryType.Error)
        Else
            LogEvent(message & ex.Message & vbCrLf & ex.StackTrace, EventLogEntryType.Error)
        End If
    End Sub

    Public Sub LogException(ex As Exception, Optional additionalInfo As String = Nothing)
        If ex Is Nothing Then Return
        m_Helper.LogException(ex, If(additionalInfo, ""))
    End Sub

    Public Sub LogError(message As String)
        LogEvent(message, EventLogEntryType.Error)
    End Sub

    Public Sub LogWarning(message As String)
        LogEvent(message, EventLogEntryType.Warning)
    End Sub

    Public Sub LogInformational(message As String)
        LogEvent(message, EventLogEntryType.Information)
    End Sub

#Region "ILogger"
    Public Property TargetClass As Type Implements ILogger.TargetClass

    Private Function Format(message As String, args As String()) As String
        If args Is Nothing OrElse args.Length = 0 Then Return message
        Try
            Return String.Format(message, args)
        Catch
            Return message & " " & String.Join(", ", args)
        End Try
    End Function

    Public Sub Debug(message As String) Implements ILogger.Debug
        LogEvent(message, EventLogEntryType.Information, 1, True)
    End Sub

    Public Sub Debug(message As String, ParamArray args As String()) Implements ILogger.Debug
        Debug(Format(message, args))
    End Sub

    Public Sub [Error](message As String) Implements ILogger.[Error]
        LogEvent(message, EventLogEntryType.Error)
    End Sub

    Public Sub [Error](message As String, ParamArray args As String()) Implements ILogger.[Error]
        [Error](Format(message, args))
    End Sub

    Public Sub Fatal(message As String) Implements ILogger.Fatal
        LogEvent(message, EventLogEntryType.Error)
    End Sub

    Public Sub Fatal(message As String, ParamArray args As String()) Implements ILogger.Fatal
        Fatal(Format(message, args))
    End Sub

    Public Sub Info(message As String) Implements ILogger.Info
        LogEvent(message, EventLogEntryType.Information)
    End Sub

    Public Sub Info(message As String, ParamArray args As String()) Implements ILogger.Info
        Info(Format(message, args))
    End Sub

    Public Sub Trace(message As String) Implements ILogger.Trace
        LogEvent(message, EventLogEntryType.Information, 1, True)
    End Sub

    Public Sub Trace(message As String, ParamArray args As String()) Implements ILogger.Trace
        Trace(Format(message, args))
    End Sub

    Public Sub Warn(message As String) Implements ILogger.Warn
        LogEvent(message, EventLogEntryType.Warning)
    End Sub

    Public Sub Warn(message As String, ParamArray args As String()) Implements ILogger.Warn
        Warn(Format(message, args))
    End Sub
#End Region
End Class
