' Runs an action once after a delay in milliseconds; calling Start again restarts the countdown,
' and Cancel stops it before it fires.
Imports System.Timers

Public Class TimedAction
    Private _action As System.Action
    Private _timer As System.Timers.Timer
    Private _lock As New Object

    Public Sub New(time As Double, action As System.Action)
        _timer = New System.Timers.Timer(time)
        _timer.AutoReset = False
        _action = action
        AddHandler _timer.Elapsed, AddressOf elapsed
    End Sub

    Public Sub Start()
        SyncLock _lock
            ' Stopping before starting resets the elapsed time, so repeated Start calls push the
            ' action back.
            _timer.Stop()
            _timer.Start()
        End SyncLock
    End Sub

    Public Sub Cancel()
        SyncLock _lock
            _timer.Stop()
        End SyncLock
    End Sub

    Private Sub elapsed(sender As Object, e As ElapsedEventArgs)
        If _action IsNot Nothing Then
            _action.Invoke()
        End If
    End Sub
End Class
