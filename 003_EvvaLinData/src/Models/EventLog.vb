Imports System.ComponentModel.DataAnnotations

Namespace Models
Public Class EventLog
    Public Property ComputerId As Int32
    Public Property LogName As String
    Public Property EventType As Int32
    Public Property Source As String
    Public Property TimeGen As System.DateTime
    Public Property Message As String
    Public Property EventId As Int32
    ''' <summary>
    ''' This maps LastDate to the Last_date column.
    ''' </summary>
    <Column("Last_date")>
    Public Property LastDate As System.DateTime
    Public Property BlackListId As Int32
    ''' <summary>
    ''' This must name the scalar property exactly as it is spelled above, ComputerId.
    ''' </summary>
    <ForeignKey("ComputerId")>
    Public Overridable Property Computer As Computer
End Class
End Namespace
