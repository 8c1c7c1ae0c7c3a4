' Stand-in for the DevExpress WPF grid columns (DevExpress.Xpf.Grid): a column names the field
' of the row it shows.
Imports System.ComponentModel

Namespace DevExpress.Xpf.Grid

    Public MustInherit Class ColumnBase
        Inherits FrameworkContentElement

        Public Shared ReadOnly FieldNameProperty As DependencyProperty =
            DependencyProperty.Register("FieldName", GetType(String), GetType(ColumnBase), New PropertyMetadata(String.Empty))

        Public Property FieldName As String
            Get
                Return CStr(GetValue(FieldNameProperty))
            End Get
            Set(value As String)
                SetValue(FieldNameProperty, value)
            End Set
        End Property

        ''' <summary>The value of this column's field in a row (the row itself without a field name).</summary>
        Public Overloads Function GetValue(row As Object) As Object
            If row Is Nothing OrElse String.IsNullOrEmpty(FieldName) Then Return row
            Dim prop = TypeDescriptor.GetProperties(row).Find(FieldName, False)
            If prop Is Nothing Then Return Nothing
            Return prop.GetValue(row)
        End Function
    End Class

    Public Class GridColumn
        Inherits ColumnBase
    End Class

    Public Class GridColumnHeader
        Inherits System.Windows.Controls.ContentControl
    End Class

End Namespace
