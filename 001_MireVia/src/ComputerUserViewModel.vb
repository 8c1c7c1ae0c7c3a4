''' <summary>
''' Pairs a console id with a user name and state, and formats them for display. An Offline state
''' always shows "Agent Offline", whatever the name. Any other state shows "name (state)", with the
''' state's enum name lowercased.
''' </summary>
Public Class ComputerUserViewModel

#Region " Properties "

#Region " ConsoleId "

    Public Property ConsoleId As Integer

#End Region

#Region " Username "

    Public Property Username As String

#End Region

#Region " State "

    Public Property State As ComputerUserState

#End Region

#End Region

#Region " Methods "

    Public Overrides Function ToString() As String

        If (State = ComputerUserState.Offline) Then

            Return "Agent Offline"

        Else

            Return String.Format("{0} ({1})", Username, State.ToString("g").ToLowerInvariant)

        End If

    End Function

#End Region

End Class
