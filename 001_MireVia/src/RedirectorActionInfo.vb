''' <summary>
''' Carries the target computer and the redirector name for a redirector action.
''' </summary>
Public Class RedirectorActionInfo
    Public Property ComputerId As Integer
    Public Property ComputerName As String
    Public Property RedirectorName As String

    Public Sub New(computerId As Integer, computerName As String, redirectorName As String)
        Me.ComputerId = computerId
        Me.ComputerName = computerName
        Me.RedirectorName = redirectorName
    End Sub
End Class
