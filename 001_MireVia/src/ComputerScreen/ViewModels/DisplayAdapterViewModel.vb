' Holds a display adapter's hardware and driver details as plain properties. Like the driver
' entry, it offers a search string built from the adapter name through ISearchEngineItem.
Imports MireVia.ComputerScreen.Interfaces
Imports IxbeDor

Namespace ComputerScreen.ViewModels
Public Class DisplayAdapterViewModel
    Inherits ViewModelBase
    Implements ISearchEngineItem

#Region " Constructor "

    Public Sub New()

    End Sub

#End Region

#Region " Public Properties "

    Public Property Name As String

    Public Property VideoProcessor As String

    Public Property Mode As String

    Public Property Memory As String

    Public Property Architecture As String

    Public Property MemoryType As String

    Public Property AdapterDac As String

    ''' <summary>
    ''' Kept as an Integer colour depth, while Memory and Mode are held as preformatted strings.
    ''' </summary>
    Public Property BitsPerPixel As Integer

    Public Property Manufacturer As String

    Public Property DriverVersion As String

    Public Property DriverDate As DateTime

    Public Property DriverName As String

    Public Property DriverFile As String

    Public Property PnpDeviceId As String

#End Region

#Region " ISearchEngineItem Implementations "

    ''' <summary>
    ''' Uses the same rule as the driver entry: "Basic Display" yields "Basic Display +DRIVER". A
    ''' Nothing or empty Name yields String.Empty, so no search is built from the suffix alone.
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
