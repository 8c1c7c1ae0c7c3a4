' Stores a single computer ID given to the constructor and exposes it read-only, so a tag's
' routing key never changes after creation.
Namespace ComputerScreen.Classes
    ''' <summary>
    ''' Computer view/control tags for messaging routing 
    ''' </summary>
    Public NotInheritable Class ComputerScreenNotificationTag
        Private _computerId As Int32

        Public Sub New(computerId As Int32)
            _computerId = computerId
        End Sub

        Public ReadOnly Property ComputerId As Int32
            Get
                Return _computerId
            End Get
        End Property
    End Class
End Namespace
