' Pairs a category Guid with an optional extra string identifier; both are plain read/write
' properties over backing fields, so either can change after construction.
Namespace ControlCenter.Classes
Public Class FavoriteCategoryItem

    ''' <summary>
    ''' When omitted, additionalIdentifier defaults to an empty string rather than Nothing.
    ''' </summary>
    Public Sub New(ByVal guid As Guid, Optional ByVal additionalIdentifier As String = "")
        Me.Guid = guid
        Me.AdditionalIdentifier = additionalIdentifier
    End Sub

    Private _Guid As Guid

    Public Property Guid() As Guid
        Get
            Return _Guid
        End Get
        Set(ByVal value As Guid)
            _Guid = value
        End Set
    End Property

    Private _AdditionalIdentifier As String

    Public Property AdditionalIdentifier() As String
        Get
            Return _AdditionalIdentifier
        End Get
        Set(ByVal value As String)
            _AdditionalIdentifier = value
        End Set
    End Property

End Class
End Namespace
