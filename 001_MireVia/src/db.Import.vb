Imports EvvaLin.Interfaces

Partial Public Class db

    ''' <summary>
    ''' Imports a file of fields separated by delimiter (a comma unless given; fields in quotes, the
    ''' first line a header and skipped):
    ''' each line runs insertSql ("Insert ... INTO Table (col1,col2,...) ") with its fields as the
    ''' VALUES, as parameters. leadingValues, when given, goes before every line's fields (SQL text
    ''' of the caller ending in a comma, e.g. "12," for the ClientID column that heads the list).
    ''' The slots of the column list after the leading ones take the line's fields in turn: an
    ''' empty slot (a column of the file left unmapped), a slot past a short line's last field and the
    ''' fields past the last slot are left out.
    ''' progress, a ProgressBar, follows the lines. Returns the lines stored.
    ''' </summary>
    Public Function Import(insertSql As String, fileName As String, leadingValues As String, Optional progress As Object = Nothing, Optional delimiter As String = ",") As Integer
        Dim stored As Integer = 0
        Dim lines As Integer = IO.File.ReadAllLines(fileName).Length
        Dim bar As ProgressBar = TryCast(progress, ProgressBar)
        If bar IsNot Nothing Then bar.Maximum = Math.Max(1, lines)
        Dim listStart As Integer = insertSql.IndexOf("("c)
        Dim listEnd As Integer = insertSql.LastIndexOf(")"c)
        Dim slots As String() = insertSql.Substring(listStart + 1, listEnd - listStart - 1).Split(","c)
        Dim leading As Integer = If(leadingValues = "", 0, leadingValues.TrimEnd().TrimEnd(","c).Split(","c).Length)
        Using parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(fileName)
            parser.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
            parser.SetDelimiters(delimiter)
            parser.HasFieldsEnclosedInQuotes = True
            If Not parser.EndOfData Then parser.ReadFields()
            While Not parser.EndOfData
                Dim fields As String() = parser.ReadFields()
                If fields Is Nothing OrElse fields.Length = 0 Then Continue While
                Dim columns As New List(Of String)(slots.Take(leading))
                Dim names As New List(Of String)
                Dim query As New ParameterizedQuery
                For i As Integer = 0 To slots.Length - leading - 1
                    If slots(leading + i).Trim() = "" OrElse i >= fields.Length Then Continue For
                    columns.Add(slots(leading + i).Trim())
                    names.Add("@f" & i)
                    query.Parameters.Add(New QueryParameter("@f" & i, fields(i)))
                Next
                query.Query = insertSql.Substring(0, listStart + 1) & String.Join(",", columns) & insertSql.Substring(listEnd) & " VALUES (" & leadingValues & String.Join(",", names) & ")"
                If ParameterizedNonQuery(query) Then stored += 1
                If bar IsNot Nothing Then bar.Value = Math.Min(bar.Maximum, bar.Value + 1)
            End While
        End Using
        Return stored
    End Function

End Class
