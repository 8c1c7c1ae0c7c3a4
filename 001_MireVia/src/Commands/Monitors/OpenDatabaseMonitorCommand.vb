' Opens the window for one database monitor when given its id, or opens the selection window for a
' new one when the id is 0. The id is looked up in the Agents table for the monitor's name and
' computer. OpenMonitor then either reuses a window already open under the same key or creates and
' registers a new one. CanExecute and Execute both require objCache to be set.
Imports EvvaLin
Imports EvvaLin.Interfaces
Imports IxbeDor.Classes
Imports System.Windows.Forms

Namespace Commands.Monitors
Public Class OpenDatabaseMonitorCommand
    Inherits CommandBase

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Open Database Monitor"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return Constants.OpenDatabaseMonitorCommandGuid
        End Get
    End Property

    Public Overrides Function CanExecute(parameter As Object) As Boolean
        Return objCache IsNot Nothing AndAlso (parameter Is Nothing OrElse TypeOf parameter Is Int32)
    End Function

    Public Overrides Sub Execute(parameter As Object)
        ' Only an Int32 parameter is acted on.
        If parameter IsNot Nothing AndAlso TypeOf parameter Is Int32 AndAlso objCache IsNot Nothing Then
            OpenDatabaseMonitor(CInt(parameter))
        End If
    End Sub


    Private Sub OpenDatabaseMonitor(monitorId As Integer)
        Try
            Dim connectionFactory As New MireVia.EvvaLinConnection.EvvaLinConnectionFactory
            Using lt = connectionFactory.CreateConnection(objConfig)
                ' Id 0 opens the new-monitor selection window without querying anything.
                If monitorId = 0 Then
                    OpenMonitor(0,
                                String.Empty)
                    Return
                End If

                Dim intComputerId As Int32 = 0
                Dim strName = lt.ExecuteScalarQuery($"SELECT `Name` FROM `Agents` WHERE `AgentID`= {monitorId};")

                ' An id with no matching row, or with an empty name, ends the command silently.
                If String.IsNullOrEmpty(strName) Then
                    Return
                End If

                intComputerId = Convert.ToInt32(lt.ExecuteScalarQuery($"SELECT `ComputerId` FROM `Agents` WHERE `AgentId`= {monitorId};"))

                ' A negative ComputerId from the table is passed on as 0.
                If intComputerId < 0 Then
                    intComputerId = 0
                End If

                OpenMonitor(monitorId,
                            strName,
                            intComputerId)
            End Using
        Catch ex As Exception
            ' Failures are logged at Information level and are not shown to the user.
            g_Logger.LogEvent(
                String.Format("Unable to open database monitor through command service: {0}", ex.Message),
                EventLogEntryType.Information)
        End Try
    End Sub

    Private Sub OpenMonitor(monitorId As Integer,
                            monitorName As String,
                            Optional computerId As Integer = 0)

        Dim WindowKey As String = String.Empty
        Dim frmWindow As Form = Nothing

        ' This method neither looks up the selection window nor adds it to g_OpenWindows, so each
        ' call creates a new one.
        If monitorId = 0 Then
            WindowKey = "New DAgent\New DAgent"
            frmWindow = New frmDBAgentSelection
            SetupWindow(frmWindow, WindowKey, True, True, False)
            g_Audit.AuditAction(WindowKey,
                                20,
                                0,
                                Nothing)
        Else
            ' For monitor 7 named Backup the key is DAgents\7\Backup. Because the name is part of
            ' the key, a renamed monitor gets a separate window.
            WindowKey = $"DAgents\{monitorId}\{monitorName}"
            If (g_OpenWindows.List.ContainsKey(WindowKey)) Then
                frmWindow = DirectCast(g_OpenWindows.List(WindowKey), frmDAgents)
                BringFormToFront(frmWindow)
            Else
                frmWindow = New frmDAgents(computerId, monitorId)
                ' Registered before SetupWindow so that the lookup above finds it next time.
                g_OpenWindows.List.Add(WindowKey, frmWindow)
                SetupWindow(frmWindow,
                            WindowKey,
                            True,
                            True,
                            False)
                g_Audit.AuditAction(WindowKey & "-" & frmWindow.Text,
                                    AuditActions.OpenWindow,
                                    monitorId,
                                    Nothing)
            End If
        End If
    End Sub
End Class
End Namespace
