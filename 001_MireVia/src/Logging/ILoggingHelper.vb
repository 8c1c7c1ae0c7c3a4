' Logging contract with informational, warning and error levels. Each level accepts plain text,
' text with a file path and function name, or a dictionary of data points.
Namespace Logging
Public Interface ILoggingHelper

#Region " Methods "
    Sub LogInformational(message As String)
    Sub LogWarning(message As String)
    Sub LogError(message As String)
    Sub LogInformational(message As String, filePath As String, functionName As String)
    Sub LogWarning(message As String, filePath As String, functionName As String)
    Sub LogError(message As String, filePath As String, functionName As String)
    Sub LogInformational(dataPoints As IDictionary(Of String, String))
    Sub LogWarning(dataPoints As IDictionary(Of String, String))
    Sub LogError(dataPoints As IDictionary(Of String, String))
    ''' <summary>
    ''' Separate entry for plugin messages, with no level parameter.
    ''' </summary>
    Sub PluginLog(message As String)
    ''' <summary>
    ''' Exceptions take either free text or data points as extra context.
    ''' </summary>
    Sub LogException(ex As Exception, additionalInfo As String)
    Sub LogException(ex As Exception, dataPoints As IDictionary(Of String, String))
#End Region

End Interface
End Namespace
