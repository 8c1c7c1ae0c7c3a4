''' <summary>
''' Carries the target computer's id and name for a tunnel action.
''' </summary>
Public Class TunnelActionInfo
    Public Property ComputerId As Integer
    Public Property ComputerName As String

    Public Sub New(computerId As Integer, computerName As String)
        Me.ComputerId = computerId
        Me.ComputerName = computerName
    End Sub
End Class
