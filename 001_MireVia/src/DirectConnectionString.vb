''' <summary>
''' Supplies a connection format string whose slots 0 to 4 take host, port, database, user and
''' password.
''' </summary>
Public Class DirectConnectionString
    Public Shared ReadOnly Property ConnectionFormatString As String
        Get
            Return "Data Source=""{0}"";Max Pool Size=10;Binary As Guid=True;Tiny As Boolean=True;Port={1};Database=""{2}"";User Id=""{3}"";Password=""{4}"";Character Set=utf8;Pooling=True;"
        End Get
    End Property
End Class
