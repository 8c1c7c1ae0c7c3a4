' Holds a drive's raw size and free-space numbers, file system, model, SMART readings and space
' breakdown. Only IsSsd and IsInternal pass through the base class's SetProperty with their
' property names. Every other property is a plain auto-property that does not.
Imports IxbeDor
Imports System.Collections.ObjectModel

Namespace ComputerScreen.ViewModels
Public Class HardDriveViewModel
    Inherits ViewModelBase

#Region " Constructor "

    Public Sub New()

    End Sub

#End Region

#Region " Public Properties "

    Public Property DriveId As Integer

    Public Property Letter As String

    Public Property Size As Long

    Public Property FreeSpace As Long

    Public Property TotalFrag As Long

    Public Property FileSystem As String

    Public Property Model As String

    Public Property Volume As String

    Public Property SmartData As ObservableCollection(Of SmartViewModel)

    Public Property SpaceData As ObservableCollection(Of KeyValuePair(Of String, Long))

    ''' <summary>
    ''' An Integer here, whereas the summary drive model stores PercentUsed as a Long.
    ''' </summary>
    Public Property PercentUsed As Integer


    ''' <summary>
    ''' Backing field for IsSsd; assign through the property so that SetProperty is called.
    ''' </summary>
    Private _isSsd As Boolean
    Public Property IsSsd As Boolean
        Get
            Return _isSsd
        End Get
        Set(value As Boolean)
            ' The literal "IsSsd" is passed as the property name, so it has to be kept in step if
            ' the property is renamed.
            SetProperty(_isSsd, value, "IsSsd")
        End Set
    End Property


    Private _isInternal As Boolean
    Public Property IsInternal As Boolean
        Get
            Return _isInternal
        End Get
        Set(value As Boolean)
            ' The literal "IsInternal" must likewise follow any rename of the property.
            SetProperty(_isInternal, value, "IsInternal")
        End Set
    End Property

    Public Property IsMissing As Boolean

#End Region

End Class
End Namespace
