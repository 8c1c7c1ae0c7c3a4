' The handlers the server status window's constructor wires to its slider and timer.
Partial Public Class frmServerStatus

    ' A new poll speed takes effect at once.
    Private Sub tbSpeed_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        UpdateTimer()
    End Sub

    ' Each tick refreshes the status (raised on the UI thread: SynchronizingObject is the form).
    Private Sub tmRefresh_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        UpdateData()
    End Sub

    ' The keys of the window, as in the program's other windows: F1 help, F5 refresh now, F8 close.
    Private Sub frmServerStatus_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs)
        Try
            Select Case e.KeyCode
                Case Keys.F1
                    OpenHelp(Name)
                Case Keys.F5
                    UpdateData()
                Case Keys.F8
                    Close()
            End Select
        Catch ex As Exception
            LogEvent("Error at 'frmServerStatus -> KeyUp'.  Message: " & ex.Message)
        End Try
    End Sub

    ' A busy database connection seen by the status poll goes to the program's log.
    Private Sub LogStatus(ByVal text As String)
        LogEvent("Server Status: " & text)
    End Sub

End Class
