''' <summary>
''' Derives from EvvaLinDataException, so catching the base also catches permission errors.
''' </summary>
<Serializable()>
Public Class EvvaLinDataPermissionsException
    Inherits EvvaLin.Data.EvvaLinDataException

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
End Class
