Imports System.Globalization
Imports System.Text
Imports EvvaLin.Interfaces
Imports MySql.Data.MySqlClient

Partial Public Class db

    ''' <summary>
    ''' Writes rows of a table as SQL statements into a file that ImportSQL (or the mysql client)
    ''' can run on another server. keys is one key value, or a "Select ..." whose results are the
    ''' keys. replaceRows writes REPLACE INTO (an existing row of the key is overwritten), else
    ''' INSERT INTO; append adds to the file instead of starting it anew. Up to two columns can be
    ''' written as a placeholder (e.g. ExtraField as %ID1%) that the importer fills in. False when
    ''' the rows could not be read or the file not written.
    ''' </summary>
    Public Function ExportTable(table As String, keyColumn As String, keys As String, replaceRows As Boolean, fileName As String,
                                append As Boolean, column1 As String, value1 As String, column2 As String, value2 As String) As Boolean
        Dim query As New ParameterizedQuery3
        If keys IsNot Nothing AndAlso keys.TrimStart().StartsWith("select ", StringComparison.OrdinalIgnoreCase) Then
            query.Query = "SELECT * FROM `" & table & "` WHERE `" & keyColumn & "` IN (" & keys & ")"
        Else
            query.Query = "SELECT * FROM `" & table & "` WHERE `" & keyColumn & "` = @key"
            query.Parameters.Add(New QueryParameter("@key", If(keys, "")))
        End If
        Dim ds As DataSet = ParameterizedQuery(query)
        If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return False

        Dim sb As New StringBuilder
        For Each row As DataRow In ds.Tables(0).Rows
            Dim names As New List(Of String)
            Dim values As New List(Of String)
            For Each col As DataColumn In ds.Tables(0).Columns
                names.Add("`" & col.ColumnName & "`")
                If Not String.IsNullOrEmpty(column1) AndAlso String.Equals(col.ColumnName, column1, StringComparison.OrdinalIgnoreCase) Then
                    values.Add("'" & MySqlHelper.EscapeString(value1) & "'")
                ElseIf Not String.IsNullOrEmpty(column2) AndAlso String.Equals(col.ColumnName, column2, StringComparison.OrdinalIgnoreCase) Then
                    values.Add("'" & MySqlHelper.EscapeString(value2) & "'")
                Else
                    values.Add(SqlLiteral(row(col)))
                End If
            Next
            sb.Append(If(replaceRows, "REPLACE INTO `", "INSERT INTO `")).Append(table).Append("` (").Append(String.Join(",", names)).
               Append(") VALUES (").Append(String.Join(",", values)).AppendLine(");")
        Next
        Try
            If append Then
                IO.File.AppendAllText(fileName, sb.ToString())
            Else
                IO.File.WriteAllText(fileName, sb.ToString())
            End If
            Return True
        Catch ex As Exception
            LogEvent("ExportTable " & table & " to " & fileName & ": " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A value as a MySQL literal: NULL, a number, a quoted date, 0x hex for bytes, else a quoted
    ''' escaped string.
    ''' </summary>
    Private Shared Function SqlLiteral(value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return "NULL"
        If TypeOf value Is Byte() Then
            Dim data = DirectCast(value, Byte())
            If data.Length = 0 Then Return "''"
            Return "0x" & BitConverter.ToString(data).Replace("-", "")
        End If
        If TypeOf value Is Boolean Then Return If(CBool(value), "1", "0")
        If TypeOf value Is Date Then Return "'" & CDate(value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
        If TypeOf value Is Byte OrElse TypeOf value Is SByte OrElse TypeOf value Is Short OrElse TypeOf value Is UShort OrElse
           TypeOf value Is Integer OrElse TypeOf value Is UInteger OrElse TypeOf value Is Long OrElse TypeOf value Is ULong OrElse
           TypeOf value Is Single OrElse TypeOf value Is Double OrElse TypeOf value Is Decimal Then
            Return Convert.ToString(value, CultureInfo.InvariantCulture)
        End If
        Return "'" & MySqlHelper.EscapeString(value.ToString()) & "'"
    End Function

    ''' <summary>
    ''' Writes an expansion package of a row (the EvvaLin_Expansion XML that getExpansion reads back)
    ''' to fileName: a custom command (customcommands), a tool (availableapps) or a packed script
    ''' (lt_scripts, with the scripts it calls) with the rows it
    ''' relies on (its tool and extra data field) and the tool's program file, appFile (the file of
    ''' the tool in the share's Transfer\Apps folder, which the package carries). includeExtra False
    ''' leaves the program file out.
    ''' </summary>
    Public Function MakeExpansion(table As String, idField As String, id As String, includeExtra As Boolean, fileName As String, appFile As String) As Boolean
        Try
            Dim type As _ExpansionType
            Select Case table.ToLowerInvariant()
                Case "customcommands"
                    type = _ExpansionType.CustomCommand
                Case "availableapps"
                    type = _ExpansionType.Tool
                Case "lt_scripts"
                    type = _ExpansionType.PackedScript
                Case Else
                    type = findExpansionType(table)
            End Select
            Dim expansion As _Expansion = newExpansion(fileName, type)
            Dim nameQuery As New ParameterizedQuery With {.Query = "SELECT `" & If(type = _ExpansionType.PackedScript, "ScriptName", "Name") & "` FROM `" & table & "` WHERE `" & idField & "` = @id"}
            nameQuery.Parameters.Add(New QueryParameter("@id", id))
            expansion.Name = ParameterizedScalar(nameQuery, id)
            buildExpansion(expansion, id)
            If Not includeExtra Then
                ' The builders embed the tool's file; without extras it is taken out again.
                Dim doc As New Xml.XmlDocument
                doc.Load(fileName)
                For Each node As Xml.XmlNode In doc.SelectNodes("//File").Cast(Of Xml.XmlNode).ToList()
                    node.ParentNode.RemoveChild(node)
                Next
                doc.Save(fileName)
            End If
            Return True
        Catch ex As Exception
            LogEvent("MakeExpansion " & table & " " & id & " to " & fileName & ": " & ex.Message)
            Return False
        End Try
    End Function
End Class
