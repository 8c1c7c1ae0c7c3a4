''' <summary>
''' Shared helper that exports ListView rows to an Excel file and prints them. The Printer property
''' must be set before calling psPrintListView for it to take effect.
''' </summary>
Public Class clsPrintListView
    Private strPrinter As String
#Region " Properties "
    Public Property Printer() As String
        Get
            Return Me.strPrinter
        End Get
        Set(value As String)
            Me.strPrinter = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Export the listviews items to exel than print it
    ''' </summary>
    ''' <param name="list">Information to export and print</param>
    ''' <param name="ShowExcel">Should Excel be displayed?</param>
    ''' <param name="List2">List2 collection to export or print</param>
    ''' <param name="TempFileName">Name of file to save</param>
    ''' <remarks></remarks>
    Public Sub psPrintListView(ByVal list As ListView, ByVal ShowExcel As Boolean, _
                               Optional ByVal List2 As ListView = Nothing, Optional ByVal TempFileName As String = "")
        ' The export method is chosen at run time from the file extension. Both writers take the
        ' same four arguments.
        Dim exportMethod As Action(Of String, ListView.ColumnHeaderCollection, ICollection, ICollection)

        Try
            ' An empty name opens the save dialog. If that also returns an empty name (cancelled),
            ' nothing is exported.
            If TempFileName = "" Then TempFileName = saveFile("Excel|*.xlsx|Excel XML|*.xml", "")
            If TempFileName = "" Then Exit Sub

            'instead of calling ExportToExcelXml, choose the method that actually does the export:
            If TempFileName.EndsWith(".xlsx", StringComparison.OrdinalIgnoreCase) Then
                ' The match ignores case, so any ".xlsx" ending selects the xlsx
                ' writer. Every other name goes to the XML writer.
                exportMethod = AddressOf DataExport.ExportToExcelXlsx
            Else
                exportMethod = AddressOf DataExport.ExportToExcelXml
            End If

            If List2 IsNot Nothing Then
                ' Selected rows are used when any are selected, otherwise all rows. List2 follows
                ' the same rule on its own selection.
                exportMethod(TempFileName, list.Columns, IIf(list.SelectedItems.Count > 0, list.SelectedItems, list.Items), _
                             IIf(List2.SelectedItems.Count > 0, List2.SelectedItems, List2.Items))
            Else
                exportMethod(TempFileName, list.Columns, IIf(list.SelectedItems.Count > 0, list.SelectedItems, list.Items), Nothing)
            End If

            ' Try to open an exel doc with the results
            Try
                Dim objExcel As Object
                Dim worksheet As Object

                ' Excel is late-bound. If it cannot be created, the inner Catch runs, and the file
                ' has already been saved by then.
                objExcel = CreateObject("Excel.Application")
                If ShowExcel Then
                    objExcel.Visible = True
                Else
                    objExcel.Visible = False
                End If
                ' Suppresses Excel prompts so a hidden instance cannot sit waiting on a dialog.
                objExcel.DisplayAlerts = False
                objExcel.Workbooks.Open(TempFileName)

                worksheet = objExcel.Worksheets(1)
                Try
                    ' An empty Printer leaves Excel's current printer in place.
                    If strPrinter <> "" Then
                        ' Tries the printer on ports Ne01: to Ne99: and keeps the first one Excel
                        ' accepts. For example, i = 3 gives "<printer> on Ne03:". If all 99 are
                        ' refused, the sub returns at once without printing, first quitting a hidden Excel.
                        For i As Integer = 1 To 99
                            Try
                                If i < 10 Then
                                    objExcel.ActivePrinter = strPrinter & " on Ne0" & i & ":"
                                Else
                                    objExcel.ActivePrinter = strPrinter & " on Ne" & i & ":"
                                End If
                                Exit For
                            Catch ex As Exception
                                If i = 99 Then
                                    If Not ShowExcel Then objExcel.quit()
                                    Return
                                End If
                            End Try
                        Next
                    End If
                Catch ex As Exception
                    LogEvent("Excel Print " & ex.Message)
                End Try

                ' When Excel is shown, the workbook stays open for the user. Only the hidden case
                ' prints one copy and then quits.
                If ShowExcel Then

                Else
                    Try
                        objExcel.worksheets.PrintOut(Copies:=1, Collate:=True)
                    Finally
                        objExcel.quit()
                    End Try
                End If

                worksheet = Nothing
                objExcel = Nothing
            Catch ex As Exception
                ' Any failure after the export is reported as Excel being absent, even though the
                ' file was written.
                MsgBox("Excel is not installed but file was saved to " & TempFileName)
            End Try

        Catch ex As Exception
            LogEvent("Error at 'clsPrintListView.vb -> psPrintListView'.  Message: " & ex.Message)
            MessageBox.Show("An error occurred while trying to create the Excel file.  Please ensure that you have Microsoft Excel installed.", "Excel File Error", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub

    '##########################################################
    ' ListView print methods
    '##########################################################

    '##########################################################
    ' pListView
    '##########################################################
    ' Arguments: ListView 'list', a listview present
    '            on the form
    ' Return:    none

    ' 1. Print to text then show properties
    Public Sub pListView(ByVal list As ListView)
        Dim strText As String = ""
        ' Each cell is padded to 30 characters, with at least 5 spaces. "Name" (4) gets 26 spaces.
        ' A 28-character value gets 5, so longer values push later columns out of line.
        Dim iWidth As Integer = 30

        For Each col As ColumnHeader In list.Columns
            strText = strText & col.Text & Space(System.Math.Max(5, iWidth - col.Text.Length))
        Next
        strText = strText & vbNewLine

        Try
            For Each lstItem As ListViewItem In IIf(list.SelectedItems.Count > 0, list.SelectedItems, list.Items)
                ' SubItems includes the item's own text as its first entry, so every column is
                ' printed.
                For Each lstsubItem As ListViewItem.ListViewSubItem In lstItem.SubItems
                    ' set the current string
                    Dim strCurItem As String = lstsubItem.Text
                    strText = strText & strCurItem & Space(System.Math.Max(5, iWidth - strCurItem.Length))
                Next
                strText = strText & vbNewLine
            Next
        Catch ex As Exception

        End Try

        ' PrintPageHandler reads this field during Print. It is cleared once printing finishes.
        m_strPrintText = strText

        ' 1. Allow user to dialog
        Dim mPrintDialog As PrintDialog = New PrintDialog()

        ' 2. Set variable pagedocument to printdialog document
        Dim mPrintDocument As Printing.PrintDocument = New Printing.PrintDocument()
        mPrintDialog.Document = mPrintDocument

        ' 4. If the printdialog is activated, then print
        If mPrintDialog.ShowDialog() <> DialogResult.Cancel Then
            With mPrintDocument
                .DocumentName = "List View"
                .DefaultPageSettings.Landscape = True


                ' The handler is attached only for this one Print call. RemoveHandler matches it
                ' by target and method.
                AddHandler mPrintDocument.PrintPage, New Printing.PrintPageEventHandler(AddressOf PrintPageHandler)
                .Print()
                RemoveHandler mPrintDocument.PrintPage, New Printing.PrintPageEventHandler(AddressOf PrintPageHandler)
            End With
        End If
        mPrintDocument.Dispose()
        mPrintDialog.Dispose()

        m_strPrintText = ""
    End Sub

    Private m_strPrintText As String
    ''' <summary>
    ''' Draws the whole text on one page at 50,50. HasMorePages is never set, so anything past the
    ''' page edge is cut off.
    ''' </summary>
    Public Sub PrintPageHandler(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs)
        ' A monospaced font is what makes the space padding line columns up.
        Using printFont As New Font("Courier New", 8, FontStyle.Regular)
            Using drawFont As New Font(printFont, FontStyle.Regular)
                e.Graphics.DrawString( _
                    m_strPrintText, _
                    drawFont, _
                    Brushes.Black, _
                    50.0F, _
                   50.0F _
                )
            End Using
        End Using
    End Sub


End Class
