Imports System.ComponentModel

''' <summary>
''' A contact of a client that receives managed services, with its services loaded on expansion.
''' </summary>
Public Class MasterContact
    Public Property ContactID As Integer
    Public Property FirstName As String = ""
    Public Property LastName As String = ""
    Public Property Email As String = ""
    Public Property Services As BindingList(Of DetailManagedService)
End Class
