Imports System.ComponentModel.DataAnnotations

Namespace Models
''' <summary>
''' A row of eventlogs. The table has no key column: an event is told apart by all it holds (the
''' same columns as UnitContainer's Md5Key), so those together are its key.
''' </summary>
Public Class EventLog
    <Key, Column(Order:=0)>
    Public Property ComputerId As Int32
    <Key, Column(Order:=1)>
    Public Property LogName As String
    <Key, Column(Order:=3)>
    Public Property EventType As Int32
    <Key, Column(Order:=4)>
    Public Property Source As String
    <Key, Column(Order:=5)>
    Public Property TimeGen As System.DateTime
    <Key, Column(Order:=6)>
    Public Property Message As String
    <Key, Column(Order:=2)>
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
