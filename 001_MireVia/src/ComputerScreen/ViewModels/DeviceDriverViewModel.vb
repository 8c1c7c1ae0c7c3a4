' Holds one device driver's details and gives the search engine a search string built from the
' device name through ISearchEngineItem.
Imports MireVia.ComputerScreen.Interfaces
Imports IxbeDor

Namespace ComputerScreen.ViewModels
Public Class DeviceDriverViewModel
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
    ''' Tags the name with " +DRIVER", so "Audio Controller" becomes "Audio Controller +DRIVER". An
    ''' empty or Nothing name gives String.Empty rather than a bare " +DRIVER".
    ''' </summary>
    Public ReadOnly Property SearchString() As String Implements ISearchEngineItem.SearchString
        Get
            If String.IsNullOrEmpty(Me.Name) Then
                Return String.Empty
            Else
                Return Me.Name + " +DRIVER"
            End If
        End Get
    End Property


#End Region
End Class
End Namespace
