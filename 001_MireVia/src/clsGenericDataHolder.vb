''' <summary>
''' Carries an id, name and tag object, and shows as its name.
''' </summary>
Public Class clsGenericDataHolder
    Public Id As Integer = -1
    Public Name As String = ""
    Public Tag As Object

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class
