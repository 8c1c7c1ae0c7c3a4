' Holds the name of an uploaded file. The setter assigns the field directly rather than through
' SetProperty.
Imports IxbeDor

Namespace ComputerScreen.ViewModels
  Public Class UploadedFileViewModel
    Inherits ViewModelBase

    Private _Filename As String
    Public Property Filename As String
      Get
        Return _Filename
      End Get
      Set(value As String)
        _Filename = value
      End Set
    End Property

  End Class
End Namespace
