' Stand-in for the Crystal Reports engine (CrystalDecisions.CrystalReports.Engine). The engine and
' its .rpt format are not to be had here, so this is a plain stand-in: a ReportDocument loads a
' report file by name (the file must exist), takes the parameters, logon, selection formula and
' sort the code sets, and exports or prints a plain summary of them (report, selection,
' parameters) that says it comes from a stand-in. It reads no tables, fields or sections out of
' the .rpt file: those collections start empty.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Implements IDisposable

        Public Const StandInNotice As String = "Crystal Reports stand-in: the report layout is not rendered here."

        Private _fileName As String = String.Empty

        Public ReadOnly Property Database As New Database
        Public ReadOnly Property DataDefinition As New DataDefinition
        Public ReadOnly Property ReportDefinition As New ReportDefinition
        Public ReadOnly Property PrintOptions As New PrintOptions
        Public ReadOnly Property ExportOptions As New ExportOptions
        Public Property RecordSelectionFormula As String = String.Empty

        Public Sub Load(filename As String)
            If String.IsNullOrEmpty(filename) OrElse Not File.Exists(filename) Then
                Throw New FileNotFoundException("Load report failed: the report file was not found.", filename)
            End If
            _fileName = filename
        End Sub

        Public Function OpenSubreport(subreportName As String) As ReportDocument
            Dim subreport As New ReportDocument
            subreport._fileName = _fileName
            Return subreport
        End Function

        ''' <summary>The lines that the export, the printout and the viewer show.</summary>
        Public Function GetSummaryLines() As List(Of String)
            Dim lines As New List(Of String)
            lines.Add(StandInNotice)
            lines.Add("Report: " & Path.GetFileName(_fileName))
            If RecordSelectionFormula.Length > 0 Then lines.Add("Selection: " & RecordSelectionFormula)
            For Each field As ParameterFieldDefinition In DataDefinition.ParameterFields
                Dim values = field.CurrentValues.OfType(Of ParameterDiscreteValue).Select(Function(v) Convert.ToString(v.Value))
                lines.Add("Parameter " & field.ParameterFieldName & ": " & String.Join(", ", values))
            Next
            For i = 0 To DataDefinition.SortFields.Count - 1
                Dim sortField = DataDefinition.SortFields(i)
                If sortField.Field IsNot Nothing Then lines.Add("Sort: " & sortField.Field.FormulaName & " " & sortField.SortDirection.ToString())
            Next
            Return lines
        End Function

        ''' <summary>
        ''' Writes the summary to the disk file of ExportOptions: a one-page PDF for
        ''' PortableDocFormat, RTF for Word, plain lines otherwise.
        ''' </summary>
        Public Sub Export()
            Dim target = TryCast(ExportOptions.DestinationOptions, DiskFileDestinationOptions)
            If ExportOptions.ExportDestinationType <> ExportDestinationType.DiskFile OrElse target Is Nothing OrElse String.IsNullOrEmpty(target.DiskFileName) Then
                Throw New InvalidOperationException("Export needs a disk file destination.")
            End If
            Dim lines = GetSummaryLines()
            Select Case ExportOptions.ExportFormatType
                Case ExportFormatType.PortableDocFormat
                    File.WriteAllBytes(target.DiskFileName, BuildPdf(lines))
                Case ExportFormatType.WordForWindows
                    Dim rtf As New StringBuilder("{\rtf1\ansi\deff0{\fonttbl{\f0 Arial;}}\f0\fs20 ")
                    For Each line In lines
                        rtf.Append(line.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}")).Append("\par ")
                    Next
                    rtf.Append("}")
                    File.WriteAllText(target.DiskFileName, rtf.ToString(), Encoding.ASCII)
                Case Else
                    File.WriteAllLines(target.DiskFileName, lines)
            End Select
        End Sub

        Private Shared Function BuildPdf(lines As List(Of String)) As Byte()
            Dim content As New StringBuilder("BT /F1 10 Tf 40 800 Td 14 TL")
            For Each line In lines
                Dim text = New String(line.Select(Function(c) If(AscW(c) < 32 OrElse AscW(c) > 126, " "c, c)).ToArray())
                content.Append(" (").Append(text.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)")).Append(") Tj T*")
            Next
            content.Append(" ET")
            Dim objects As New List(Of String) From {
                "<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
                "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 4 0 R >> >> /Contents 5 0 R >>",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>",
                "<< /Length " & content.Length & " >>" & vbLf & "stream" & vbLf & content.ToString() & vbLf & "endstream"}
            Dim pdf As New StringBuilder("%PDF-1.4" & vbLf)
            Dim offsets As New List(Of Integer)
            For i = 0 To objects.Count - 1
                offsets.Add(pdf.Length)
                pdf.Append(i + 1).Append(" 0 obj" & vbLf).Append(objects(i)).Append(vbLf & "endobj" & vbLf)
            Next
            Dim xref = pdf.Length
            pdf.Append("xref" & vbLf & "0 ").Append(objects.Count + 1).Append(vbLf & "0000000000 65535 f " & vbLf)
            For Each offset In offsets
                pdf.Append(offset.ToString("0000000000")).Append(" 00000 n " & vbLf)
            Next
            pdf.Append("trailer" & vbLf & "<< /Size ").Append(objects.Count + 1).Append(" /Root 1 0 R >>" & vbLf & "startxref" & vbLf).Append(xref).Append(vbLf & "%%EOF" & vbLf)
            Return Encoding.ASCII.GetBytes(pdf.ToString())
        End Function

        ''' <summary>Prints the summary on PrintOptions.PrinterName (the default printer when empty).</summary>
        Public Sub PrintToPrinter(nCopies As Integer, collated As Boolean, startPageN As Integer, endPageN As Integer)
            Dim lines = GetSummaryLines()
            Using document As New PrintDocument
                If Not String.IsNullOrEmpty(PrintOptions.PrinterName) Then document.PrinterSettings.PrinterName = PrintOptions.PrinterName
                document.PrinterSettings.Copies = CShort(Math.Max(1, nCopies))
                document.PrinterSettings.Collate = collated
                document.DocumentName = Path.GetFileName(_fileName)
                AddHandler document.PrintPage,
                    Sub(sender, e)
                        Using font As New System.Drawing.Font("Arial", 10)
                            Dim y As Single = e.MarginBounds.Top
                            For Each line In lines
                                e.Graphics.DrawString(line, font, System.Drawing.Brushes.Black, e.MarginBounds.Left, y)
                                y += font.GetHeight(e.Graphics)
                            Next
                        End Using
                        e.HasMorePages = False
                    End Sub
                document.Print()
            End Using
        End Sub

        ''' <summary>Unloads the report file.</summary>
        Public Sub Close()
            _fileName = String.Empty
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class Database
        Public ReadOnly Property Tables As New Tables
    End Class

    Public Class Table
        Public Property Name As String = String.Empty
        Public Property Location As String = String.Empty
        Public ReadOnly Property Fields As New DatabaseFieldDefinitions
        Public Property LogOnInfo As New TableLogOnInfo

        Public Sub ApplyLogOnInfo(logonInfo As TableLogOnInfo)
            Me.LogOnInfo = logonInfo
        End Sub
    End Class

    Public Class Tables
        Inherits System.Collections.ObjectModel.Collection(Of Table)

        Default Public Overloads ReadOnly Property Item(name As String) As Table
            Get
                Return Me.FirstOrDefault(Function(t) String.Equals(t.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

    Public MustInherit Class FieldDefinition
        Public Property Name As String = String.Empty
        Public Property FormulaName As String = String.Empty
        Public Property ValueType As FieldValueType = FieldValueType.StringField
        Public MustOverride ReadOnly Property Kind As FieldKind
    End Class

    Public Class DatabaseFieldDefinition
        Inherits FieldDefinition

        Public Overrides ReadOnly Property Kind As FieldKind
            Get
                Return FieldKind.DatabaseField
            End Get
        End Property
    End Class

    Public Class FormulaFieldDefinition
        Inherits FieldDefinition

        Public Property Text As String = String.Empty

        Public Overrides ReadOnly Property Kind As FieldKind
            Get
                Return FieldKind.FormulaField
            End Get
        End Property
    End Class

    Public Class ParameterFieldDefinition
        Inherits FieldDefinition

        Private _currentValues As New ParameterValues

        Public Overrides ReadOnly Property Kind As FieldKind
            Get
                Return FieldKind.ParameterField
            End Get
        End Property

        Public ReadOnly Property ParameterFieldName As String
            Get
                Return Name
            End Get
        End Property

        ''' <summary>A copy of the applied values; ApplyCurrentValues sets them.</summary>
        Public ReadOnly Property CurrentValues As ParameterValues
            Get
                Dim copy As New ParameterValues
                For Each value In _currentValues
                    copy.Add(value)
                Next
                Return copy
            End Get
        End Property

        Public Sub ApplyCurrentValues(currentValues As ParameterValues)
            _currentValues = New ParameterValues
            For Each value In currentValues
                _currentValues.Add(value)
            Next
        End Sub
    End Class

    Public Class FieldDefinitions
        Inherits System.Collections.ObjectModel.Collection(Of FieldDefinition)
    End Class

    Public Class DatabaseFieldDefinitions
        Inherits FieldDefinitions
    End Class

    ''' <summary>
    ''' The report's parameters. The stand-in cannot read them from the .rpt file, so a parameter
    ''' asked for by name is added on first use.
    ''' </summary>
    Public Class ParameterFieldDefinitions
        Inherits FieldDefinitions

        Default Public Shadows ReadOnly Property Item(index As Integer) As ParameterFieldDefinition
            Get
                Return DirectCast(MyBase.Item(index), ParameterFieldDefinition)
            End Get
        End Property

        Default Public Shadows ReadOnly Property Item(name As String) As ParameterFieldDefinition
            Get
                Dim found = Me.OfType(Of ParameterFieldDefinition).FirstOrDefault(Function(p) String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase))
                If found Is Nothing Then
                    found = New ParameterFieldDefinition With {.Name = name, .FormulaName = "{?" & name & "}"}
                    Add(found)
                End If
                Return found
            End Get
        End Property
    End Class

    Public Class SortField
        Public Property Field As FieldDefinition
        Public Property SortDirection As SortDirection
    End Class

    ''' <summary>The report's sort fields; a position not yet filled gets a new sort field.</summary>
    Public Class SortFields
        Inherits System.Collections.ObjectModel.Collection(Of SortField)

        Default Public Shadows ReadOnly Property Item(index As Integer) As SortField
            Get
                While Count <= index
                    Add(New SortField)
                End While
                Return MyBase.Item(index)
            End Get
        End Property
    End Class

    Public Class DataDefinition
        Public ReadOnly Property ParameterFields As New ParameterFieldDefinitions
        Public ReadOnly Property SortFields As New SortFields
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property Sections As New Sections
    End Class

    Public Class Sections
        Inherits System.Collections.ObjectModel.Collection(Of Section)
    End Class

    Public Class Section
        Public Property Name As String = String.Empty
        Public ReadOnly Property ReportObjects As New ReportObjects
    End Class

    Public Class ReportObjects
        Inherits System.Collections.ObjectModel.Collection(Of ReportObject)
    End Class

    Public MustInherit Class ReportObject
        Public Property Name As String = String.Empty
        Public MustOverride ReadOnly Property Kind As ReportObjectKind
    End Class

    Public Class FieldObject
        Inherits ReportObject

        Public Property DataSource As FieldDefinition

        Public Overrides ReadOnly Property Kind As ReportObjectKind
            Get
                Return ReportObjectKind.FieldObject
            End Get
        End Property
    End Class

    Public Class SubreportObject
        Inherits ReportObject

        Public Property SubreportName As String = String.Empty
        Public Property Report As ReportDocument

        ''' <summary>The subreport as a document of its own, read from the main report's file.</summary>
        Public Function OpenSubreport(subreportName As String) As ReportDocument
            If Report Is Nothing Then Throw New InvalidOperationException("The subreport belongs to no loaded report.")
            Return Report.OpenSubreport(subreportName)
        End Function

        Public Overrides ReadOnly Property Kind As ReportObjectKind
            Get
                Return ReportObjectKind.SubreportObject
            End Get
        End Property
    End Class

End Namespace
