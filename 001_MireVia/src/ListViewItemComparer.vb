''' <summary>
''' Sorts list view rows by one column: as numbers or dates when both cells are, else as text.
''' </summary>
Public Class ListViewItemComparer
    Implements IComparer

    Private ReadOnly m_Sorter As modUtil.ListViewColumnSorter

    Public Sub New(column As Integer, Optional descending As Boolean = False)
        m_Sorter = New modUtil.ListViewColumnSorter With {.Column = column, .Order = If(descending, SortOrder.Descending, SortOrder.Ascending)}
    End Sub

    Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
        Return m_Sorter.Compare(x, y)
    End Function
End Class

''' <summary>
''' One step of a script being collected from shift-clicked commands: the agent command and its
''' parameters.
''' </summary>
Public Class LTScriptStep
    Public Property Command As Integer
    Public Property Parameters As String

    Public Sub New(command As Integer, parameters As String)
        Me.Command = command
        Me.Parameters = parameters
    End Sub
End Class
