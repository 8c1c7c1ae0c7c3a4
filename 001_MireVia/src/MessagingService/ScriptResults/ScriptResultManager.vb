' A timer polls the database at a fixed interval for script history rows with status 1 or 3 that
' are newer than a stored Unix-seconds watermark. Each row becomes a ScriptResultMessage, which is
' published through the messaging service. The watermark starts at construction time and moves
' forward to the newest history time seen, so each poll asks only for later rows. The timer is
' stopped while a poll runs and restarted afterwards, even after an exception. Dispose detaches
' the handler and releases the timer.
Imports System.Timers

Namespace MessagingService.ScriptResults
Public Class ScriptResultManager
    Implements IDisposable
#Region "Declarations"
    ''' <summary>
    ''' Whole seconds since 1970 UTC, taken when the manager is created, so only scripts finishing
    ''' after that point are reported. Convert.ToUInt32 rounds the fractional seconds.
    ''' </summary>
    Private _lastHistoryEpochDate As UInt32 = Convert.ToUInt32(Date.UtcNow.Subtract(New DateTime(1970, 1, 1, 0, 0, 0)).TotalSeconds)
    Private _timer As Timer
    ''' <summary>
    ''' Success is 0 when scriptstatus is 1 and 1 otherwise, which here can only be 3. ScriptName
    ''' gets the folder name and a separator in front when the script has a folder. The strict
    ''' "greater than" means a row stamped exactly at the watermark second is not returned again.
    ''' </summary>
    Private Const _finishedScriptQuery As String = "SELECT hs.ScriptID, hs.ComputerID, CONCAT(IFNULL(CONCAT(sf.Name, '\\\\'),''), lts.ScriptName) as ScriptName, unix_timestamp(hs.HistoryDate) as HistoryEpochDate, If(hs.scriptstatus = 1, 0, 1) AS Success FROM h_scripts hs LEFT JOIN lt_scripts lts USING (ScriptID) LEFT JOIN scriptfolders sf ON lts.FolderId = sf.FolderId WHERE HistoryDate > from_unixtime(@lastHistoryEpochDate) AND scriptstatus IN (1, 3)"
#End Region

#Region "Constructor"
    ''' <summary>
    ''' The default of 60000 ms polls once a minute. Start is called here, so the first poll happens
    ''' one interval after construction.
    ''' </summary>
    Public Sub New(Optional ByVal millisecondInterval As Integer = 60000)
        _timer = New Timer(millisecondInterval)
        AddHandler _timer.Elapsed, AddressOf CheckForCompletedScripts
        _timer.Start()
    End Sub
#End Region

#Region "Methods"
    Private Sub CheckForCompletedScripts(sender As Object, e As ElapsedEventArgs)
        Try
            ' Without View access the handler returns before stopping the timer, so the timer
            ' keeps firing and the check repeats every interval.
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.View) Then
                Return
            End If
            If _timer IsNot Nothing Then
                _timer.Stop()
            End If
            'Poll the database for scripts that have been completed
            Dim pqParameters As Generic.List(Of EvvaLin.Interfaces.IQueryParameter) = New Generic.List(Of EvvaLin.Interfaces.IQueryParameter)
            ' The watermark is passed as decimal text, and from_unixtime converts it back to a
            ' date inside the query.
            pqParameters.Add(New EvvaLin.Interfaces.QueryParameter("@lastHistoryEpochDate", _lastHistoryEpochDate.ToString()))

            Dim pQuery As New EvvaLin.Interfaces.ParameterizedQuery3() With {
                .Query = _finishedScriptQuery,
                .Parameters = pqParameters
            }

            Using ds As DataSet = objdbfrm.ParameterizedQuery(pQuery)

                If SqlHelper.IsDataSetPopulated(ds) Then
                    For Each row As DataRow In ds.Tables(0).Rows

                        Dim computerId As Integer = Convert.ToInt32(row("ComputerID"))
                        ' With the query's mapping, scriptstatus 3 gives Success 1 (True) and
                        ' scriptstatus 1 gives Success 0 (False).
                        Dim success As Boolean = Convert.ToInt32(row("Success")) = 1
                        Dim queryDate As UInt32 = Convert.ToUInt32(row("HistoryEpochDate"))
                        Dim scriptId As Integer = Convert.ToInt32(row("ScriptID"))
                        Dim scriptName As String = row("ScriptName").ToString()

                        Dim scriptResult As IScriptResultMessage = New ScriptResultMessage(scriptId,
                                                                                            computerId,
                                                                                            MireVia.MessagingService.RemoteCommands.RemoteCommandMessageManager.GetTargetName(Constants.TargetTypes.Computer, computerId, Nothing),
                                                                                            scriptName,
                                                                                            success)

                        ' Tags the message with the computer id as text.
                        scriptResult.Tags.Add(row("ComputerID").ToString())

                        'Update time to speed up the next poll if needed
                        If queryDate > _lastHistoryEpochDate Then
                            _lastHistoryEpochDate = queryDate
                        End If

                        'Send the message over messagingservice for other systems to grab
                        MessagingService.Instance.Publish(scriptResult)

                    Next
                End If
            End Using

            If _timer IsNot Nothing Then
                _timer.Start()
            End If
        Catch ex As Exception
            ' The exception is logged and polling resumes. Any watermark advance made for rows
            ' handled before the failure is kept.
            LogEvent($"An exception occurred while polling completed scripts: {ex.Message}")
            If _timer IsNot Nothing Then
                _timer.Start()
            End If
        End Try
    End Sub
#End Region

#Region "Dispose"
    ''' <summary>
    ''' Once set, later Dispose calls do nothing.
    ''' </summary>
    Private disposedValue As Boolean

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If _timer IsNot Nothing Then
                    ' The handler is removed before the timer is disposed, so no further Elapsed
                    ' events reach this object.
                    RemoveHandler _timer.Elapsed, AddressOf CheckForCompletedScripts
                    _timer.Dispose()
                    _timer = Nothing
                End If
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
End Namespace
