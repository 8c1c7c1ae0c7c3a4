' Entity for a drive row keyed by DriveID, tied to a computer only by the plain ComputerID
' integer.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Models
Public Class NetworkDrive
    <Key()>
    Public Property DriveID As Integer

    Public Property ComputerID As Integer

    Public Property Letter As String

    Public Property Model As String

    Public Property User As String

End Class
End Namespace
