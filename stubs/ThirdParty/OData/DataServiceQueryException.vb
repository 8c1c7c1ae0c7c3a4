' Stand-in for the OData client's query failure (Microsoft.OData.Client.DataServiceQueryException):
' the exception an OData query throws when the service answers with an error.
Namespace Microsoft.OData.Client
    Public Class DataServiceQueryException
        Inherits InvalidOperationException

        Public Sub New()
        End Sub

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(message As String, innerException As Exception)
            MyBase.New(message, innerException)
        End Sub
    End Class
End Namespace
