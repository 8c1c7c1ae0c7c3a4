' Stand-in for the DevExpress WPF data grid (DevExpress.Xpf.Grid): a GridControl built on the WPF
' ItemsControl, with the columns, view, selection and custom sort the code and XAML name.
Imports System.Collections.ObjectModel
Imports System.Windows.Controls
Imports System.Windows.Markup

Namespace DevExpress.Xpf.Grid

    ''' <summary>Base of the data controls: the bindable item source and selection.</summary>
    Public MustInherit Class DataControlBase
        Inherits ItemsControl

        Public Shared ReadOnly SelectedItemProperty As DependencyProperty =
            DependencyProperty.Register("SelectedItem", GetType(Object), GetType(DataControlBase), New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault))

        Public Shared ReadOnly SelectedItemsProperty As DependencyProperty =
            DependencyProperty.Register("SelectedItems", GetType(IList), GetType(DataControlBase), New PropertyMetadata(Nothing))

        Public Shared Shadows ReadOnly ItemsSourceProperty As DependencyProperty = ItemsControl.ItemsSourceProperty

        Public Property SelectedItem As Object
            Get
                Return GetValue(SelectedItemProperty)
            End Get
            Set(value As Object)
                SetValue(SelectedItemProperty, value)
            End Set
        End Property

        Public Property SelectedItems As IList
            Get
                Return CType(GetValue(SelectedItemsProperty), IList)
            End Get
            Set(value As IList)
                SetValue(SelectedItemsProperty, value)
            End Set
        End Property

        ''' <summary>The row at the given index of the item source (Nothing when out of range).</summary>
        Public Function GetRow(rowHandle As Integer) As Object
            Dim list = TryCast(ItemsSource, IList)
            If list IsNot Nothing Then
                If rowHandle >= 0 AndAlso rowHandle < list.Count Then Return list(rowHandle)
                Return Nothing
            End If
            If ItemsSource IsNot Nothing Then
                Dim i = 0
                For Each row In ItemsSource
                    If i = rowHandle Then Return row
                    i += 1
                Next
                Return Nothing
            End If
            If rowHandle >= 0 AndAlso rowHandle < Items.Count Then Return Items(rowHandle)
            Return Nothing
        End Function
    End Class

    <ContentProperty("Columns")>
    Public Class GridControl
        Inherits DataControlBase

        Private ReadOnly _columns As New ObservableCollection(Of GridColumn)

        Public Event CustomColumnSort As CustomColumnSortEventHandler

        Public ReadOnly Property Columns As ObservableCollection(Of GridColumn)
            Get
                Return _columns
            End Get
        End Property

        Public Property View As DataViewBase

        ''' <summary>
        ''' Compares two rows for a column: the CustomColumnSort handlers decide when one of them
        ''' sets Handled; otherwise the column values are compared.
        ''' </summary>
        Public Function CompareRows(column As ColumnBase, rowIndex1 As Integer, rowIndex2 As Integer) As Integer
            Dim row1 = GetRow(rowIndex1)
            Dim row2 = GetRow(rowIndex2)
            Dim value1 = If(column Is Nothing, row1, column.GetValue(row1))
            Dim value2 = If(column Is Nothing, row2, column.GetValue(row2))
            Dim args As New CustomColumnSortEventArgs(column, rowIndex1, rowIndex2, value1, value2)
            RaiseEvent CustomColumnSort(Me, args)
            If args.Handled Then Return args.Result
            Return System.Collections.Comparer.Default.Compare(value1, value2)
        End Function
    End Class

    Public Enum MultiSelectMode
        None
        Row
        Cell
        MultipleRow
    End Enum

    Public Class EditGridCellData
        Inherits DependencyObject
    End Class

End Namespace
