Imports System.Runtime.CompilerServices

Namespace ComputerScreen.ValueExtensions
    ''' <summary>
    ''' Runs a tile's SQL text (a query of its QueryAppensions) on its own.
    ''' </summary>
    Module SqlTextExtensions

        ''' <summary>
        ''' The first column of the first row, converted to T; Nothing (T's default) when there is
        ''' no row or the value is NULL.
        ''' </summary>
        <Extension>
        Public Async Function GetValueAsync(Of T)(sql As String) As Task(Of T)
            Dim value As Object = Await AsyncHelpers.GetValueAsync(Of Object)(sql)
            If value Is Nothing OrElse IsDBNull(value) Then Return Nothing
            Return CType(value, T)
        End Function

    End Module
End Namespace
