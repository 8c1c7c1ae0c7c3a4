' Stand-in for XPTable (XPTable.Models), a WinForms table control: a small working table whose
' rows and cells live in a TableModel and whose columns live in a ColumnModel. It shows them in a
' DataGridView, and the user's cell edits are written back to the cells' Text.
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Namespace XPTable.Models

    Public Class Cell
        Private _text As String = String.Empty

        Public Sub New()
        End Sub

        Public Sub New(text As String)
            _text = If(text, String.Empty)
        End Sub

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, String.Empty)
                Row?.TableModel?.OnCellChanged(Me)
            End Set
        End Property

        Friend Property Row As Row
    End Class

    Public Class CellCollection
        Inherits Collection(Of Cell)

        Private ReadOnly _owner As Row

        Friend Sub New(owner As Row)
            _owner = owner
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Cell)
            item.Row = _owner
            MyBase.InsertItem(index, item)
            _owner.TableModel?.OnChanged()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            _owner.TableModel?.OnChanged()
        End Sub
    End Class

    Public Class Row
        Public Sub New()
            Cells = New CellCollection(Me)
        End Sub

        Public Sub New(ParamArray texts As String())
            Me.New()
            For Each cellText In texts
                Cells.Add(New Cell(cellText))
            Next
        End Sub

        Public ReadOnly Property Cells As CellCollection
        Friend Property TableModel As TableModel
    End Class

    Public Class RowCollection
        Inherits Collection(Of Row)

        Private ReadOnly _owner As TableModel

        Friend Sub New(owner As TableModel)
            _owner = owner
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Row)
            item.TableModel = _owner
            MyBase.InsertItem(index, item)
            _owner.OnChanged()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            _owner.OnChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _owner.OnChanged()
        End Sub
    End Class

    Public Class TableModel
        Inherits Component

        Public Event Changed As EventHandler
        Public Event CellChanged As EventHandler

        Public Sub New()
            Rows = New RowCollection(Me)
        End Sub

        Public ReadOnly Property Rows As RowCollection

        Friend Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Friend Sub OnCellChanged(cell As Cell)
            RaiseEvent CellChanged(cell, EventArgs.Empty)
        End Sub
    End Class

    Public Class Column
        Public Sub New()
        End Sub

        Public Sub New(text As String)
            Me.Text = text
        End Sub

        Public Property Text As String = String.Empty
    End Class

    Public Class TextColumn
        Inherits Column

        Public Sub New()
        End Sub

        Public Sub New(text As String)
            MyBase.New(text)
        End Sub
    End Class

    Public Class ColumnCollection
        Inherits Collection(Of Column)

        Private ReadOnly _owner As ColumnModel

        Friend Sub New(owner As ColumnModel)
            _owner = owner
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Column)
            MyBase.InsertItem(index, item)
            _owner.OnChanged()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            _owner.OnChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _owner.OnChanged()
        End Sub
    End Class

    Public Class ColumnModel
        Inherits Component

        Public Event Changed As EventHandler

        Public Sub New()
            Columns = New ColumnCollection(Me)
        End Sub

        Public ReadOnly Property Columns As ColumnCollection

        Friend Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>The binder a table would make its columns with when bound to a data source.</summary>
    Public Class DataSourceColumnBinder
    End Class

    ''' <summary>The table control: the columns of ColumnModel over the rows of TableModel.</summary>
    Public Class Table
        Inherits System.Windows.Forms.UserControl
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly _grid As New System.Windows.Forms.DataGridView With {
            .Dock = System.Windows.Forms.DockStyle.Fill,
            .AllowUserToAddRows = False,
            .AllowUserToDeleteRows = False,
            .RowHeadersVisible = False,
            .BackgroundColor = System.Drawing.SystemColors.Window}
        Private _columnModel As ColumnModel
        Private _tableModel As TableModel
        Private _refreshing As Boolean

        Public Sub New()
            Controls.Add(_grid)
            AddHandler _grid.CellValueChanged, AddressOf Grid_CellValueChanged
        End Sub

        Public Property DataMember As String
        Public Property DataSourceColumnBinder As DataSourceColumnBinder

        Public Property EnableWordWrap As Boolean
            Get
                Return _grid.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.True
            End Get
            Set(value As Boolean)
                _grid.DefaultCellStyle.WrapMode = If(value, System.Windows.Forms.DataGridViewTriState.True, System.Windows.Forms.DataGridViewTriState.False)
            End Set
        End Property

        Public Property FullRowSelect As Boolean
            Get
                Return _grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            End Get
            Set(value As Boolean)
                _grid.SelectionMode = If(value, System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect, System.Windows.Forms.DataGridViewSelectionMode.CellSelect)
            End Set
        End Property

        Public Property MultiSelect As Boolean
            Get
                Return _grid.MultiSelect
            End Get
            Set(value As Boolean)
                _grid.MultiSelect = value
            End Set
        End Property

        Public Property HeaderFont As System.Drawing.Font
            Get
                Return _grid.ColumnHeadersDefaultCellStyle.Font
            End Get
            Set(value As System.Drawing.Font)
                _grid.ColumnHeadersDefaultCellStyle.Font = value
            End Set
        End Property

        Public Property ColumnModel As ColumnModel
            Get
                Return _columnModel
            End Get
            Set(value As ColumnModel)
                If _columnModel IsNot Nothing Then RemoveHandler _columnModel.Changed, AddressOf Model_Changed
                _columnModel = value
                If value IsNot Nothing Then AddHandler value.Changed, AddressOf Model_Changed
                RefreshGrid()
            End Set
        End Property

        Public Property TableModel As TableModel
            Get
                Return _tableModel
            End Get
            Set(value As TableModel)
                If _tableModel IsNot Nothing Then
                    RemoveHandler _tableModel.Changed, AddressOf Model_Changed
                    RemoveHandler _tableModel.CellChanged, AddressOf Model_CellChanged
                End If
                _tableModel = value
                If value IsNot Nothing Then
                    AddHandler value.Changed, AddressOf Model_Changed
                    AddHandler value.CellChanged, AddressOf Model_CellChanged
                End If
                RefreshGrid()
            End Set
        End Property

        ''' <summary>The rows the user has selected, in table order.</summary>
        Public ReadOnly Property SelectedItems As Row()
            Get
                Dim result As New List(Of Row)
                If _tableModel Is Nothing Then Return result.ToArray()
                For Each index In _grid.SelectedCells.Cast(Of System.Windows.Forms.DataGridViewCell).Select(Function(c) c.RowIndex).Distinct().OrderBy(Function(i) i)
                    If index >= 0 AndAlso index < _tableModel.Rows.Count Then result.Add(_tableModel.Rows(index))
                Next
                Return result.ToArray()
            End Get
        End Property

        ''' <summary>Ends the edit of the current cell: its text is written to the row's cell.</summary>
        Public Sub StopEditing()
            _grid.EndEdit()
        End Sub

        ''' <summary>The designer's settings are taken in one go: the grid is rebuilt once at EndInit.</summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            _refreshing = True
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            _refreshing = False
            RefreshGrid()
        End Sub

        Private Sub Model_Changed(sender As Object, e As EventArgs)
            If Not _refreshing Then RefreshGrid()
        End Sub

        ''' <summary>Shows a changed cell's text in place, so the selection stays.</summary>
        Private Sub Model_CellChanged(sender As Object, e As EventArgs)
            If _refreshing Then Return
            Dim cell = DirectCast(sender, Cell)
            Dim rowIndex = _tableModel.Rows.IndexOf(cell.Row)
            Dim cellIndex = cell.Row.Cells.IndexOf(cell)
            If rowIndex < 0 OrElse rowIndex >= _grid.Rows.Count OrElse cellIndex < 0 OrElse cellIndex >= _grid.Columns.Count Then
                RefreshGrid()
                Return
            End If
            _refreshing = True
            Try
                _grid.Rows(rowIndex).Cells(cellIndex).Value = cell.Text
            Finally
                _refreshing = False
            End Try
        End Sub

        Private Sub RefreshGrid()
            _refreshing = True
            Dim selected = _grid.SelectedCells.Cast(Of System.Windows.Forms.DataGridViewCell).Select(Function(c) c.RowIndex).Distinct().ToList()
            Try
                _grid.Rows.Clear()
                _grid.Columns.Clear()
                If _columnModel IsNot Nothing Then
                    For Each column In _columnModel.Columns
                        _grid.Columns.Add("c" & _grid.Columns.Count, column.Text)
                    Next
                End If
                If _tableModel Is Nothing Then Return
                For Each row In _tableModel.Rows
                    While _grid.Columns.Count < row.Cells.Count
                        _grid.Columns.Add("c" & _grid.Columns.Count, String.Empty)
                    End While
                    Dim values(_grid.Columns.Count - 1) As Object
                    For i = 0 To row.Cells.Count - 1
                        values(i) = row.Cells(i).Text
                    Next
                    If _grid.Columns.Count > 0 Then _grid.Rows.Add(values)
                Next
                _grid.ClearSelection()
                For Each index In selected.Where(Function(i) i < _grid.Rows.Count)
                    _grid.Rows(index).Selected = True
                Next
            Finally
                _refreshing = False
            End Try
        End Sub

        Private Sub Grid_CellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs)
            If _refreshing OrElse _tableModel Is Nothing OrElse e.RowIndex < 0 OrElse e.RowIndex >= _tableModel.Rows.Count Then Return
            Dim row = _tableModel.Rows(e.RowIndex)
            _refreshing = True
            Try
                While row.Cells.Count <= e.ColumnIndex
                    row.Cells.Add(New Cell)
                End While
                row.Cells(e.ColumnIndex).Text = Convert.ToString(_grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
            Finally
                _refreshing = False
            End Try
        End Sub
    End Class

End Namespace
