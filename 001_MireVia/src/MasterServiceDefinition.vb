''' <summary>
''' A catalog definition as listed in the catalog and on a group (with the group's search limit
''' and whether it was ever assigned, which locks its type).
''' </summary>
Public Class MasterServiceDefinition
    Inherits ManagedServiceDefinition

    Public Property SearchID As Integer
    Public Property SearchName As String = ""
    Public Property IsDeployed As Boolean

    Public Sub New()
    End Sub

    Public Sub New(source As ManagedServiceDefinition)
        MyBase.New(source)
        Dim master = TryCast(source, MasterServiceDefinition)
        If master IsNot Nothing Then
            SearchID = master.SearchID
            SearchName = master.SearchName
            IsDeployed = master.IsDeployed
        End If
    End Sub

End Class
