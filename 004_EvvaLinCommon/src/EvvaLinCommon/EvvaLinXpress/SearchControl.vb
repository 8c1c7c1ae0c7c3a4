Imports System.Text
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient

Namespace EvvaLinCommon.EvvaLinXpress.Control
    ''' <summary>
    ''' Builds an advanced search: rows of (column of the searched table, comparison, value), all
    ''' of which must hold. Gives the search as SQL (stored with saved searches and run later, so
    ''' the values are escaped into the text), as XML, or as the parts a result list is built from.
    ''' </summary>
    Public Class SearchControl
        Inherits UserControl

        ''' <summary>
        ''' What is searched; the values are the search types the searches are stored with.
        ''' </summary>
        Public Enum eControlContext
            Computers = 4
            NetworkDevices = 20
            Contacts = 21
            MobileDevices = 22
        End Enum

        Private Shared ReadOnly Comparisons As String() = {"=", "<>", ">", "<", ">=", "<=", "Contains", "Does Not Contain"}

        Private ReadOnly _context As ManagedSqlContext
        Private ReadOnly _controlContext As eControlContext
        Private ReadOnly _grid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = True, .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}

        Public Sub New(context As ManagedSqlContext, controlContext As eControlContext)
            _context = context
            _controlContext = controlContext
            Dim fieldColumn As New DataGridViewComboBoxColumn With {.HeaderText = "Field", .Name = "Field"}
            fieldColumn.Items.AddRange(ReadColumns().ToArray())
            Dim comparisonColumn As New DataGridViewComboBoxColumn With {.HeaderText = "Comparison", .Name = "Comparison"}
            comparisonColumn.Items.AddRange(Comparisons)
            _grid.Columns.Add(fieldColumn)
            _grid.Columns.Add(comparisonColumn)
            _grid.Columns.Add(New DataGridViewTextBoxColumn With {.HeaderText = "Value", .Name = "Value"})
            Controls.Add(_grid)
        End Sub

        Private ReadOnly Property Table As String
            Get
                Select Case _controlContext
                    Case eControlContext.NetworkDevices : Return "networkdevices"
                    Case eControlContext.Contacts : Return "contacts"
                    Case eControlContext.MobileDevices : Return "mobiledevices"
                    Case Else : Return "computers"
                End Select
            End Get
        End Property

        Private ReadOnly Property IdColumn As String
            Get
                Select Case _controlContext
                    Case eControlContext.NetworkDevices : Return "DeviceID"
                    Case eControlContext.Contacts : Return "ContactID"
                    Case eControlContext.MobileDevices : Return "ComputerID"
                    Case Else : Return "ComputerID"
                End Select
            End Get
        End Property

        Private Function ReadColumns() As List(Of String)
            Dim result As New List(Of String)
            Using ds As DataSet = _context.Repository.RetrieveDataSet("SHOW COLUMNS FROM `" & Table & "`;")
                If SqlHelper.IsDataSetPopulated(ds) Then
                    For Each dr As DataRow In ds.Tables(0).Rows
                        result.Add(dr(0).ToString())
                    Next
                End If
            End Using
            Return result
        End Function

        ''' <summary>
        ''' The filled rows as (field, comparison, value).
        ''' </summary>
        Private Function Conditions() As List(Of Tuple(Of String, String, String))
            Dim result As New List(Of Tuple(Of String, String, String))
            For Each row As DataGridViewRow In _grid.Rows
                If row.IsNewRow Then Continue For
                Dim field As String = CStr(row.Cells("Field").Value)
                Dim comparison As String = If(CStr(row.Cells("Comparison").Value), "=")
                If String.IsNullOrEmpty(field) Then Continue For
                result.Add(Tuple.Create(field, comparison, If(CStr(row.Cells("Value").Value), "")))
            Next
            Return result
        End Function

        Private Function WhereText() As String
            Dim parts As New List(Of String)
            For Each c In Conditions()
                Dim column As String = "`" & Table & "`.`" & c.Item1.Replace("`", "") & "`"
                Dim value As String = MySqlHelper.EscapeString(c.Item3)
                Select Case c.Item2
                    Case "Contains" : parts.Add(String.Format("{0} LIKE '%{1}%'", column, value))
                    Case "Does Not Contain" : parts.Add(String.Format("{0} NOT LIKE '%{1}%'", column, value))
                    Case Else
                        Dim op As String = If(Comparisons.Contains(c.Item2), c.Item2, "=")
                        parts.Add(String.Format("{0} {1} '{2}'", column, op, value))
                End Select
            Next
            Return String.Join(" AND ", parts)
        End Function

        ''' <summary>
        ''' With the select: "SELECT table.id FROM table WHERE ..."; without it the conditions only.
        ''' </summary>
        Public Function GetSQL(includeSelect As Boolean) As String
            Dim where As String = WhereText()
            If Not includeSelect Then Return where
            Dim sql As New StringBuilder
            sql.AppendFormat("SELECT `{0}`.`{1}` FROM `{0}`", Table, IdColumn)
            If where.Length > 0 Then sql.Append(" WHERE ").Append(where)
            Return sql.ToString()
        End Function

        ''' <summary>
        ''' The search as XML, for storing with the search (SearchXML).
        ''' </summary>
        Public Function GetXML() As String
            Dim root As New XElement("Search", New XAttribute("Context", _controlContext.ToString()))
            For Each c In Conditions()
                root.Add(New XElement("Condition", New XAttribute("Field", c.Item1), New XAttribute("Comparison", c.Item2), New XAttribute("Value", c.Item3)))
            Next
            Return root.ToString(SaveOptions.DisableFormatting)
        End Function

        ''' <summary>
        ''' The parts of the result list: the id column and the searched fields, the FROM part and
        ''' the conditions.
        ''' </summary>
        Public Function GetSQLInformationHolder() As ManagedSqlContext.SqlInformationHolder
            Dim holder As New ManagedSqlContext.SqlInformationHolder With {.SQLBody = "FROM `" & Table & "`"}
            holder.DataColumns(IdColumn) = "`" & Table & "`.`" & IdColumn & "`"
            For Each c In Conditions()
                If Not holder.DataColumns.ContainsKey(c.Item1) Then holder.DataColumns(c.Item1) = "`" & Table & "`.`" & c.Item1.Replace("`", "") & "`"
            Next
            holder.WhereStatement.Append(WhereText())
            Return holder
        End Function
    End Class
End Namespace
