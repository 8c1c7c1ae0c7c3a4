Imports EvvaLin.Interfaces

Partial Public Class db

    ''' <summary>
    ''' Imports a comma separated file (fields in quotes, the first line a header and skipped):
    ''' each line runs insertSql ("Insert ... INTO Table (col1,col2,...) ") with its fields as the
    ''' VALUES, as parameters. leadingValues, when given, goes before every line's fields (SQL text
    ''' of the caller ending in a comma, e.g. "12," for the ClientID column that heads the list).
    ''' progress, a ProgressBar, follows the lines. Returns the lines stored.
    ''' </summary>
    Public Function Import(insertSql As String, fileName As String, leadingValues As String, Optional progress As Object = Nothing) As Integer
        Dim stored As Integer = 0
        Dim lines As Integer = IO.File.ReadAllLines(fileName).Length
        Dim bar As ProgressBar = TryCast(progress, ProgressBar)
        If bar IsNot Nothing Then bar.Maximum = Math.Max(1, lines)
        Using parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(fileName)
            parser.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
            parser.SetDelimiters(",")
            parser.HasFieldsEnclosedInQuotes = True
            If Not parser.EndOfData Then parser.ReadFields()
            While Not parser.EndOfData
                Dim fields As String() = parser.ReadFields()
                If fields Is Nothing OrElse fields.Length = 0 Then Continue While
                Dim names As New List(Of String)
                Dim query As New ParameterizedQuery
                For i As Integer = 0 To fields.Length - 1
                    names.Add("@f" & i)
                    query.Parameters.Add(New QueryParameter("@f" & i, fields(i)))
                Next
                query.Query = insertSql & " VALUES (" & leadingValues & String.Join(",", names) & ")"
                If ParameterizedNonQuery(query) Then stored += 1
                If bar IsNot Nothing Then bar.Value = Math.Min(bar.Maximum, bar.Value + 1)
            End While
        End Using
        Return stored
    End Function

End Class
