''' <summary>
''' Holds the name of an uploaded file in a single settable property.
''' </summary>
Public Class UploadedFileViewModel

    Public Property Filename As String

End Class
