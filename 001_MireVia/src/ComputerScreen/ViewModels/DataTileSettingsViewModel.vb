' Holds a data tile's fixed identity, name and icon, plus a Pinned flag that can change later.
Imports IxbeDor

Namespace ComputerScreen.ViewModels
    Public Class DataTileSettingsViewModel
        Inherits ViewModelBase

        Public Sub New(GUID As Guid, Name As String, Icon As Object)

            Me.GUID = GUID
            Me.Name = Name
            Me.Icon = Icon

        End Sub

        Public Property GUID As Guid
        Public Property Name As String
        Public Property Icon As Object

        Private _pinned As Boolean
        Public Property Pinned As Boolean
            Get
                Return _pinned
            End Get
            Set
                ' Only this property raises change notification, through the base SetProperty, so
                ' bound views see pin toggles.
                SetProperty(_pinned, Value)
            End Set
        End Property


    End Class
End Namespace
