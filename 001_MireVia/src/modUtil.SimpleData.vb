''' <summary>
''' Combo box items that carry an id with their text (SimpleDataHolder) and the helpers that
''' select and read them.
''' </summary>
Public Partial Module modUtil

    ''' <summary>
    ''' An id and the text shown for it.
    ''' </summary>
    Public Class SimpleDataHolder
        Public Property Id As Integer
        Public Property Data As String

        Public Sub New(id As Integer, data As String)
            Me.Id = id
            Me.Data = data
        End Sub

        Public Overrides Function ToString() As String
            Return Data
        End Function
    End Class

    ''' <summary>
    ''' Selects the item with this id; the first item when none has it.
    ''' </summary>
    Public Sub SimpleComboBoxEnsureIdSelected(combo As ComboBox, id As Integer)
        For i As Integer = 0 To combo.Items.Count - 1
            Dim holder As SimpleDataHolder = TryCast(combo.Items(i), SimpleDataHolder)
            If holder IsNot Nothing AndAlso holder.Id = id Then
                combo.SelectedIndex = i
                Return
            End If
        Next
        If combo.Items.Count > 0 Then combo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The id of the selected item (0 when none is selected).
    ''' </summary>
    Public Function SimpleComboboxGetSelectedId(combo As ComboBox) As Integer
        Dim holder As SimpleDataHolder = TryCast(combo.SelectedItem, SimpleDataHolder)
        Return If(holder Is Nothing, 0, holder.Id)
    End Function
End Module
