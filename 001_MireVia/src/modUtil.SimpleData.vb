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

        ''' <summary>
        ''' The shown text (the same as Data).
        ''' </summary>
        Public Property Text As String
            Get
                Return Data
            End Get
            Set(value As String)
                Data = value
            End Set
        End Property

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

    ''' <summary>
    ''' The items of a cached combo list ("Name" & vbNullChar & "ID", as clsCache builds them) as
    ''' SimpleDataHolders; an item without an id gets 0.
    ''' </summary>
    Public Function MakeSimpleDataHolderList(items As IEnumerable) As List(Of SimpleDataHolder)
        Dim result As New List(Of SimpleDataHolder)
        If items Is Nothing Then Return result
        For Each item As Object In items
            Dim text As String = Convert.ToString(item)
            Dim parts As String() = text.Split(vbNullChar.Chars(0))
            Dim id As Integer = 0
            If parts.Length > 1 Then Integer.TryParse(parts(parts.Length - 1), id)
            result.Add(New SimpleDataHolder(id, parts(0)))
        Next
        Return result
    End Function

    ''' <summary>
    ''' The rows of a query (first column the id, second the text) as SimpleDataHolders.
    ''' </summary>
    Public Function MakeSimpleDataHolderList(sql As String, connection As EvvaLinCommon.IEvvaLinConnection) As List(Of SimpleDataHolder)
        Dim result As New List(Of SimpleDataHolder)
        Using ds As DataSet = connection.ExecuteQuery(sql)
            If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return result
            For Each row As DataRow In ds.Tables(0).Rows
                Dim id As Integer = 0
                If Not IsDBNull(row(0)) Then Integer.TryParse(row(0).ToString(), id)
                result.Add(New SimpleDataHolder(id, If(IsDBNull(row(1)), "", row(1).ToString())))
            Next
        End Using
        Return result
    End Function
End Module
