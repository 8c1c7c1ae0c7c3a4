''' <summary>
''' Public fields that group a System.Threading.Timer with two Boolean flags, Executing and
''' Shutdown.
''' </summary>
Friend Class TimerState
    Public tmr As System.Threading.Timer
    Public Executing As Boolean
    Public Shutdown As Boolean
End Class
