Namespace EvvaLinCommon.EnumHelpers
    Public NotInheritable Class EnumUtil
        Private Sub New()
        End Sub

        ''' <summary>
        ''' The member of the enum type named by the text (its name in any case, or its number);
        ''' throws ArgumentException when the text names none.
        ''' </summary>
        Public Shared Function Parse(enumType As Type, value As String) As Object
            Return [Enum].Parse(enumType, value, True)
        End Function
    End Class
End Namespace
