' Wraps a user's name. ToString returns that name, so anything that renders the object as text
' shows the name.
Imports IxbeDor

Namespace ComputerScreen.ViewModels
  Public Class UserViewModel
    Inherits ViewModelBase

#Region " Properties "

    Private _Name As String

#End Region

#Region " Public Properties"

    Public Property Name As String
      Get
        Return _Name
      End Get
      Set(value As String)
        _Name = value
      End Set
    End Property

#End Region

#Region " Functions & Overrides "

    Public Overrides Function ToString() As String
      ' Returns Nothing when Name has not been set.
      Return Name
    End Function

#End Region

  End Class
End Namespace
