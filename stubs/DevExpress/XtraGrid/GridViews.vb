' Stand-in for DevExpress.XtraGrid views and columns (DevExpress WinForms grid): BaseView,
' ColumnView and GridView show their data source's rows in the columns they define, on a WinForms
' DataGridView in virtual mode. A view keeps its rows filtered (the find text, turned into a criteria
' tree that is evaluated per row) and sorted (column SortOrder, header clicks); row handles are positions in that
' shown order. It raises the events the forms handle (FocusedRowChanged, DoubleClick,
' MasterRowExpanding). Written from the callers in MireVia; only what they use.

Imports System.Collections.Specialized
Imports DevExpress.Data
Imports DevExpress.Data.Filtering
Imports DevExpress.Data.Filtering.Helpers
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base

Namespace DevExpress.XtraGrid.Views.Base

    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs

        Public Sub New(prevFocusedRowHandle As Integer, focusedRowHandle As Integer)
            Me.PrevFocusedRowHandle = prevFocusedRowHandle
            Me.FocusedRowHandle = focusedRowHandle
        End Sub

        Public ReadOnly Property PrevFocusedRowHandle As Integer
        Public ReadOnly Property FocusedRowHandle As Integer
    End Class

    Public Delegate Sub FocusedRowChangedEventHandler(sender As Object, e As FocusedRowChangedEventArgs)

    ''' <summary>A view of a GridControl's data.</summary>
    Public MustInherit Class BaseView
        Inherits Component
        Implements ISupportInitialize

        Public Property Name As String = ""

        Private _gridControl As GridControl

        ''' <summary>The grid control the view belongs to.</summary>
        Public Property GridControl As GridControl
            Get
                Return _gridControl
            End Get
            Set(value As GridControl)
                _gridControl = value
            End Set
        End Property

        Public Event DoubleClick As EventHandler

        Protected Sub RaiseDoubleClick(e As EventArgs)
            RaiseEvent DoubleClick(Me, e)
        End Sub

        ''' <summary>The control that shows the view (built when first asked for).</summary>
        Friend MustOverride ReadOnly Property Display As Control

        ''' <summary>Shows the rows of a data source.</summary>
        Friend MustOverride Sub SetDataSource(dataSource As Object)

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Overridable Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    Public Class ColumnViewOptionsBehavior
        Friend Owner As ColumnView
        Private _editable As Boolean = True

        Public Property Editable As Boolean
            Get
                Return _editable
            End Get
            Set(value As Boolean)
                _editable = value
                If Owner IsNot Nothing Then Owner.ApplyOptions()
            End Set
        End Property

    End Class

    Public Class ColumnViewOptionsSelection
        Friend Owner As ColumnView
        Private _multiSelect As Boolean

        Public Property MultiSelect As Boolean
            Get
                Return _multiSelect
            End Get
            Set(value As Boolean)
                _multiSelect = value
                If Owner IsNot Nothing Then Owner.ApplyOptions()
            End Set
        End Property
    End Class

    Public Class ColumnViewOptionsFind
        Friend Owner As ColumnView
        Private _alwaysVisible As Boolean

        Public Property AllowFindPanel As Boolean = True

        ''' <summary>Shows the find box above the rows.</summary>
        Public Property AlwaysVisible As Boolean
            Get
                Return _alwaysVisible
            End Get
            Set(value As Boolean)
                _alwaysVisible = value
                If Owner IsNot Nothing Then Owner.ApplyOptions()
            End Set
        End Property
    End Class

    ''' <summary>A view that shows rows in columns.</summary>
    Public MustInherit Class ColumnView
        Inherits BaseView

        Private ReadOnly _columns As GridColumnCollection
        Private _dataSource As Object
        Private _list As IList
        Private _props As PropertyDescriptorCollection
        Private _rows As New List(Of Integer)
        Private _findText As String = ""
        Private _focusedRowHandle As Integer = GridControl.InvalidRowHandle
        Private _building As Boolean

        Private _panel As Panel
        Private _findBox As TextBox
        Private _findPanel As Panel
        Protected Friend Grid As DataGridView

        Protected Sub New()
            _columns = New GridColumnCollection(Me)
            OptionsBehavior.Owner = Me
            OptionsSelection.Owner = Me
            OptionsFind.Owner = Me
        End Sub

        Public ReadOnly Property Columns As GridColumnCollection
            Get
                Return _columns
            End Get
        End Property

        Public ReadOnly Property OptionsBehavior As New ColumnViewOptionsBehavior()
        Public ReadOnly Property OptionsSelection As New ColumnViewOptionsSelection()
        Public ReadOnly Property OptionsFind As New ColumnViewOptionsFind()

        Public Event FocusedRowChanged As FocusedRowChangedEventHandler

        ''' <summary>Shows only the rows in which some shown column contains the text.</summary>
        Public Sub ApplyFindFilter(text As String)
            _findText = If(text, "")
            If _findBox IsNot Nothing AndAlso _findBox.Text <> _findText Then _findBox.Text = _findText
            Rebuild()
        End Sub

        ''' <summary>The criteria the find text stands for: Contains over every shown column.</summary>
        Private Function FindCriteria() As CriteriaOperator
            If String.IsNullOrWhiteSpace(_findText) Then Return Nothing
            Dim result As CriteriaOperator = Nothing
            For Each word In _findText.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                Dim anyColumn As New GroupOperator(GroupOperatorType.Or)
                For Each c In VisibleColumns()
                    anyColumn.Operands.Add(New FunctionOperator(FunctionOperatorType.Contains, New OperandProperty(c.FieldName), New OperandValue(word)))
                Next
                result = GroupOperator.Combine(GroupOperatorType.And, result, anyColumn)
            Next
            Return result
        End Function

        Friend Property FocusedRowHandle As Integer
            Get
                Return _focusedRowHandle
            End Get
            Set(value As Integer)
                If value < 0 OrElse value >= _rows.Count Then value = GridControl.InvalidRowHandle
                If Grid IsNot Nothing AndAlso value >= 0 AndAlso Grid.Columns.Count > 0 Then
                    Dim col = Grid.Columns.Cast(Of DataGridViewColumn)().FirstOrDefault(Function(c) c.Visible)
                    If col IsNot Nothing Then
                        Grid.CurrentCell = Grid.Rows(value).Cells(col.Index)
                        Return
                    End If
                End If
                SetFocusedRow(value)
            End Set
        End Property

        Private Sub SetFocusedRow(handle As Integer)
            If handle = _focusedRowHandle Then Return
            Dim prev = _focusedRowHandle
            _focusedRowHandle = handle
            RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs(prev, handle))
        End Sub

        ''' <summary>The data-source row shown at a row handle (Nothing for an invalid handle).</summary>
        Public Function GetRow(rowHandle As Integer) As Object
            If _list Is Nothing OrElse rowHandle < 0 OrElse rowHandle >= _rows.Count Then Return Nothing
            Return _list(_rows(rowHandle))
        End Function

        Public Function GetFocusedRow() As Object
            Return GetRow(_focusedRowHandle)
        End Function

        Friend Function GetRowCellValue(rowHandle As Integer, fieldName As String) As Object
            Dim r = GetRow(rowHandle)
            If r Is Nothing Then Return Nothing
            Return ReadValue(r, fieldName)
        End Function

        ''' <summary>The handles of the selected rows (the focused row when none is selected).</summary>
        Public Function GetSelectedRows() As Integer()
            Dim result As New List(Of Integer)
            If Grid IsNot Nothing Then
                For Each r As DataGridViewRow In Grid.SelectedRows
                    If r.Index >= 0 AndAlso r.Index < _rows.Count Then result.Add(r.Index)
                Next
                If result.Count = 0 Then
                    For Each c As DataGridViewCell In Grid.SelectedCells
                        If c.RowIndex >= 0 AndAlso c.RowIndex < _rows.Count AndAlso Not result.Contains(c.RowIndex) Then result.Add(c.RowIndex)
                    Next
                End If
            End If
            If result.Count = 0 AndAlso _focusedRowHandle >= 0 Then result.Add(_focusedRowHandle)
            result.Sort()
            Return result.ToArray()
        End Function

        Public Sub BestFitColumns()
            If Grid Is Nothing Then Return
            Grid.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        End Sub

        ''' <summary>A view without columns shows every simple property of the rows.</summary>
        Private Sub PopulateColumns()
            _columns.Clear()
            If _props Is Nothing Then Return
            Dim i = 0
            For Each pd As PropertyDescriptor In _props
                If Not pd.IsBrowsable OrElse GetType(IList).IsAssignableFrom(pd.PropertyType) AndAlso pd.PropertyType IsNot GetType(String) AndAlso pd.PropertyType IsNot GetType(Byte()) Then Continue For
                _columns.Add(New GridColumn() With {.FieldName = pd.Name, .Caption = pd.DisplayName, .Name = "col" & pd.Name, .Visible = True, .VisibleIndex = i})
                i += 1
            Next
        End Sub

        Friend Function VisibleColumns() As List(Of GridColumn)
            Return _columns.Where(Function(c) c.Visible).OrderBy(Function(c) If(c.VisibleIndex < 0, Integer.MaxValue, c.VisibleIndex)).ToList()
        End Function

#Region "Data"

        Friend Overrides Sub SetDataSource(dataSource As Object)
            If _dataSource IsNot Nothing Then Unhook(_dataSource)
            _dataSource = dataSource
            _list = Nothing
            _props = Nothing
            If dataSource IsNot Nothing Then
                Dim l = ListBindingHelper.GetList(dataSource)
                If TypeOf l Is IList Then
                    _list = DirectCast(l, IList)
                ElseIf TypeOf l Is IEnumerable Then
                    _list = DirectCast(l, IEnumerable).Cast(Of Object)().ToList()
                End If
                _props = ListBindingHelper.GetListItemProperties(dataSource)
                Hook(dataSource)
            End If
            If _columns.Count = 0 Then PopulateColumns()
            _focusedRowHandle = GridControl.InvalidRowHandle
            RebuildColumns()
            Rebuild()
        End Sub

        Private Sub Hook(source As Object)
            Dim bl = TryCast(source, IBindingList)
            If bl Is Nothing AndAlso TypeOf source Is IListSource Then bl = TryCast(DirectCast(source, IListSource).GetList(), IBindingList)
            If bl IsNot Nothing Then AddHandler bl.ListChanged, AddressOf Source_ListChanged
            Dim ncc = TryCast(source, INotifyCollectionChanged)
            If ncc IsNot Nothing Then AddHandler ncc.CollectionChanged, AddressOf Source_CollectionChanged
        End Sub

        Private Sub Unhook(source As Object)
            Dim bl = TryCast(source, IBindingList)
            If bl Is Nothing AndAlso TypeOf source Is IListSource Then bl = TryCast(DirectCast(source, IListSource).GetList(), IBindingList)
            If bl IsNot Nothing Then RemoveHandler bl.ListChanged, AddressOf Source_ListChanged
            Dim ncc = TryCast(source, INotifyCollectionChanged)
            If ncc IsNot Nothing Then RemoveHandler ncc.CollectionChanged, AddressOf Source_CollectionChanged
        End Sub

        Private Sub Source_ListChanged(sender As Object, e As ListChangedEventArgs)
            If e.ListChangedType = ListChangedType.ItemChanged Then
                If Grid IsNot Nothing Then Grid.Invalidate()
                Return
            End If
            If e.ListChangedType = ListChangedType.PropertyDescriptorAdded OrElse e.ListChangedType = ListChangedType.PropertyDescriptorDeleted OrElse e.ListChangedType = ListChangedType.PropertyDescriptorChanged Then
                SetDataSource(_dataSource)
            Else
                RunOnUI(AddressOf RefreshData)
            End If
        End Sub

        Private Sub Source_CollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
            RunOnUI(AddressOf RefreshData)
        End Sub

        Private Sub RunOnUI(action As Action)
            If Grid IsNot Nothing AndAlso Grid.IsHandleCreated AndAlso Grid.InvokeRequired Then
                Grid.BeginInvoke(action)
            Else
                action()
            End If
        End Sub

        ''' <summary>Reads the data source again and shows its rows.</summary>
        Friend Sub RefreshData()
            If _dataSource IsNot Nothing AndAlso Not TypeOf ListBindingHelper.GetList(_dataSource) Is IList Then
                SetDataSource(_dataSource)
            Else
                Rebuild()
            End If
        End Sub

        Friend Function ReadValue(row As Object, fieldName As String) As Object
            If String.IsNullOrEmpty(fieldName) OrElse row Is Nothing Then Return Nothing
            If _props IsNot Nothing AndAlso Not fieldName.Contains(".") Then
                Dim pd = _props.Find(fieldName, True)
                If pd IsNot Nothing Then
                    Try
                        Return pd.GetValue(row)
                    Catch ex As Exception
                        Return Nothing
                    End Try
                End If
            End If
            Return ExpressionEvaluator.GetPropertyValue(row, fieldName)
        End Function

        Private Sub WriteValue(row As Object, fieldName As String, value As Object)
            Dim pd As PropertyDescriptor = If(_props Is Nothing, Nothing, _props.Find(fieldName, True))
            If pd Is Nothing Then pd = TypeDescriptor.GetProperties(row).Find(fieldName, True)
            If pd Is Nothing OrElse pd.IsReadOnly Then Return
            If value IsNot Nothing AndAlso Not TypeOf value Is DBNull AndAlso Not pd.PropertyType.IsInstanceOfType(value) Then
                Dim target = If(Nullable.GetUnderlyingType(pd.PropertyType), pd.PropertyType)
                Try
                    value = If(target.IsEnum, [Enum].Parse(target, value.ToString()), Convert.ChangeType(value, target))
                Catch ex As Exception
                    Return
                End Try
            End If
            pd.SetValue(row, value)
        End Sub

        ''' <summary>Filters and sorts the data source's rows into the shown order.</summary>
        Friend Sub Rebuild()
            Dim focusedRow = GetRow(_focusedRowHandle)
            Dim rows As New List(Of Integer)
            If _list IsNot Nothing Then
                Dim filter = FindCriteria()
                Dim evaluator As New ExpressionEvaluator(filter)
                For i = 0 To _list.Count - 1
                    Dim row = _list(i)
                    If filter Is Nothing OrElse evaluator.Fit(New RowAccessor(Me, row)) Then rows.Add(i)
                Next
                Dim sorts = _columns.Where(Function(c) c.SortOrder <> ColumnSortOrder.None).OrderBy(Function(c) c.VisibleIndex).ToList()
                If sorts.Count > 0 Then
                    Dim keyed = rows.Select(Function(i) New KeyValuePair(Of Integer, Object())(i, sorts.Select(Function(c) ReadValue(_list(i), c.FieldName)).ToArray())).ToList()
                    keyed.Sort(Function(a, b)
                                   For k = 0 To sorts.Count - 1
                                       Dim c = ExpressionEvaluator.CompareValues(a.Value(k), b.Value(k))
                                       If c <> 0 Then Return If(sorts(k).SortOrder = ColumnSortOrder.Descending, -c, c)
                                   Next
                                   Return a.Key.CompareTo(b.Key)
                               End Function)
                    rows = keyed.Select(Function(p) p.Key).ToList()
                End If
            End If
            _rows = rows
            ShowRows(focusedRow)
        End Sub

        ''' <summary>Lets the evaluator read a row through the view's columns and descriptors.</summary>
        Private Class RowAccessor
            Implements ICustomTypeDescriptor

            Private ReadOnly _view As ColumnView
            Private ReadOnly _row As Object

            Public Sub New(view As ColumnView, row As Object)
                _view = view
                _row = row
            End Sub

            Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
                Return GetProperties(Nothing)
            End Function

            Public Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
                Dim names As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
                Dim list As New List(Of PropertyDescriptor)
                For Each c In _view.Columns
                    If Not String.IsNullOrEmpty(c.FieldName) AndAlso names.Add(c.FieldName) Then list.Add(New FieldDescriptor(_view, c.FieldName))
                Next
                If _view._props IsNot Nothing Then
                    For Each pd As PropertyDescriptor In _view._props
                        If names.Add(pd.Name) Then list.Add(New FieldDescriptor(_view, pd.Name))
                    Next
                End If
                Return New PropertyDescriptorCollection(list.ToArray())
            End Function

            Public ReadOnly Property Row As Object
                Get
                    Return _row
                End Get
            End Property

            Public Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
                Return AttributeCollection.Empty
            End Function

            Public Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
                Return Nothing
            End Function

            Public Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
                Return Nothing
            End Function

            Public Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
                Return Nothing
            End Function

            Public Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
                Return Nothing
            End Function

            Public Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
                Return Nothing
            End Function

            Public Function GetEditor(editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
                Return Nothing
            End Function

            Public Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
                Return EventDescriptorCollection.Empty
            End Function

            Public Function GetEvents(attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
                Return EventDescriptorCollection.Empty
            End Function

            Public Function GetPropertyOwner(pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
                Return Me
            End Function

            Private Class FieldDescriptor
                Inherits PropertyDescriptor

                Private ReadOnly _view As ColumnView

                Public Sub New(view As ColumnView, name As String)
                    MyBase.New(name, Nothing)
                    _view = view
                End Sub

                Public Overrides Function GetValue(component As Object) As Object
                    Return _view.ReadValue(DirectCast(component, RowAccessor).Row, Name)
                End Function

                Public Overrides ReadOnly Property ComponentType As Type
                    Get
                        Return GetType(RowAccessor)
                    End Get
                End Property

                Public Overrides ReadOnly Property IsReadOnly As Boolean
                    Get
                        Return True
                    End Get
                End Property

                Public Overrides ReadOnly Property PropertyType As Type
                    Get
                        Return GetType(Object)
                    End Get
                End Property

                Public Overrides Function CanResetValue(component As Object) As Boolean
                    Return False
                End Function

                Public Overrides Sub ResetValue(component As Object)
                End Sub

                Public Overrides Sub SetValue(component As Object, value As Object)
                    Throw New NotSupportedException()
                End Sub

                Public Overrides Function ShouldSerializeValue(component As Object) As Boolean
                    Return False
                End Function
            End Class
        End Class

#End Region

#Region "Display"

        Friend Overrides ReadOnly Property Display As Control
            Get
                If _panel Is Nothing Then BuildDisplay()
                Return _panel
            End Get
        End Property

        Private Sub BuildDisplay()
            _panel = New Panel() With {.Dock = DockStyle.Fill}
            Grid = New GridDisplay() With {
                .Dock = DockStyle.Fill, .VirtualMode = True, .AutoGenerateColumns = False,
                .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .AllowUserToResizeRows = False,
                .RowHeadersWidth = 24, .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
                .BackgroundColor = SystemColors.Window, .BorderStyle = Windows.Forms.BorderStyle.None,
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize}
            AddHandler Grid.CellValueNeeded, AddressOf Grid_CellValueNeeded
            AddHandler Grid.CellValuePushed, AddressOf Grid_CellValuePushed
            AddHandler Grid.CurrentCellChanged, AddressOf Grid_CurrentCellChanged
            AddHandler DirectCast(Grid, GridDisplay).RowDoubleClick, AddressOf Grid_MouseDoubleClick
            AddHandler Grid.CellClick, AddressOf Grid_CellClick
            AddHandler Grid.MouseDown, AddressOf Grid_MouseDown
            AddHandler Grid.ColumnHeaderMouseClick, AddressOf Grid_ColumnHeaderMouseClick
            AddHandler Grid.DataError, Sub(s, e) e.ThrowException = False
            _findBox = New TextBox() With {.Dock = DockStyle.Fill}
            AddHandler _findBox.TextChanged, Sub(s, e) ApplyFindFilter(_findBox.Text)
            _findPanel = New Panel() With {.Dock = DockStyle.Top, .Height = _findBox.PreferredHeight + 6, .Padding = New Padding(3)}
            Dim findLabel As New Label() With {.Text = "Find:", .Dock = DockStyle.Left, .AutoSize = True, .TextAlign = ContentAlignment.MiddleLeft}
            _findPanel.Controls.Add(_findBox)
            _findPanel.Controls.Add(findLabel)
            _panel.Controls.Add(Grid)
            _panel.Controls.Add(_findPanel)
            ApplyOptions()
            RebuildColumns()
            ShowRows(Nothing)
        End Sub

        ''' <summary>Applies the view's options to the DataGridView.</summary>
        Friend Overridable Sub ApplyOptions()
            If Grid Is Nothing Then Return
            Grid.MultiSelect = OptionsSelection.MultiSelect
            Grid.ReadOnly = Not OptionsBehavior.Editable
            _findPanel.Visible = OptionsFind.AlwaysVisible AndAlso OptionsFind.AllowFindPanel
        End Sub

        ''' <summary>True for a column shown before the data columns (the master-detail toggle).</summary>
        Friend Overridable ReadOnly Property LeadColumnCount As Integer
            Get
                Return 0
            End Get
        End Property

        Friend Overridable Sub AddLeadColumns()
        End Sub

        ''' <summary>Makes one DataGridView column per shown GridColumn.</summary>
        Friend Sub RebuildColumns()
            If Grid Is Nothing OrElse _building Then Return
            _building = True
            Try
                Grid.Columns.Clear()
                AddLeadColumns()
                For Each c In VisibleColumns()
                    Dim pd As PropertyDescriptor = If(_props Is Nothing OrElse String.IsNullOrEmpty(c.FieldName), Nothing, _props.Find(c.FieldName, True))
                    Dim t = If(pd Is Nothing, GetType(String), If(Nullable.GetUnderlyingType(pd.PropertyType), pd.PropertyType))
                    Dim dc As DataGridViewColumn
                    If t Is GetType(Boolean) Then
                        dc = New DataGridViewCheckBoxColumn()
                    ElseIf GetType(Image).IsAssignableFrom(t) Then
                        dc = New DataGridViewImageColumn()
                    Else
                        dc = New DataGridViewTextBoxColumn()
                    End If
                    dc.Name = If(String.IsNullOrEmpty(c.Name), c.FieldName, c.Name)
                    dc.HeaderText = c.GetCaption()
                    dc.Tag = c
                    dc.SortMode = DataGridViewColumnSortMode.Programmatic
                    dc.ReadOnly = Not c.OptionsColumn.AllowEdit OrElse c.OptionsColumn.ReadOnly OrElse pd Is Nothing OrElse pd.IsReadOnly
                    If c.Width > 0 Then dc.Width = c.Width
                    If c.AppearanceCell.Options.UseTextOptions Then dc.DefaultCellStyle.Alignment = CType(c.AppearanceCell.TextOptions.ToContentAlignment(), DataGridViewContentAlignment)
                    If c.AppearanceCell.Options.UseFont Then dc.DefaultCellStyle.Font = c.AppearanceCell.Font
                    If c.AppearanceCell.Options.UseForeColor Then dc.DefaultCellStyle.ForeColor = c.AppearanceCell.ForeColor
                    If c.AppearanceCell.Options.UseBackColor Then dc.DefaultCellStyle.BackColor = c.AppearanceCell.BackColor
                    If c.SortOrder <> ColumnSortOrder.None Then dc.HeaderCell.SortGlyphDirection = If(c.SortOrder = ColumnSortOrder.Ascending, SortOrder.Ascending, SortOrder.Descending)
                    Grid.Columns.Add(dc)
                Next
                If Grid.Columns.Count > 0 Then Grid.Columns(Grid.Columns.Count - 1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Finally
                _building = False
            End Try
        End Sub

        Private Sub ShowRows(focusedRow As Object)
            If Grid Is Nothing Then
                Dim h = If(focusedRow Is Nothing, -1, IndexOfRow(focusedRow))
                If h < 0 AndAlso _rows.Count > 0 Then h = 0
                SetFocusedRow(h)
                Return
            End If
            _building = True
            Try
                Grid.RowCount = 0
                Grid.RowCount = _rows.Count
                Grid.Invalidate()
            Finally
                _building = False
            End Try
            Dim handle = If(focusedRow Is Nothing, -1, IndexOfRow(focusedRow))
            If handle < 0 AndAlso _rows.Count > 0 Then handle = 0
            If handle >= 0 Then
                FocusedRowHandle = handle
                Grid.ClearSelection()
                If handle < Grid.RowCount Then Grid.Rows(handle).Selected = True
                ' Setting the same current cell raises no event, so the handle is set here too.
                SetFocusedRow(handle)
            Else
                SetFocusedRow(GridControl.InvalidRowHandle)
            End If
        End Sub

        Private Function IndexOfRow(row As Object) As Integer
            For h = 0 To _rows.Count - 1
                If Object.ReferenceEquals(_list(_rows(h)), row) OrElse Object.Equals(_list(_rows(h)), row) Then Return h
            Next
            Return -1
        End Function

        Private Sub Grid_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs)
            Dim c = TryCast(Grid.Columns(e.ColumnIndex).Tag, GridColumn)
            If c Is Nothing Then
                e.Value = LeadCellValue(e.RowIndex, e.ColumnIndex)
                Return
            End If
            Dim v = GetRowCellValue(e.RowIndex, c.FieldName)
            If TypeOf Grid.Columns(e.ColumnIndex) Is DataGridViewTextBoxColumn AndAlso v IsNot Nothing AndAlso Not TypeOf v Is String AndAlso Not TypeOf v Is IFormattable Then v = v.ToString()
            e.Value = v
        End Sub

        Friend Overridable Function LeadCellValue(rowHandle As Integer, columnIndex As Integer) As Object
            Return Nothing
        End Function

        Private Sub Grid_CellValuePushed(sender As Object, e As DataGridViewCellValueEventArgs)
            Dim c = TryCast(Grid.Columns(e.ColumnIndex).Tag, GridColumn)
            If c Is Nothing Then Return
            Dim r = GetRow(e.RowIndex)
            If r IsNot Nothing Then WriteValue(r, c.FieldName, e.Value)
        End Sub

        Private Sub Grid_CurrentCellChanged(sender As Object, e As EventArgs)
            If _building Then Return
            ' The grid clears its current cell while it lays itself out; the focused row stays.
            If Grid.CurrentCell Is Nothing Then
                If _rows.Count = 0 Then SetFocusedRow(GridControl.InvalidRowHandle)
                Return
            End If
            SetFocusedRow(Grid.CurrentCell.RowIndex)
        End Sub

        ''' <summary>A double click on a row (not on its +/- cell) is the view's DoubleClick.</summary>
        Private Sub Grid_MouseDoubleClick(sender As Object, e As MouseEventArgs)
            Dim hit = Grid.HitTest(e.X, e.Y)
            If hit.RowIndex >= 0 AndAlso Not (hit.ColumnIndex >= 0 AndAlso hit.ColumnIndex < LeadColumnCount) Then RaiseDoubleClick(e)
        End Sub

        Private Sub Grid_CellClick(sender As Object, e As DataGridViewCellEventArgs)
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso e.ColumnIndex < LeadColumnCount Then LeadCellClick(e.RowIndex, e.ColumnIndex)
        End Sub

        Friend Overridable Sub LeadCellClick(rowHandle As Integer, columnIndex As Integer)
        End Sub

        ''' <summary>A plain press on a row's indicator focuses the row (Mono's grid only selects it).</summary>
        Private Sub Grid_MouseDown(sender As Object, e As MouseEventArgs)
            Dim hit = Grid.HitTest(e.X, e.Y)
            If e.Button = MouseButtons.Left AndAlso Control.ModifierKeys = Keys.None AndAlso hit.Type = DataGridViewHitTestType.RowHeader AndAlso hit.RowIndex >= 0 AndAlso hit.RowIndex <> _focusedRowHandle Then FocusedRowHandle = hit.RowIndex
        End Sub

        ''' <summary>A header click sorts by that column: ascending, then descending.</summary>
        Private Sub Grid_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs)
            If e.Button <> MouseButtons.Left Then Return
            Dim c = TryCast(Grid.Columns(e.ColumnIndex).Tag, GridColumn)
            If c Is Nothing Then Return
            Dim newOrder = If(c.SortOrder = ColumnSortOrder.Ascending, ColumnSortOrder.Descending, ColumnSortOrder.Ascending)
            For Each other In _columns
                If other IsNot c Then other.SetSortOrderSilently(ColumnSortOrder.None)
            Next
            c.SetSortOrderSilently(newOrder)
            For Each dc As DataGridViewColumn In Grid.Columns
                dc.HeaderCell.SortGlyphDirection = If(dc.Tag Is c, If(newOrder = ColumnSortOrder.Ascending, SortOrder.Ascending, SortOrder.Descending), SortOrder.None)
            Next
            Rebuild()
        End Sub

        ''' <summary>Called by the columns when their shown set, order or look changes.</summary>
        Friend Sub OnColumnsChanged()
            RebuildColumns()
            If Grid IsNot Nothing Then Grid.Invalidate()
        End Sub

        Friend Sub OnSortChanged()
            If Grid IsNot Nothing Then RebuildColumns()
            Rebuild()
        End Sub

#End Region

        Public Overrides Sub EndInit()
            RebuildColumns()
        End Sub

        ''' <summary>
        ''' The DataGridView a view draws on. It takes double clicks as such (on Mono the plain
        ''' DataGridView reports the second press as a single click) and reports them.
        ''' </summary>
        Friend Class GridDisplay
            Inherits DataGridView

            Public Event RowDoubleClick As MouseEventHandler

            Public Sub New()
                SetStyle(ControlStyles.StandardClick Or ControlStyles.StandardDoubleClick, True)
            End Sub

            Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
                MyBase.OnMouseDown(e)
                If e.Button = MouseButtons.Left AndAlso e.Clicks >= 2 Then RaiseEvent RowDoubleClick(Me, e)
            End Sub
        End Class
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid

    Public Class GridOptionsView
        Public Property ShowGroupPanel As Boolean = True
    End Class

    Public Class GridOptionsCustomization
        Public Property AllowFilter As Boolean = True
        Public Property AllowGroup As Boolean = True
        Public Property AllowColumnMoving As Boolean = True
    End Class

    Public Class GridOptionsMenu
        Public Property EnableColumnMenu As Boolean = True
        Public Property EnableFooterMenu As Boolean = True
        Public Property EnableGroupPanelMenu As Boolean = True
    End Class

    Public Class GridOptionsDetail
        Public Property ShowDetailTabs As Boolean = True
    End Class

    Public Class GridOptionsNavigation
        Public Property AutoFocusNewRow As Boolean
    End Class

    Public Class MasterRowCanExpandEventArgs
        Inherits EventArgs

        Public Sub New(rowHandle As Integer, relationIndex As Integer, allow As Boolean)
            Me.RowHandle = rowHandle
            Me.RelationIndex = relationIndex
            Me.Allow = allow
        End Sub

        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property RelationIndex As Integer
        Public Property Allow As Boolean
    End Class

    Public Delegate Sub MasterRowCanExpandEventHandler(sender As Object, e As MasterRowCanExpandEventArgs)

    ''' <summary>
    ''' The grid view. When its GridControl has level nodes (master-detail), each row gets a +/-
    ''' cell; opening a row raises MasterRowExpanding for each relation and shows the allowed
    ''' relations' child lists (the row's property named by the node's RelationName) in tabs below,
    ''' each in the node's LevelTemplate view.
    ''' </summary>
    Public Class GridView
        Inherits ColumnView

        Public Sub New()
        End Sub

        Public Sub New(grid As GridControl)
            Me.GridControl = grid
        End Sub

        Public ReadOnly Property OptionsView As New GridOptionsView()
        Public ReadOnly Property OptionsCustomization As New GridOptionsCustomization()
        Public ReadOnly Property OptionsMenu As New GridOptionsMenu()
        Public ReadOnly Property OptionsDetail As New GridOptionsDetail()
        Public ReadOnly Property OptionsNavigation As New GridOptionsNavigation()

        ''' <summary>The relation this view shows when it is a detail view.</summary>
        Public Property DefaultRelationIndex As Integer

        Public Event MasterRowExpanding As MasterRowCanExpandEventHandler

        Private _expandedRow As Integer = -1

        Private Function HasDetails() As Boolean
            Return GridControl IsNot Nothing AndAlso GridControl.MainView Is Me AndAlso GridControl.LevelTree.Nodes.Count > 0
        End Function

        Friend Overrides ReadOnly Property LeadColumnCount As Integer
            Get
                Return If(HasDetails(), 1, 0)
            End Get
        End Property

        Friend Overrides Sub AddLeadColumns()
            If Not HasDetails() Then Return
            Grid.Columns.Add(New DataGridViewTextBoxColumn() With {.Name = "__expand", .HeaderText = "", .Width = 22, .ReadOnly = True, .Resizable = DataGridViewTriState.False, .SortMode = DataGridViewColumnSortMode.NotSortable})
        End Sub

        Friend Overrides Function LeadCellValue(rowHandle As Integer, columnIndex As Integer) As Object
            Return If(rowHandle = _expandedRow, "-", "+")
        End Function

        Friend Overrides Sub LeadCellClick(rowHandle As Integer, columnIndex As Integer)
            If rowHandle = _expandedRow Then
                CollapseMasterRow()
            Else
                ExpandMasterRow(rowHandle)
            End If
        End Sub

        ''' <summary>Shows a master row's details (relations that MasterRowExpanding allows).</summary>
        Friend Sub ExpandMasterRow(rowHandle As Integer)
            Dim row = GetRow(rowHandle)
            If row Is Nothing OrElse Not HasDetails() Then Return
            Dim details As New List(Of KeyValuePair(Of GridLevelNode, Object))
            For Each node As GridLevelNode In GridControl.LevelTree.Nodes
                Dim template = TryCast(node.LevelTemplate, GridView)
                Dim relationIndex = If(template Is Nothing, GridControl.LevelTree.Nodes.IndexOf(node), template.DefaultRelationIndex)
                Dim e As New MasterRowCanExpandEventArgs(rowHandle, relationIndex, True)
                RaiseEvent MasterRowExpanding(Me, e)
                If Not e.Allow Then Continue For
                Dim children = ReadValue(row, node.RelationName)
                If children IsNot Nothing Then details.Add(New KeyValuePair(Of GridLevelNode, Object)(node, children))
            Next
            _expandedRow = rowHandle
            If Grid IsNot Nothing Then Grid.InvalidateColumn(0)
            GridControl.ShowDetails(details)
        End Sub

        Friend Sub CollapseMasterRow()
            _expandedRow = -1
            If Grid IsNot Nothing AndAlso Grid.Columns.Count > 0 Then Grid.InvalidateColumn(0)
            If GridControl IsNot Nothing Then GridControl.ShowDetails(Nothing)
        End Sub

        Friend Overrides Sub SetDataSource(dataSource As Object)
            If _expandedRow >= 0 Then CollapseMasterRow()
            MyBase.SetDataSource(dataSource)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Columns

    Public Class OptionsColumn
        Friend Owner As GridColumn
        Private _allowEdit As Boolean = True
        Private _readOnly As Boolean

        Public Property AllowEdit As Boolean
            Get
                Return _allowEdit
            End Get
            Set(value As Boolean)
                _allowEdit = value : Owner.Changed()
            End Set
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return _readOnly
            End Get
            Set(value As Boolean)
                _readOnly = value : Owner.Changed()
            End Set
        End Property

    End Class

    ''' <summary>A column of a grid view: shows the rows' FieldName values under Caption.</summary>
    Public Class GridColumn
        Inherits Component

        Private _caption As String = ""
        Private _fieldName As String = ""
        Private _visible As Boolean
        Private _visibleIndex As Integer = -1
        Private _width As Integer = 75
        Private _sortOrder As ColumnSortOrder = ColumnSortOrder.None
        Private ReadOnly _appearanceCell As New AppearanceObject()

        Public Sub New()
            OptionsColumn = New OptionsColumn() With {.Owner = Me}
            AddHandler _appearanceCell.Changed, Sub(s, e) Changed()
        End Sub

        Friend Property View As ColumnView

        Friend Sub Changed()
            If View IsNot Nothing Then View.OnColumnsChanged()
        End Sub

        Public Property Name As String = ""

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value : Changed()
            End Set
        End Property

        Friend Function GetCaption() As String
            Return If(String.IsNullOrEmpty(_caption), SplitName(_fieldName), _caption)
        End Function

        ''' <summary>"ComputerName" shows as "Computer Name".</summary>
        Private Shared Function SplitName(name As String) As String
            If String.IsNullOrEmpty(name) Then Return ""
            Dim sb As New Text.StringBuilder()
            For i = 0 To name.Length - 1
                If i > 0 AndAlso Char.IsUpper(name(i)) AndAlso Char.IsLower(name(i - 1)) Then sb.Append(" "c)
                sb.Append(name(i))
            Next
            Return sb.ToString()
        End Function

        Public Property FieldName As String
            Get
                Return _fieldName
            End Get
            Set(value As String)
                _fieldName = value : Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                If _visible = value Then Return
                _visible = value
                If value AndAlso _visibleIndex < 0 AndAlso View IsNot Nothing Then _visibleIndex = View.VisibleColumns().Count
                If Not value Then _visibleIndex = -1
                Changed()
            End Set
        End Property

        Public Property VisibleIndex As Integer
            Get
                Return _visibleIndex
            End Get
            Set(value As Integer)
                _visibleIndex = value
                _visible = value >= 0
                Changed()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(value As Integer)
                _width = value : Changed()
            End Set
        End Property

        Friend Property SortOrder As ColumnSortOrder
            Get
                Return _sortOrder
            End Get
            Set(value As ColumnSortOrder)
                _sortOrder = value
                If View IsNot Nothing Then View.OnSortChanged()
            End Set
        End Property

        Friend Sub SetSortOrderSilently(value As ColumnSortOrder)
            _sortOrder = value
        End Sub

        Public ReadOnly Property OptionsColumn As OptionsColumn

        Public ReadOnly Property AppearanceCell As AppearanceObject
            Get
                Return _appearanceCell
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return GetCaption()
        End Function
    End Class

    Public Class GridColumnCollection
        Inherits Collections.ObjectModel.Collection(Of GridColumn)

        Private ReadOnly _view As ColumnView

        Friend Sub New(view As ColumnView)
            _view = view
        End Sub

        Public Sub AddRange(columns() As GridColumn)
            For Each c In columns
                Items.Add(c)
                c.View = _view
            Next
            _view.OnColumnsChanged()
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As GridColumn)
            MyBase.InsertItem(index, item)
            item.View = _view
            _view.OnColumnsChanged()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Items(index).View = Nothing
            MyBase.RemoveItem(index)
            _view.OnColumnsChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each c In Items
                c.View = Nothing
            Next
            MyBase.ClearItems()
            _view.OnColumnsChanged()
        End Sub
    End Class

End Namespace
