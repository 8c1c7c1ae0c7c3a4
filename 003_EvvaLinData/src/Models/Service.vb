' Records one service entry per row for a computer, keyed by a Long ServiceID. ComputerID is a
' plain column with no navigation, and Last_date is stored without any Kind adjustment.
Imports System.ComponentModel.DataAnnotations
Namespace Models
Public Class Service

    <Key>
    Public Property ServiceID As Long
    Public Property ComputerID As Integer

    Public Property Name As String

    Public Property Display As String

    Public Property State As String

    Public Property Startup As String

    Public Property PathName As String

    Public Property ServiceType As String

    Public Property UserName As String
    Public Property Driver As Integer
    Public Property Last_date As DateTime
    Public Property RunLevels As String


End Class
End Namespace
