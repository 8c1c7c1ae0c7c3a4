Imports EvvaLin.Interfaces

Namespace ControlCenter
Partial Public Class OpenWindow

    ''' <summary>
    ''' Starts a redirector on a computer from a probe:// link ("probe://computerId|redirector"):
    ''' the redirector is named by its id or by its name in the redirectors table.
    ''' </summary>
    Private Sub RunLinkRedirector(computerId As Integer, redirector As String)
        Dim redirectorId As Integer
        If Not Integer.TryParse(redirector, redirectorId) Then
            Dim query As New ParameterizedQuery With {
                .Query = "SELECT RedirectorID FROM redirectors WHERE `Name` = @name LIMIT 1",
                .Parameters = New List(Of IQueryParameter) From {New QueryParameter("@name", If(redirector, "").Trim())}}
            Using connection As EvvaLinCommon.IEvvaLinConnection = New EvvaLinConnection.EvvaLinConnectionFactory().CreateConnection(objConfig)
                Integer.TryParse(connection.ExecuteScalarQuery(query), redirectorId)
            End Using
        End If
        If redirectorId <= 0 Then
            g_Logger.LogEvent(String.Format("Unable to find redirector '{0}' for computer {1}.", redirector, computerId), EventLogEntryType.Warning, 1, False)
            Return
        End If
        modTunnels.RunRedirector(redirectorId, computerId, "", 0, computerId)
    End Sub

End Class
End Namespace
