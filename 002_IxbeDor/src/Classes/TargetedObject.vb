Imports EvvaLin.Interfaces

Namespace Classes
    ''' <summary>
    ''' The parameter a menu command gets: which object (id and kind) it acts on, plus whatever
    ''' the command needs besides (a script id, a network device's probe, ...).
    ''' </summary>
    Public Class TargetedObject

        Public Sub New(targetId As Object, targetType As ManagedType, Optional additionalInfo As Object = Nothing)
            Me.TargetId = targetId
            Me.TargetType = targetType
            Me.AdditionalInfo = additionalInfo
        End Sub

        Public Property TargetId As Object
        Public Property TargetType As ManagedType
        Public Property AdditionalInfo As Object

        Public Overrides Function ToString() As String
            Return String.Format("{0} {1}", TargetType, TargetId)
        End Function
    End Class
End Namespace
