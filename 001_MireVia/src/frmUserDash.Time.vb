''' <summary>
''' The time of a timer or slip as the dashboard lists show it.
''' </summary>
Partial Public Class frmUserDash

    ''' <summary>
    ''' Minutes as hours and minutes, "h:mm" (for example 75 gives "1:15", 5 gives "0:05").
    ''' </summary>
    Private Shared Function GetTimeForDisplay(ByVal minutes As Integer) As String
        Dim sign As String = If(minutes < 0, "-", "")
        minutes = Math.Abs(minutes)
        Return sign & (minutes \ 60).ToString() & ":" & (minutes Mod 60).ToString("00")
    End Function

End Class
