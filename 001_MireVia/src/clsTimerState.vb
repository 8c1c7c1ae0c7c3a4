''' <summary>
''' The state handed to a Threading.Timer callback (frmOutput, frmConsole): the timer itself, so the
''' callback can stop and re-arm it.
''' </summary>
Public Class clsTimerState
    Public myTimer As Threading.Timer
End Class
