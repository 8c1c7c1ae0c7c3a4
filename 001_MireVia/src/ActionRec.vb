''' <summary>
''' Holds one reversible action: Was carries the arguments that restore the earlier state, Is those
''' that reapply the change, and ActionStack passes one array or the other to DoIt. ToString prints
''' each on its own CRLF-terminated line.
''' </summary>
Public Class ActionRec
    Public DoIt As RedoDelegate
    Public Was() As Object
    Public [Is]() As Object

    Public Sub New(backward As Object(), forward As Object(), worker As RedoDelegate)
        Was = backward
        [Is] = forward
        DoIt = worker
    End Sub


    Public Overrides Function ToString() As String
        Dim retVal As New Text.StringBuilder

        For a As Integer = 0 To Was.Count - 1
            retVal.AppendFormat("  WAS({0}): {1}{2}", a, Was(a), vbCrLf)
        Next

        For a As Integer = 0 To [Is].Count - 1
            retVal.AppendFormat("  IS({0}): {1}{2}", a, [Is](a), vbCrLf)
        Next

        retVal.AppendFormat("  DELEGATE: {0}{1}", DoIt, vbCrLf)

        Return retVal.ToString
    End Function
End Class
