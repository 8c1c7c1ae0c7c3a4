Imports Newtonsoft.Json

Namespace EvvaLin.Helper
    ''' <summary>
    ''' JSON text to objects and back (Newtonsoft).
    ''' </summary>
    Public NotInheritable Class JSONHelper
        Private Sub New()
        End Sub

        ''' <summary>
        ''' The object the JSON text describes; throws JsonException when the text is no JSON of T.
        ''' </summary>
        Public Shared Function FromJSON(Of T)(json As String) As T
            Return JsonConvert.DeserializeObject(Of T)(json)
        End Function
    End Class
End Namespace
