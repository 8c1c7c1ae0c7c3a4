' Stand-in for Microsoft Excel as the program drives it through CreateObject("Excel.Application")
' (late bound): a plain stand-in for the host program. It opens .xlsx workbooks (through EPPlus),
' Excel 2003 XML spreadsheets and tab- or comma-separated text, gives their cells to the caller,
' shows the first sheet in a plain window when Visible, and prints sheets on the active printer.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Excel

    <ComVisible(True), ProgId("Excel.Application")>
    Public Class Application
        Private _activePrinter As String = New System.Drawing.Printing.PrinterSettings().PrinterName

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub

        Public Property Visible As Boolean
        Public Property DisplayAlerts As Boolean = True
        Public ReadOnly Property Workbooks As Workbooks

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return Workbooks.Last
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                If ActiveWorkbook Is Nothing Then Throw New InvalidOperationException("No workbook is open.")
                Return ActiveWorkbook.Worksheets
            End Get
        End Property

        ''' <summary>"Printer on Port:" or a printer name; the printer must be installed.</summary>
        Public Property ActivePrinter As String
            Get
                Return _activePrinter
            End Get
            Set(value As String)
                Dim name = If(value, String.Empty)
                Dim onIndex = name.LastIndexOf(" on ", StringComparison.Ordinal)
                If onIndex > 0 Then name = name.Substring(0, onIndex)
                If Not System.Drawing.Printing.PrinterSettings.InstalledPrinters.Cast(Of String).Contains(name, StringComparer.OrdinalIgnoreCase) Then
                    Throw New COMException("Unable to set the ActivePrinter property: printer not found.")
                End If
                _activePrinter = name
            End Set
        End Property

        Public Sub Quit()
            Workbooks.Close()
        End Sub

        Friend Sub ShowWorkbook(book As Workbook)
            If Not Visible OrElse book.Worksheets.Count = 0 Then Return
            Dim sheet = book.Worksheets(1)
            Dim form As New System.Windows.Forms.Form With {.Text = "Excel stand-in - " & Path.GetFileName(book.FullName), .Width = 800, .Height = 500}
            Dim grid As New System.Windows.Forms.DataGridView With {.Dock = System.Windows.Forms.DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
            For c = 1 To sheet.ColumnCount
                grid.Columns.Add("c" & c, c.ToString())
            Next
            For r = 1 To sheet.RowCount
                If grid.Columns.Count > 0 Then grid.Rows.Add(Enumerable.Range(1, sheet.ColumnCount).Select(Function(c) sheet.Cells(r, c).Value).ToArray())
            Next
            form.Controls.Add(grid)
            form.Show()
        End Sub
    End Class

    Public Class Workbooks
        Implements IEnumerable

        Private ReadOnly _application As Application
        Private ReadOnly _books As New List(Of Workbook)

        Friend Sub New(application As Application)
            _application = application
        End Sub

        Friend ReadOnly Property Last As Workbook
            Get
                Return _books.LastOrDefault()
            End Get
        End Property

        Public Function Open(fileName As String) As Workbook
            Dim book = Workbook.Load(_application, fileName)
            _books.Add(book)
            _application.ShowWorkbook(book)
            Return book
        End Function

        Public Sub Close()
            _books.Clear()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _books.GetEnumerator()
        End Function
    End Class

    Public Class Workbook
        Public Sub New(application As Application, fullName As String)
            Me.Application = application
            Me.FullName = fullName
            Worksheets = New Sheets(Me)
        End Sub

        Public ReadOnly Property Application As Application
        Public ReadOnly Property FullName As String
        Public ReadOnly Property Worksheets As Sheets

        Friend Shared Function Load(application As Application, fileName As String) As Workbook
            If Not File.Exists(fileName) Then Throw New FileNotFoundException("The workbook was not found.", fileName)
            Dim book As New Workbook(application, fileName)
            Select Case Path.GetExtension(fileName).ToLowerInvariant()
                Case ".xlsx"
                    Using package As New OfficeOpenXml.ExcelPackage(New FileInfo(fileName))
                        For Each source In package.Workbook.Worksheets
                            Dim sheet = book.Worksheets.AddSheet(source.Name)
                            If source.Dimension Is Nothing Then Continue For
                            For r = 1 To source.Dimension.End.Row
                                For c = 1 To source.Dimension.End.Column
                                    Dim value = source.Cells(r, c).Value
                                    If value IsNot Nothing Then sheet.SetValue(r, c, value)
                                Next
                            Next
                        Next
                    End Using
                Case Else
                    Dim text = File.ReadAllText(fileName)
                    If text.TrimStart().StartsWith("<") Then
                        LoadSpreadsheetXml(book, XDocument.Parse(text))
                    Else
                        Dim sheet = book.Worksheets.AddSheet(Path.GetFileNameWithoutExtension(fileName))
                        Dim lines = text.Replace(vbCrLf, vbLf).Split(ChrW(10))
                        Dim separator = If(text.Contains(vbTab), ChrW(9), ","c)
                        For r = 0 To lines.Length - 1
                            If lines(r).Length = 0 Then Continue For
                            Dim fields = lines(r).Split(separator)
                            For c = 0 To fields.Length - 1
                                sheet.SetValue(r + 1, c + 1, fields(c).Trim(""""c))
                            Next
                        Next
                    End If
            End Select
            Return book
        End Function

        ''' <summary>Excel 2003 XML: Worksheet/Table/Row/Cell/Data, with ss:Index skipping cells.</summary>
        Private Shared Sub LoadSpreadsheetXml(book As Workbook, document As XDocument)
            Dim ss As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"
            For Each worksheet In document.Descendants(ss + "Worksheet")
                Dim sheet = book.Worksheets.AddSheet(CStr(worksheet.Attribute(ss + "Name")))
                Dim r = 0
                For Each row In worksheet.Descendants(ss + "Row")
                    r = If(row.Attribute(ss + "Index") IsNot Nothing, CInt(row.Attribute(ss + "Index").Value), r + 1)
                    Dim c = 0
                    For Each cell In row.Elements(ss + "Cell")
                        c = If(cell.Attribute(ss + "Index") IsNot Nothing, CInt(cell.Attribute(ss + "Index").Value), c + 1)
                        Dim data = cell.Element(ss + "Data")
                        If data IsNot Nothing Then sheet.SetValue(r, c, data.Value)
                    Next
                Next
            Next
            If book.Worksheets.Count = 0 Then Throw New InvalidDataException("The file holds no worksheet.")
        End Sub
    End Class

    Public Class Sheets
        Implements IEnumerable

        Private ReadOnly _book As Workbook
        Private ReadOnly _sheets As New List(Of Worksheet)

        Friend Sub New(book As Workbook)
            _book = book
        End Sub

        Friend Function AddSheet(name As String) As Worksheet
            Dim sheet As New Worksheet(_book, If(name, "Sheet" & (_sheets.Count + 1)))
            _sheets.Add(sheet)
            Return sheet
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return _sheets.Count
            End Get
        End Property

        ''' <summary>A sheet by its 1-based number.</summary>
        Default Public ReadOnly Property Item(index As Integer) As Worksheet
            Get
                Return _sheets(index - 1)
            End Get
        End Property

        Public Sub PrintOut(Optional Copies As Object = Nothing, Optional Collate As Object = Nothing)
            For Each sheet In _sheets
                sheet.PrintOut(Copies, Collate)
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _sheets.GetEnumerator()
        End Function
    End Class

    Public Class Worksheet
        Private ReadOnly _values As New Dictionary(Of Long, Object)

        Friend Sub New(book As Workbook, name As String)
            Parent = book
            Me.Name = name
            Cells = New CellAccessor(Me)
        End Sub

        Public ReadOnly Property Parent As Workbook
        Public Property Name As String
        Public ReadOnly Property Cells As CellAccessor
        Public Property RowCount As Integer
        Public Property ColumnCount As Integer

        Friend Function GetValue(row As Integer, column As Integer) As Object
            Dim value As Object = Nothing
            _values.TryGetValue(CLng(row) * 100000 + column, value)
            Return value
        End Function

        Friend Sub SetValue(row As Integer, column As Integer, value As Object)
            _values(CLng(row) * 100000 + column) = value
            RowCount = Math.Max(RowCount, row)
            ColumnCount = Math.Max(ColumnCount, column)
        End Sub

        ''' <summary>Prints the used cells, one row a line, on the application's active printer.</summary>
        Public Sub PrintOut(Optional Copies As Object = Nothing, Optional Collate As Object = Nothing)
            Dim lines = Enumerable.Range(1, RowCount).Select(Function(r) String.Join(vbTab, Enumerable.Range(1, ColumnCount).Select(Function(c) Convert.ToString(GetValue(r, c))))).ToList()
            Using document As New System.Drawing.Printing.PrintDocument
                document.PrinterSettings.PrinterName = Parent.Application.ActivePrinter
                document.PrinterSettings.Copies = CShort(If(Copies Is Nothing, 1, Math.Max(1, CInt(Copies))))
                document.PrinterSettings.Collate = If(Collate Is Nothing, True, CBool(Collate))
                document.DocumentName = Name
                Dim nextLine = 0
                AddHandler document.PrintPage,
                    Sub(sender, e)
                        Using font As New System.Drawing.Font("Arial", 9)
                            Dim y As Single = e.MarginBounds.Top
                            While nextLine < lines.Count AndAlso y + font.GetHeight(e.Graphics) <= e.MarginBounds.Bottom
                                e.Graphics.DrawString(lines(nextLine), font, System.Drawing.Brushes.Black, e.MarginBounds.Left, y)
                                y += font.GetHeight(e.Graphics)
                                nextLine += 1
                            End While
                        End Using
                        e.HasMorePages = nextLine < lines.Count
                    End Sub
                document.Print()
            End Using
        End Sub
    End Class

    Public Class CellAccessor
        Private ReadOnly _sheet As Worksheet

        Friend Sub New(sheet As Worksheet)
            _sheet = sheet
        End Sub

        ''' <summary>A cell by its 1-based row and column; row or column 0 is no cell, as in Excel.</summary>
        Default Public ReadOnly Property Item(row As Integer, column As Integer) As Range
            Get
                If row < 1 OrElse column < 1 Then Throw New COMException("Rows and columns start at 1.")
                Return New Range(_sheet, row, column)
            End Get
        End Property
    End Class

    Public Class Range
        Private ReadOnly _sheet As Worksheet
        Private ReadOnly _row As Integer
        Private ReadOnly _column As Integer

        Friend Sub New(sheet As Worksheet, row As Integer, column As Integer)
            _sheet = sheet
            _row = row
            _column = column
        End Sub

        Public Property Value As Object
            Get
                Return _sheet.GetValue(_row, _column)
            End Get
            Set(value As Object)
                _sheet.SetValue(_row, _column, value)
            End Set
        End Property
    End Class

End Namespace
