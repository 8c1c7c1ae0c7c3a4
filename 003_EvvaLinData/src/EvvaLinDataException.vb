''' <summary>
''' Exception that carries only a message and is marked Serializable;
''' EvvaLinDataPermissionsException derives from it.
''' </summary>
<Serializable()>
Public Class EvvaLinDataException
    Inherits Exception

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
End Class
