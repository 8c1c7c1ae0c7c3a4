' Wraps one GeneralComputerInfo supplied at construction and exposes it through a read-only
' property, so the reference cannot be replaced afterwards.
Namespace ComputerScreen.Classes
    Public Class ComputerContext
        Private _generalComputerInfo As GeneralComputerInfo
        Public ReadOnly Property GeneralCompInfo As GeneralComputerInfo
            Get
                Return _generalComputerInfo
            End Get
        End Property

        Public Sub New(GeneralComputerInfo As GeneralComputerInfo)
            _generalComputerInfo = GeneralComputerInfo
        End Sub
    End Class
End Namespace
