' Event data that carries the name of a changed property and its new value. Both are set once in
' the constructor and exposed read-only.
Namespace SSO.Helpers
Public Class StateChangedEventArgs
    Inherits EventArgs

    Private _PropertyName As String
    Private _Value As Object

    Public Sub New(propertyName As String, value As Object)
        _PropertyName = propertyName
        _Value = value
    End Sub

    Public ReadOnly Property PropertyName As String
        Get
            Return _PropertyName
        End Get
    End Property

    Public ReadOnly Property Value As Object
        Get
            Return _Value
        End Get
    End Property
End Class
End Namespace
