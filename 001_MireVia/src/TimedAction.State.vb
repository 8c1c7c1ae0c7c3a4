Partial Public Class TimedAction
    ''' <summary>
    ''' True from Start until the action runs or Cancel is called.
    ''' </summary>
    Public ReadOnly Property IsStarted As Boolean
        Get
            SyncLock _lock
                Return _timer.Enabled
            End SyncLock
        End Get
    End Property
End Class
