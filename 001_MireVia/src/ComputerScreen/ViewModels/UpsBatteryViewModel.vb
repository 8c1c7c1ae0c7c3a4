' Holds display values for one battery entry: its name, remaining charge and run time. All three
' are kept as strings, so any formatting happens before assignment, and the setters write fields
' directly without SetProperty.
Imports IxbeDor

Namespace ComputerScreen.ViewModels

  Public Class UpsBatteryViewModel
    Inherits ViewModelBase

#Region "Properties"

    Private _Name As String
    Private _ChargeRemaining As String
    Private _RunTime As String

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

    Public Property ChargeRemaining As String
      Get
        Return _ChargeRemaining
      End Get
      Set(value As String)
        _ChargeRemaining = value
      End Set
    End Property

    Public Property RunTime As String
      Get
        Return _RunTime
      End Get
      Set(value As String)
        _RunTime = value
      End Set
    End Property

#End Region

  End Class
End Namespace
