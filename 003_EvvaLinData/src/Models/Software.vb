' Maps installed software rows, keyed by AppID, and two list tables keyed by name. Each Software
' row reaches its white-list and black-list entries through its own Name column.
Imports System.ComponentModel.DataAnnotations
Namespace Models

<Table("Software")>
Public Class Software
    <Key>
    Public Property AppID As Long
    Public Property ComputerID As Integer

    Public Property Name As String

    Public Property Location As String

    Public Property DateInstalled As String
    Public Property Size As Integer

    Public Property Uninstall As String

    Public Property Version As String
    Public Property Last_date As DateTime

    ''' <summary>
    ''' Both navigations reuse Name as the foreign key, so a row links to a list entry only when the
    ''' names are equal and finds none otherwise.
    ''' </summary>
    <ForeignKey("Name")>
    Public Overridable Property WhiteList As ApplicationWhiteList

    <ForeignKey("Name")>
    Public Overridable Property BlackList As ApplicationBlackList

End Class

<Table("ApplicationWhiteList")>
Public Class ApplicationWhiteList
    <Key>
    Public Property Name As String
    Public Property ID As Nullable(Of Integer)
End Class

<Table("ApplicationBlackList")>
Public Class ApplicationBlackList
    <Key>
    Public Property Name As String
    Public Property ID As Nullable(Of Integer)
End Class
End Namespace
