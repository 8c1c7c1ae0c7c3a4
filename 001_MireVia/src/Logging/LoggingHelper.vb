' Writes log entries as text blocks appended to one file per day in a Logs folder under the
' all-users profile directory. Each public LogInformational, LogWarning, LogError, LogException
' and PluginLog overload turns its arguments into a dictionary of named data points and hands it
' to LogToFile. LogToFile writes a header line and fixed fields, then the data points, then a row
' of asterisks, and appends the block to the file. MockLoggingHelper accepts the same calls and
' discards them. RoboDllLoggingWrapper lets the HTTP client library log through any ILoggingHelper
' by forwarding each of its calls to the matching overload.
Imports System.IO
Imports System.Runtime.CompilerServices
Imports IxbeDor.Interfaces

Namespace Logging
  Public Class LoggingHelper
    Implements ILoggingHelper
    Implements IPresentationLogger

    ''' <summary>
    ''' Written after every entry so that consecutive blocks in the shared daily file can be told
    ''' apart.
    ''' </summary>
    Private Const LogMessageDelimiter As String = "****************************************************************************************************************"
    ''' <summary>
    ''' Set once in the constructor, so an instance keeps appending to the file for the day it was
    ''' created, even after the date changes.
    ''' </summary>
    Private ReadOnly _fileName As String

    Public Sub New()
      Dim date2 = DateTime.Now
      ' The name is the year, then the month and day padded to two digits (month 3 becomes 03),
      ' then the _LTcErrors.txt suffix. Entries at every level go to this one file, not just
      ' errors.
      _fileName = String.Format("{0}{1:D2}{2:D2}_LTcErrors.txt", date2.Year, date2.Month, date2.Day)
    End Sub

    ''' <summary>
    ''' Each level has three overloads: a message with a location, a bare message, and caller-built
    ''' data points. All of them end in LogToFile with isPlugin False.
    ''' </summary>
    Public Sub LogInformational(message As String, filePath As String, functionName As String) Implements ILoggingHelper.LogInformational
      LogMessageWithLocation(message, filePath, functionName, EventLogEntryType.Information)
    End Sub

    Public Sub LogInformational(message As String) Implements ILoggingHelper.LogInformational
      LogMessage(message, EventLogEntryType.Information)
    End Sub

    ''' <summary>
    ''' The caller's dictionary is passed through as it is, so a SOURCE key in it replaces the
    ''' default source that LogToFile would write.
    ''' </summary>
    Public Sub LogInformational(dataPoints As IDictionary(Of String, String)) Implements ILoggingHelper.LogInformational
      LogToFile(dataPoints, EventLogEntryType.Information, False)
    End Sub

    Public Sub LogError(message As String, filePath As String, functionName As String) Implements ILoggingHelper.LogError
      LogMessageWithLocation(message, filePath, functionName, EventLogEntryType.Error)
    End Sub

    Public Sub LogError(message As String) Implements ILoggingHelper.LogError
      LogMessage(message, EventLogEntryType.Error)
    End Sub

    Public Sub LogError(dataPoints As IDictionary(Of String, String)) Implements ILoggingHelper.LogError
      LogToFile(dataPoints, EventLogEntryType.Error, False)
    End Sub

    Public Sub LogWarning(message As String, filePath As String, functionName As String) Implements ILoggingHelper.LogWarning
      LogMessageWithLocation(message, filePath, functionName, EventLogEntryType.Warning)
    End Sub

    Public Sub LogWarning(message As String) Implements ILoggingHelper.LogWarning
      LogMessage(message, EventLogEntryType.Warning)
    End Sub

    Public Sub LogWarning(dataPoints As IDictionary(Of String, String)) Implements ILoggingHelper.LogWarning
      LogToFile(dataPoints, EventLogEntryType.Warning, False)
    End Sub

    ''' <summary>
    ''' Builds a new dictionary, so no caller data is changed. ADDITIONAL_INFO is added only when
    ''' additionalInfo is not Nothing, and the three exception fields follow it.
    ''' </summary>
    Public Sub LogException(ex As Exception, additionalInfo As String) Implements IPresentationLogger.LogException, ILoggingHelper.LogException
      Dim baseException = ex.GetBaseException()
      Dim dataPoints = New Dictionary(Of String, String)()
      If (Not additionalInfo Is Nothing) Then
        dataPoints.Add("ADDITIONAL_INFO", additionalInfo)
      End If

      For Each keyValuePair As KeyValuePair(Of String, String) In GetDataPointsForException(ex)
        dataPoints.Add(keyValuePair.Key, keyValuePair.Value)
      Next

      LogToFile(dataPoints, EventLogEntryType.Error, False)
    End Sub

    ''' <summary>
    ''' Adds the exception fields into the caller's own dictionary, so they stay there after the
    ''' call. Dictionary.Add throws if the dictionary already holds EXCEPTION_MESSAGE,
    ''' EXCEPTION_TYPE or STACK_TRACE.
    ''' </summary>
    Public Sub LogException(ex As Exception, dataPoints As IDictionary(Of String, String)) Implements ILoggingHelper.LogException
      For Each keyValuePair As KeyValuePair(Of String, String) In GetDataPointsForException(ex)
        dataPoints.Add(keyValuePair.Key, keyValuePair.Value)
      Next

      LogToFile(dataPoints, EventLogEntryType.Error, False)
    End Sub

    ''' <summary>
    ''' The only caller that passes isPlugin True, so these entries are labelled Plugin. The
    ''' dictionary holds only MESSAGE, so that default always applies.
    ''' </summary>
    Public Sub PluginLog(message As String) Implements ILoggingHelper.PluginLog
      Dim dataPoints As Dictionary(Of String, String) = New Dictionary(Of String, String)()
      Dim keyValuePair As KeyValuePair(Of String, String) = GetDataPointForMessage(message)
      dataPoints.Add(keyValuePair.Key, keyValuePair.Value)
      LogToFile(dataPoints, EventLogEntryType.Information, True)
    End Sub

    Private Sub LogMessage(message As String, logType As EventLogEntryType)
      Dim dataPoints As Dictionary(Of String, String) = New Dictionary(Of String, String)()
      Dim keyValuePair As KeyValuePair(Of String, String) = GetDataPointForMessage(message)
      dataPoints.Add(keyValuePair.Key, keyValuePair.Value)
      LogToFile(dataPoints, logType, False)
    End Sub

    ''' <summary>
    ''' Produces MESSAGE plus LOCATION. For example, filePath "src\Foo.vb" with functionName "Load"
    ''' gives LOCATION Foo.Load.
    ''' </summary>
    Private Sub LogMessageWithLocation(message As String, filePath As String, functionName As String, logType As EventLogEntryType)
      Dim dataPoints As Dictionary(Of String, String) = New Dictionary(Of String, String)()
      For Each dataPoint In {
                GetDataPointForMessage(message),
                GetDataPointForLocation(filePath, functionName)
            }
        dataPoints.Add(dataPoint.Key, dataPoint.Value)
      Next

      LogToFile(dataPoints, logType, False)
    End Sub

    ''' <summary>
    ''' Builds the whole block in a StringBuilder before touching the disk, so each call appends one
    ''' complete entry with a single AppendAllText.
    ''' </summary>
    Private Sub LogToFile(dataPoints As IDictionary(Of String, String), logType As EventLogEntryType, isPlugin As Boolean)
      Dim appName = Reflection.Assembly.GetEntryAssembly().GetName().Name
      Dim appVersion As String = $"v{MajVersion}.{MinVersion}"
      Dim date2 = DateTime.Now
      ' Both times come from one DateTime.Now reading, so the local header time and UTC_TIMESTAMP
      ' describe the same instant.
      Dim utcDate = date2.ToUniversalTime()
      Dim managedThreadId As Integer = Threading.Thread.CurrentThread.ManagedThreadId
      ' A SOURCE data point takes priority. Without one, plugin entries get Plugin and all others
      ' get Control Center.
      Dim logSource As String = If(dataPoints.ContainsKey("SOURCE"), dataPoints("SOURCE"), If(isPlugin, "Plugin", "Control Center"))
      Dim stringBuilder As Text.StringBuilder = New Text.StringBuilder()
      ' The header line holds the local time with milliseconds and UTC offset, the level name, the
      ' entry assembly name, the version, and the current managed thread id.
      stringBuilder.AppendLine(String.Format("{0} [{1}] APPLICATION_NAME={2} APPLICATION_VERSION={3} THREAD_ID={4}", date2.ToString("yyyy-MM-dd HH:mm:ss.fff zzz"), logType, appName, appVersion, managedThreadId))
      stringBuilder.AppendLine(String.Format("""APPLICATION_NAME=""{0}""""", appName))
      stringBuilder.AppendLine($"""APPLICATION_VERSION=""{MajVersion}.{MinVersion}""""")
      stringBuilder.AppendLine(String.Format("""UTC_TIMESTAMP=""{0}""""", utcDate.ToString("yyyy-MM-dd HH:mm:ss.fff")))
      stringBuilder.AppendLine(String.Format("""SOURCE=""{0}""""", logSource))

      ' Caller data points follow the fixed fields in the dictionary's enumeration order. SOURCE
      ' is skipped here because it was already written above.
      For Each dataPoint As KeyValuePair(Of String, String) In dataPoints
        If dataPoint.Key <> "SOURCE" Then
          stringBuilder.AppendLine(String.Format("""{0}=""{1}""""", dataPoint.Key, dataPoint.Value))
        End If
      Next

      stringBuilder.AppendLine(LogMessageDelimiter)

      ' Any exception from resolving the folder, creating it or appending is caught and dropped.
      ' The logging call does not throw from this step, and the entry is lost instead.
      Try
        Dim fullLogFilePath As String = GetFullLogFilePath()
        ' CreateDirectory builds every missing folder on the path. AppendAllText creates the file
        ' on its first entry and appends after that.
        If (Not Directory.Exists(fullLogFilePath)) Then
          Directory.CreateDirectory(fullLogFilePath)
        End If
        IO.File.AppendAllText(Path.Combine(fullLogFilePath, _fileName), stringBuilder.ToString())
      Catch exception As Exception
      End Try
    End Sub

    Private Function GetFullLogFilePath() As String
      ' The environment variable is expanded again on every write, so the folder follows the
      ' current value of ALLUSERSPROFILE.
      Return Environment.ExpandEnvironmentVariables("%ALLUSERSPROFILE%\EvvaLin Client\Logs")
    End Function

    Private Function GetDataPointForMessage(message As String) As KeyValuePair(Of String, String)
      Return New KeyValuePair(Of String, String)("MESSAGE", message)
    End Function

    ''' <summary>
    ''' Strips the folder and extension from filePath and joins what remains to functionName with a
    ''' dot.
    ''' </summary>
    Private Function GetDataPointForLocation(filePath As String, functionName As String) As KeyValuePair(Of String, String)
      Dim name As String = Path.GetFileNameWithoutExtension(filePath)
      Return New KeyValuePair(Of String, String)("LOCATION", String.Format("{0}.{1}", name, functionName))
    End Function

    Private Function GetDataPointsForException(ex As Exception) As IDictionary(Of String, String)
      ' Only the innermost exception of the InnerException chain is recorded. For example, an
      ' IOException wrapped in a TargetInvocationException is logged as IOException, with its own
      ' message and stack trace.
      Dim baseException As Exception = ex.GetBaseException()
      Return New Dictionary(Of String, String) From {
                {"EXCEPTION_MESSAGE", baseException.Message},
                {"EXCEPTION_TYPE", baseException.GetType().Name},
                {"STACK_TRACE", baseException.StackTrace}
            }
    End Function
  End Class

  ''' <summary>
  ''' Every ILoggingHelper member here has an empty body, so every call is discarded. Unlike
  ''' LoggingHelper, this class does not implement IPresentationLogger.
  ''' </summary>
  Friend Class MockLoggingHelper
    Implements ILoggingHelper
    Public Sub LogInformational(message As String) Implements ILoggingHelper.LogInformational

    End Sub

    Public Sub LogInformational(message As String, filePath As String, functionName As String) Implements ILoggingHelper.LogInformational

    End Sub

    Public Sub LogInformational(dataPoints As IDictionary(Of String, String)) Implements ILoggingHelper.LogInformational

    End Sub

    Public Sub LogError(message As String) Implements ILoggingHelper.LogError

    End Sub

    Public Sub LogError(message As String, filePath As String, functionName As String) Implements ILoggingHelper.LogError

    End Sub

    Public Sub LogError(dataPoints As IDictionary(Of String, String)) Implements ILoggingHelper.LogError

    End Sub

    Public Sub LogWarning(message As String) Implements ILoggingHelper.LogWarning

    End Sub

    Public Sub LogWarning(message As String, filePath As String, functionName As String) Implements ILoggingHelper.LogWarning

    End Sub

    Public Sub LogWarning(dataPoints As IDictionary(Of String, String)) Implements ILoggingHelper.LogWarning

    End Sub

    Public Sub PluginLog(message As String) Implements ILoggingHelper.PluginLog

    End Sub

    Public Sub LogException(ex As Exception, additionalInfo As String) Implements ILoggingHelper.LogException

    End Sub

    Public Sub LogException(ex As Exception, dataPoints As IDictionary(Of String, String)) Implements ILoggingHelper.LogException

    End Sub
  End Class

  ''' <summary>
  ''' Holds the ILoggingHelper passed to its constructor and forwards each call from the HTTP client
  ''' library's logging interface to it unchanged.
  ''' </summary>
  Friend Class RoboDllLoggingWrapper
    Implements Automate.HttpClients.Logging.ILoggingWrapper
    Private ReadOnly _loggingHelper As ILoggingHelper
    Public Sub New(loggingHelper As ILoggingHelper)
      _loggingHelper = loggingHelper
    End Sub

    Public Sub LogInformation(keyValuePairs As IDictionary(Of String, String)) Implements Automate.HttpClients.Logging.ILoggingWrapper.LogInformation
      _loggingHelper.LogInformational(keyValuePairs)
    End Sub

    Public Sub LogWarning(keyValuePairs As IDictionary(Of String, String)) Implements Automate.HttpClients.Logging.ILoggingWrapper.LogWarning
      _loggingHelper.LogWarning(keyValuePairs)
    End Sub

    Public Sub LogError(keyValuePairs As IDictionary(Of String, String)) Implements Automate.HttpClients.Logging.ILoggingWrapper.LogError
      _loggingHelper.LogError(keyValuePairs)
    End Sub

    ''' <summary>
    ''' The generic exception type is received as a plain Exception. The dictionary overload it
    ''' calls then adds the exception fields into keyValuePairs itself.
    ''' </summary>
    Public Sub LogException(Of TException As Exception)(exception As TException, keyValuePairs As IDictionary(Of String, String)) Implements Automate.HttpClients.Logging.ILoggingWrapper.LogException
      _loggingHelper.LogException(exception, keyValuePairs)
    End Sub
  End Class
End Namespace
