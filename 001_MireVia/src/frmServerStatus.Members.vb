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

End Class
