Imports System.IO
Imports System.Text

''' <summary>
''' Helpers of the managed service screens: the name/value items of their combo boxes and lookups,
''' and the export of a service grid.
''' </summary>
Public Module ManagedServiceUtility

    ''' <summary>
    ''' An entry of a combo box or lookup: the text shown and the value it stands for (a type flag
    ''' or a search ID).
    ''' </summary>
    Public Class ComboboxItem
        Public Property Name As String
        Public Property Value As Object

        Public Sub New(name As String, value As Object)
            Me.Name = name
            Me.Value = value
        End Sub

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>
    ''' Asks for a file and writes the grid's rows to it as CSV: the visible columns of its main view
    ''' (all public properties of the rows when the view has none).
    ''' </summary>
    Public Sub ExportGridControl(grid As DevExpress.XtraGrid.GridControl)
        Dim rows = TryCast(grid.DataSource, IEnumerable)
        If rows Is Nothing Then Return
        Using dialog As New SaveFileDialog With {.Filter = "CSV files (*.csv)|*.csv", .DefaultExt = "csv", .FileName = grid.Name & ".csv"}
            If dialog.ShowDialog() <> DialogResult.OK Then Return
            File.WriteAllText(dialog.FileName, GridToCsv(grid, rows), Encoding.UTF8)
        End Using
    End Sub

    Friend Function GridToCsv(grid As DevExpress.XtraGrid.GridControl, rows As IEnumerable) As String
        Dim fields As New List(Of KeyValuePair(Of String, String)) ' field name, caption
        Dim view = TryCast(grid.MainView, DevExpress.XtraGrid.Views.Base.ColumnView)
        If view IsNot Nothing Then
            For Each column In view.Columns
                If column.Visible AndAlso Not String.IsNullOrEmpty(column.FieldName) Then
                    fields.Add(New KeyValuePair(Of String, String)(column.FieldName, If(String.IsNullOrEmpty(column.Caption), column.FieldName, column.Caption)))
                End If
            Next
        End If
        Dim csv As New StringBuilder
        Dim first = True
        For Each row In rows
            If row Is Nothing Then Continue For
            If first Then
                If fields.Count = 0 Then
                    For Each p In row.GetType().GetProperties()
                        fields.Add(New KeyValuePair(Of String, String)(p.Name, p.Name))
                    Next
                End If
                csv.AppendLine(String.Join(",", fields.Select(Function(f) CsvValue(f.Value))))
                first = False
            End If
            Dim values As New List(Of String)
            For Each f In fields
                Dim p = row.GetType().GetProperty(f.Key)
                values.Add(CsvValue(If(p Is Nothing, Nothing, p.GetValue(row, Nothing))))
            Next
            csv.AppendLine(String.Join(",", values))
        Next
        Return csv.ToString()
    End Function

    Private Function CsvValue(value As Object) As String
        Dim s = If(value Is Nothing, "", value.ToString())
        If s.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then s = """" & s.Replace("""", """""") & """"
        Return s
    End Function

End Module
