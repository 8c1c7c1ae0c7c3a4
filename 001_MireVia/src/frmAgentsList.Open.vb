''' <summary>
''' Opening the monitor selected in one of the monitor lists (Open menu, Enter key).
''' </summary>
Partial Public Class frmAgentsList

    ''' <summary>
    ''' Opens the selected monitor of the list that sent it, or of the list on the current tab
    ''' when the Open menu item sent it: the internal (database) monitors in their own window,
    ''' the others in the monitor window.
    ''' </summary>
    Private Sub AgentOpen(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim lst As LabListView = TryCast(sender, LabListView)
            If lst Is Nothing Then
                If tabAlerts.SelectedTab Is tabAlerts_Alerts Then
                    lst = lstNetworkMonitors
                ElseIf tabAlerts.SelectedTab Is tabAlerts_Tech Then
                    lst = lstSystemMonitors
                ElseIf tabAlerts.SelectedTab Is tabAlerts_Agents Then
                    lst = lstDatabaseMonitors
                ElseIf tabAlerts.SelectedTab Is tabRemoteNetworkMonitors Then
                    lst = RemoteNetworkMonitorsLabListView
                Else
                    Exit Sub
                End If
            End If
            Dim agentID As Integer = CInt(Val(lst.SelectedID))
            If agentID <= 0 Then Exit Sub
            If lst Is lstDatabaseMonitors Then
                objFrmMain.OpenWindow_DAgent(lst, e, agentID)
            Else
                objFrmMain.OpenWindow_Agent(Nothing, e, agentID)
            End If
        Catch ex As Exception
            LogEvent("frmAgentsList AgentOpen: " & ex.Message)
        End Try
    End Sub

End Class
