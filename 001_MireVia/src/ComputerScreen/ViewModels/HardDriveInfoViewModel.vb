' Summarizes a drive for display with its letter, capacity as preformatted text, percent used as a
' Long, and named space figures. SpaceData starts as Nothing until a caller assigns it.
Imports IxbeDor
Imports System.Collections.ObjectModel

Namespace ComputerScreen.ViewModels
Public Class HardDriveInfoViewModel
    Inherits ViewModelBase

#Region " Constructor "

    Public Sub New()

    End Sub

#End Region

#Region " Public Properties "

    Public Property DriveId As Integer

    Public Property Letter As String

    Public Property Capacity As String

    Public Property PercentUsed As Long

    Public Property SpaceData As ObservableCollection(Of KeyValuePair(Of String, Long))

#End Region

End Class
End Namespace
