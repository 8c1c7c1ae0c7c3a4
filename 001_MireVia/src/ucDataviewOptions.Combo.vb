''' <summary>
''' Selecting a view or type by its id in the option lists.
''' </summary>
Partial Public Class ucDataviewOptions

    ''' <summary>
    ''' The index of the "name" &amp; Chr(0) &amp; "id" item of cbx with that id; -1 (no selection)
    ''' when none has it.
    ''' </summary>
    Private Shared Function getComboSelectedIndex(ByVal cbx As ComboBox, ByVal id As Integer) As Integer
        For i As Integer = 0 To cbx.Items.Count - 1
            Dim text As String = cbx.Items(i).ToString()
            Dim pos As Integer = text.IndexOf(ChrW(0))
            If pos >= 0 AndAlso Val(text.Substring(pos + 1)) = id Then Return i
        Next
        Return -1
    End Function

End Class
