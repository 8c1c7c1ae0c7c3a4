' Describes a group by id and name, with the ids of its parent groups, its master group, template
' and auto-join search, and whether it is a location's default. ParentGroupIds starts as Nothing
' until a collection is assigned.
Imports IxbeDor

Imports System.Collections.ObjectModel

Namespace ComputerScreen.ViewModels
Public Class GroupViewModel
    Inherits ViewModelBase


    Public Sub New()

    End Sub

    Public Property GroupId As Integer

    Public Property ParentGroupIds As ObservableCollection(Of Integer)

    Public Property Name As String

    Public Property MasterGroup As String

    Public Property AutoJoinSearch As String

    Public Property TemplateName As String

    Public Property IsLocationDefault As Boolean
End Class
End Namespace
