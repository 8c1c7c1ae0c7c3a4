' Holds a monitor's name and driver details and supplies the plain monitor name as its search
' string through ISearchEngineItem.
Imports MireVia.ComputerScreen.Interfaces
Imports IxbeDor

Namespace ComputerScreen.ViewModels
Public Class DisplayMonitorViewModel
    Inherits ViewModelBase
    Implements ISearchEngineItem

#Region " Constructor "

    Public Sub New()

    End Sub

#End Region

#Region " Public Properties "
    Public Property Name As String

    Public Property DriverVersion As String

    Public Property DriverDate As DateTime

    Public Property DriverName As String

    Public Property DriverFile As String

    Public Property Manufacturer As String

    Public Property PnpDeviceId As String
#End Region

#Region " ISearchEngineItem Implementations "

    ''' <summary>
    ''' Unlike the adapter and driver entries, this adds no " +DRIVER" suffix and returns the name
    ''' as is. A Nothing or empty name becomes String.Empty, so callers never receive Nothing.
    ''' </summary>
    Public ReadOnly Property SearchString() As String Implements ISearchEngineItem.SearchString
        Get
            If Not String.IsNullOrEmpty(Me.Name) Then
                Return Me.Name
            End If

            Return String.Empty
        End Get
    End Property

#End Region

End Class
End Namespace
