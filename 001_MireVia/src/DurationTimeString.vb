' Parses a duration written as "1d 2h 3m 4s", or "2h 3m 4s" without days, into a total number of
' seconds. The constructor first validates the whole string against the two regex patterns, then
' peels off one unit at a time.
Imports System.Text.RegularExpressions

Public Class DurationTimeString
    ''' <summary>
    ''' TIME_CHARACTERS and TIME_SECOND_MULTIPLIERS are parallel: index i gives a unit letter and
    ''' the number of seconds in that unit.
    ''' </summary>
    Private Const TIME_CHARACTERS As String = "dhms"
    Private TIME_SECOND_MULTIPLIERS() As Integer = {86400, 3600, 60, 1}

    Private _totalSeconds As Long = 0
    Public ReadOnly Property TotalSeconds As Long
        Get
            Return Me._totalSeconds
        End Get
    End Property

    Public Sub New(ByVal durationString As String)
        If Not DurationTimeString.IsDurationString(durationString) Then
            Throw New System.Exception(String.Format("Value {0} is not a valid Duration String", durationString))
        End If

        Dim arrTimeChar() = TIME_CHARACTERS.ToCharArray()

        Dim startAtIndex As Integer = 0
        ' Without a day part, the loop starts at the hours entry.
        If Not IsDurationStringWithDay(durationString) Then
            startAtIndex = 1
        End If

        ' Each pass splits on the unit letter, adds the number before it times its multiplier, and
        ' carries on with the rest. For example, "1d 2h 3m 4s" gives 86400 + 7200 + 180 + 4 =
        ' 93784.
        For i As Integer = startAtIndex To 3 Step 1
            Dim arrTimePart() = durationString.Split(arrTimeChar(i))
            Me._totalSeconds += (CLng(arrTimePart(0).Trim()) * TIME_SECOND_MULTIPLIERS(i))
            durationString = arrTimePart(1).Trim()
        Next
    End Sub

    Public Shared Function IsDurationString(ByVal durationString As String) As Boolean
        If Not (DurationTimeString.IsDurationStringWithDay(durationString) OrElse DurationTimeString.IsDurationStringWithoutDay(durationString)) Then Return False
        Return True
    End Function

    Private Shared Function IsDurationStringWithDay(durationString As String) As Boolean
        Return Regex.IsMatch(durationString, "^[0-9]+d [0-9]+h [0-9]+m [0-9]+s$")
    End Function

    Private Shared Function IsDurationStringWithoutDay(durationString As String) As Boolean
        Return Regex.IsMatch(durationString, "^[0-9]+h [0-9]+m [0-9]+s$")
    End Function
End Class
