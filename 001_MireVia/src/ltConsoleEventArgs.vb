''' <summary>
''' Event data exposing the given Hashtable of arguments as the public Args field.
''' </summary>
Public Class ltConsoleEventArgs
    Inherits EventArgs

    Public Args As Hashtable
    Public Sub New(ByVal Arguments As Hashtable)
        Args = Arguments
    End Sub
End Class
