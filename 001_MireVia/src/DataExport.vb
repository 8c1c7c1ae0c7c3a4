' Writes list view rows or DataSet tables into spreadsheets, either as xlsx workbooks through
' EPPlus or as Excel 2003 XML text. The file and stream entry points for list views pass their
' data to one shared worker per format. exportToExcelXlsxExtracted fills a single worksheet and
' saves the package. The XML exporters write the workbook header first and then emit Worksheet,
' Table, Row and Cell markup themselves. The closing tags must be written in the reverse order of
' the opening ones. Every path writes each cell separately and catches errors per cell, so one bad
' value becomes an error message in that cell and the export goes on.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text
Imports System.Xml
Imports OfficeOpenXml
Imports System.Globalization
Imports System.Linq

Class DataExport
    Public Shared Sub ExportToExcelXlsx(outputFile As String, outputColumns As ListView.ColumnHeaderCollection, outputCollectionOne As ICollection, Optional outputCollectionTwo As ICollection = Nothing)
        ' If an xlsx file already exists, it is deleted first so that EPPlus builds a new workbook
        ' instead of loading the old one. The FileInfo is then recreated because the old instance
        ' keeps its cached Exists state.
        Dim outputFileInfo As FileInfo = New FileInfo(outputFile)
        If outputFileInfo.Exists Then
            outputFileInfo.Delete()
            outputFileInfo = New FileInfo(outputFile)
        End If

        ' The Using block disposes the package after the worker has saved it.
        Using package As ExcelPackage = New ExcelPackage(outputFileInfo)
            exportToExcelXlsxExtracted(outputColumns, outputCollectionOne, outputCollectionTwo, package)
        End Using
    End Sub

    Public Shared Sub ExportToExcelXlsx(outputStream As Stream, outputColumns As ListView.ColumnHeaderCollection, outputCollectionOne As ICollection, Optional outputCollectionTwo As ICollection = Nothing)
        Using package As ExcelPackage = New ExcelPackage(outputStream)
            exportToExcelXlsxExtracted(outputColumns, outputCollectionOne, outputCollectionTwo, package)
        End Using
    End Sub

    Private Shared Sub exportToExcelXlsxExtracted(outputColumns As ListView.ColumnHeaderCollection, outputCollectionOne As ICollection, outputCollectionTwo As ICollection, package As ExcelPackage)
        ' The worksheet name is fixed, so each call produces exactly one sheet.
        Dim worksheet As ExcelWorksheet = package.Workbook.Worksheets.Add("EvvaLin")
        worksheet.PrinterSettings.Orientation = eOrientation.Landscape
        Dim columnCount As Integer = outputColumns.Count
        ' Builds an Excel date format from the current culture and swaps the .NET "tt" designator
        ' for Excel's AM/PM token. For example, "M/d/yyyy" plus "h:mm tt" becomes "M/d/yyyy h:mm
        ' AM/PM".
        Dim dateFormat As String = $"{CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern} {CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern.Replace("tt", "AM/PM")}"
        For Each column As ColumnHeader In outputColumns
            ' EPPlus cells are 1-based, so a column at Index 0 is written to column 1. Row 1 holds
            ' the bold, rotated headers, and data starts in row 2.
            worksheet.Cells(1, column.Index + 1).Value = column.Text
            worksheet.Cells(1, column.Index + 1).Style.TextRotation = 30
            worksheet.Cells(1, column.Index + 1).Style.WrapText = True
            worksheet.Cells(1, column.Index + 1).Style.Font.Bold = True
            worksheet.Column(column.Index + 1).Width = 20
        Next

        worksheet.Row(1).Height = 50
        Dim rowIndex As Integer = 2
        Dim column1 As ColumnHeader
        For Each item As ListViewItem In outputCollectionOne
            For i As Integer = 1 To columnCount
                ' When an item has fewer subitems than there are columns, the trailing cells stay
                ' empty and no error is raised.
                If item.SubItems.Count > i - 1 Then
                    Try
                        column1 = outputColumns(i - 1)
                        Dim formatColumnAsString As Boolean = False
                        ' A column whose Tag text is "string" in any letter case keeps date-like
                        ' text as text. Numeric text is still tested first, so the Tag does not
                        ' stop it from becoming a number.
                        If column1.Tag IsNot Nothing Then formatColumnAsString = column1.Tag.ToString.ToUpper = "STRING"
                        ' Text that parses as a number is stored as a Double. With a "." separator
                        ' the format is "0.###", so "12.5" is stored as 12.5 and shown with at
                        ' least one integer digit and up to three decimals.
                        If IsNumeric(item.SubItems(i - 1).Text) Then
                            worksheet.Cells(rowIndex, i).Value = CDbl(item.SubItems(i - 1).Text)
                            worksheet.Cells(rowIndex, i).Style.Numberformat.Format = $"0{CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator}###"
                        ElseIf IsDate(item.SubItems(i - 1).Text) AndAlso Not formatColumnAsString Then
                            worksheet.Cells(rowIndex, i).Value = Date.Parse(item.SubItems(i - 1).Text)
                            worksheet.Cells(rowIndex, i).Style.Numberformat.Format = dateFormat
                        Else
                            worksheet.Cells(rowIndex, i).Value = item.SubItems(i - 1).Text
                            worksheet.Cells(rowIndex, i).Style.Numberformat.Format = "*@"
                        End If
                    Catch ex As Exception
                        Try
                            worksheet.Cells(rowIndex, i).Value = $"Output Error: {ex.ToString}"
                            worksheet.Cells(rowIndex, i).Style.Numberformat.Format = "*@"
                        Catch
                        End Try
                    End Try
                End If
            Next

            rowIndex += 1
        Next

        If outputCollectionTwo IsNot Nothing Then
            ' Skips one row so that a blank line separates the two collections. For example, with
            ' three items in the first collection, data fills rows 2 to 4 and the second
            ' collection starts at row 6.
            rowIndex += 1
            Dim listItem As ListViewItem
            For Each listItem In outputCollectionTwo
                For i As Integer = 1 To columnCount
                    If listItem.SubItems.Count > i - 1 Then
                        Try
                            If IsNumeric(listItem.SubItems(i - 1).Text) Then
                                worksheet.Cells(rowIndex, i).Value = CDbl(listItem.SubItems(i - 1).Text)
                                worksheet.Cells(rowIndex, i).Style.Numberformat.Format = $"0{CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator}###"
                            ElseIf IsDate(listItem.SubItems(i - 1).Text) Then
                                worksheet.Cells(rowIndex, i).Value = Date.Parse(listItem.SubItems(i - 1).Text)
                                worksheet.Cells(rowIndex, i).Style.Numberformat.Format = dateFormat
                            Else
                                worksheet.Cells(rowIndex, i).Value = listItem.SubItems(i - 1).Text
                                worksheet.Cells(rowIndex, i).Style.Numberformat.Format = "*@"
                            End If
                        Catch ex As Exception
                            Try
                                worksheet.Cells(rowIndex, i).Value = $"Output Error: {ex.ToString}"
                                worksheet.Cells(rowIndex, i).Style.Numberformat.Format = "*@"
                            Catch
                            End Try
                        End Try
                    End If
                Next

                rowIndex += 1
            Next
        End If

        ' Column widths are fitted to their content but kept between 20 and 100.
        worksheet.Cells().AutoFitColumns(20, 100)
        package.Save()
    End Sub

    ''' <summary>
    ''' Each DataTable becomes its own worksheet named after the table. An empty TableName falls
    ''' back to "SheetN", where N is the table's 1-based position.
    ''' </summary>
    Public Shared Sub ExportToExcelXlsx(outputStream As Stream, outputDataSet As DataSet)
        Using package As ExcelPackage = New ExcelPackage(outputStream)
            Dim tableCount As Integer = 0
            For Each table As DataTable In outputDataSet.Tables
                tableCount += 1
                Dim sheetName As String = $"Sheet{tableCount}"
                If Not String.IsNullOrEmpty(table.TableName) Then sheetName = table.TableName
                Dim worksheet As ExcelWorksheet = package.Workbook.Worksheets.Add(sheetName)
                worksheet.PrinterSettings.Orientation = eOrientation.Landscape
                Dim columnCount As Integer = table.Columns.Count
                ' The date format is rebuilt for each table with the same culture-based conversion
                ' used in the list view export.
                Dim dateFormat As String = $"{CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern} {CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern.Replace("tt", "AM/PM")}"
                For Each column As DataColumn In table.Columns
                    worksheet.Cells(1, column.Ordinal + 1).Value = column.ColumnName
                    worksheet.Cells(1, column.Ordinal + 1).Style.TextRotation = 30
                    worksheet.Cells(1, column.Ordinal + 1).Style.WrapText = True
                    worksheet.Cells(1, column.Ordinal + 1).Style.Font.Bold = True
                    worksheet.Column(column.Ordinal + 1).Width = 20
                Next

                worksheet.Row(1).Height = 50
                Dim rowIndex As Integer = 2
                For Each row As DataRow In table.Rows
                    For i As Integer = 1 To columnCount
                        Try
                            ' Values are classified by the column's declared type, not by the
                            ' value itself. A null cell gives an empty type name and falls through
                            ' to the text branch, where DBNull's ToString yields an empty string.
                            Dim dataType As String = If(row.IsNull(i - 1), String.Empty, table.Columns(i - 1).DataType.Name.ToUpperInvariant)
                            If dataType = "INT64" OrElse dataType = "UINT64" OrElse dataType = "LONG" OrElse dataType = "ULONG" OrElse dataType = "INT32" OrElse dataType = "UINT32" OrElse dataType = "INTEGER" OrElse dataType = "UINTEGER" OrElse dataType = "FLOAT" OrElse dataType = "SINGLE" OrElse dataType = "DOUBLE" OrElse dataType = "INT16" OrElse dataType = "UINT16" OrElse dataType = "SHORT" OrElse dataType = "USHORT" OrElse dataType = "DECIMAL" OrElse dataType = "BYTE" OrElse dataType = "SBYTE" Then
                                ' Numeric values are stored as their original boxed objects, not
                                ' converted through text.
                                worksheet.Cells(rowIndex, i).Value = row.Item(i - 1)
                                worksheet.Cells(rowIndex, i).Style.Numberformat.Format = $"0{CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator}###"
                            ElseIf dataType = "TIMESPAN" OrElse dataType = "DATETIME" Then
                                ' The value is converted to a date by way of its text. A
                                ' TimeSpan's text, such as "01:30:00", parses as that time on the
                                ' current date.
                                worksheet.Cells(rowIndex, i).Value = Date.Parse(row.Item(i - 1).ToString())
                                worksheet.Cells(rowIndex, i).Style.Numberformat.Format = dateFormat
                            Else
                                worksheet.Cells(rowIndex, i).Value = row.Item(i - 1).ToString()
                                worksheet.Cells(rowIndex, i).Style.Numberformat.Format = "*@"
                            End If
                        Catch ex As Exception
                            Try
                                worksheet.Cells(rowIndex, i).Value = $"Output Error: {ex.ToString}"
                                worksheet.Cells(rowIndex, i).Style.Numberformat.Format = "*@"
                            Catch
                            End Try
                        End Try
                    Next

                    rowIndex += 1
                Next

                worksheet.Cells().AutoFitColumns(20, 100)
            Next

            ' A single Save after the loop writes all the worksheets to the stream.
            package.Save()
        End Using
    End Sub

    Public Shared Sub ExportToExcelXml(outputFile As String, outputColumns As ListView.ColumnHeaderCollection, outputCollectionOne As ICollection, Optional outputCollectionTwo As ICollection = Nothing)
        Dim outputFileInfo As FileInfo = New FileInfo(outputFile)
        If outputFileInfo.Exists Then
            outputFileInfo.Delete()
            outputFileInfo = New FileInfo(outputFile)
        End If

        ' OpenWrite works here because the file was deleted just above, so no leftover bytes from
        ' an older, longer file remain after the new content.
        Using outputFileStream As FileStream = outputFileInfo.OpenWrite
            ExportToExcelXml(outputFileStream, outputColumns, outputCollectionOne, outputCollectionTwo)
        End Using
    End Sub

    Public Shared Sub ExportToExcelXml(outputStream As Stream, outputColumns As ListView.ColumnHeaderCollection, outputCollectionOne As ICollection, Optional outputCollectionTwo As ICollection = Nothing)
        ' The writer uses UTF-16 encoding. Disposing it also closes the underlying stream, so
        ' callers cannot keep writing to that stream afterwards.
        Using writer As XmlTextWriter = New XmlTextWriter(outputStream, Encoding.Unicode)
            writeExcelXmlWorkbookHeader(writer)
            Dim rowCount As Integer = 0
            rowCount += outputCollectionOne.Count
            ' ExpandedRowCount covers both collections. Unlike the xlsx export, the XML output
            ' puts no blank row between them.
            If outputCollectionTwo IsNot Nothing Then rowCount += outputCollectionTwo.Count
            ' Most markup is written with WriteRaw, which bypasses the writer's own element
            ' tracking. The matching close tags therefore have to be written by hand, as done
            ' below.
            writer.WriteRaw("<Worksheet ss:Name=""EvvaLin"">")
            writer.WriteRaw($"<Table ss:ExpandedColumnCount=""{outputColumns.Count}"" ss:ExpandedRowCount=""{rowCount}"">")
            For Each item As ListViewItem In outputCollectionOne
                writeListItemRow(outputColumns, writer, item)
            Next

            If outputCollectionTwo IsNot Nothing Then
                For Each item As ListViewItem In outputCollectionTwo
                    writeListItemRow(outputColumns, writer, item)
                Next
            End If

            writer.WriteRaw("</Table></Worksheet>")
            writer.WriteRaw("</Workbook>")
            writer.Close()
        End Using
    End Sub

    Public Shared Sub ExportToExcelXml(outputStream As Stream, outputDataSet As DataSet)
        Using writer = New XmlTextWriter(outputStream, Encoding.Unicode)
            writeExcelXmlWorkbookHeader(writer)
            Dim tableCount As Integer = 0
            For Each table As DataTable In outputDataSet.Tables
                tableCount = tableCount + 1
                Dim sheetName As String = $"Sheet{tableCount}"
                If Not String.IsNullOrEmpty(table.TableName) Then sheetName = table.TableName
                ' Sheet names are XML-escaped because table names can contain characters such as
                ' "&" or "<".
                writer.WriteRaw($"<Worksheet ss:Name=""{System.Security.SecurityElement.Escape(sheetName)}"">")
                writer.WriteRaw($"<Table ss:ExpandedColumnCount=""{table.Columns.Count}"" ss:ExpandedRowCount=""{table.Rows.Count}"">")
                For Each row As DataRow In table.Rows
                    ' Row is opened with WriteStartElement so that WriteEndElement can close it,
                    ' while the cells inside are written as raw text.
                    writer.WriteStartElement("Row")
                    Dim cellType As String
                    For Each itemValue As Object In row.ItemArray
                        ' Unlike the xlsx path, the type here comes from each value's runtime
                        ' type. A DBNull value is therefore classed as String, and its text is
                        ' empty.
                        Select Case itemValue.GetType.Name.ToUpperInvariant
                            Case "INT64", "UINT64", "LONG", "ULONG", "INT32", "UINT32", "INTEGER", "UINTEGER", "FLOAT", "SINGLE", "DOUBLE", "INT16", "UINT16", "SHORT", "USHORT", "DECIMAL", "BYTE", "SBYTE"
                                cellType = "Number"
                                Exit Select
                            Case Else
                                cellType = "String"
                                Exit Select
                        End Select

                        ' Every cell's text is escaped before it is embedded, so values containing
                        ' markup characters do not break the XML.
                        writer.WriteRaw($"<Cell><Data ss:Type=""{cellType}"">{System.Security.SecurityElement.Escape(itemValue.ToString)}</Data></Cell>")
                    Next

                    writer.WriteEndElement()
                Next

                writer.WriteRaw("</Table></Worksheet>")
            Next

            writer.WriteRaw("</Workbook>")
            writer.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Writes one Row element for a list view item. Numeric text is tagged as Number and all other
    ''' text as String, with no date detection. Missing subitems are left out, so a short item
    ''' produces a shorter row.
    ''' </summary>
    Private Shared Sub writeListItemRow(outputColumns As ListView.ColumnHeaderCollection, writer As XmlTextWriter, item As ListViewItem)
        writer.WriteStartElement("Row")
        For i As Integer = 0 To outputColumns.Count - 1
            If item.SubItems.Count > i Then
                Try
                    Dim cellType As String
                    If IsNumeric(item.SubItems(i).Text) Then
                        cellType = "Number"
                    Else
                        cellType = "String"
                    End If

                    writer.WriteRaw($"<Cell><Data ss:Type=""{cellType}"">{System.Security.SecurityElement.Escape(item.SubItems(i).Text)}</Data></Cell>")
                Catch ex As Exception
                    Try
                        ' The fallback cell reports only the exception message, not the full
                        ' exception text.
                        writer.WriteRaw($"<Cell><Data ss:Type=""String"">Output Error: {ex.Message}</Data></Cell>")
                    Catch
                    End Try
                End Try
            End If
        Next

        writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Writes the XML declaration, the processing instruction that lets Excel open the file, and
    ''' the opening Workbook element with its namespaces. Callers must close it with
    ''' "&lt;/Workbook&gt;".
    ''' </summary>
    Private Shared Sub writeExcelXmlWorkbookHeader(writer As XmlTextWriter)
        writer.WriteProcessingInstruction("xml", "version=""1.0""")
        writer.WriteProcessingInstruction("mso-application", "progid=""Excel.Sheet""")
        writer.WriteRaw("<Workbook xmlns=""urn:schemas-microsoft-com:office:spreadsheet"" xmlns:o=""urn:schemas-microsoft-com:office:office"" xmlns:x=""urn:schemas-microsoft-com:office:excel"" xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet"" xmlns:html=""http://www.w3.org/TR/REC-html40"">")
    End Sub

End Class
