' Builds the MySQL SELECT text for the three data-mining searches: contacts, computers and network
' devices. The contacts and network-device builders take a list of SearchField items plus optional
' limiting join subqueries and WHERE clauses, map each field name through the field dictionaries,
' and ask BuildSQLWherePart for one condition per value (searchType 21 or 20). BuildComputersSql
' instead reads the search grids TableModel1 and table directly and calls BuildSQLWherePart with
' the default searchType 4. The field dictionaries below must be filled before any builder runs.
' BuildComputersSql rewrites the shared g_Fields on every call.
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Text
Imports Microsoft.Office.Interop
Imports DevExpress.XtraEditors
Imports XPTable.Models
Imports MireVia.UserInterface
Imports XPTable.Models.Column
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports XPTable.Sorting
Imports XPTable.Editors
Imports MireVia.UI
Imports DevExpress.Utils
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports System.Drawing
Imports MySql.Data.MySqlClient


Partial Public Class frmDataMine
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Line separator for the contacts and network-device SQL text; BuildComputersSql uses
    ''' Environment.NewLine instead.
    ''' </summary>
    Private NewLine As String

    'Column Definitions
    Public g_Fields As String

#Region "Form field items"
    ''' <summary>
    ''' Display field name to column expression for network devices; keys containing "related" mark
    ''' entries whose real column comes from netDeviceRelatedFieldItems, keyed by the item's
    ''' RelatedFieldName.
    ''' </summary>
    Private netDeviceFieldItems As Dictionary(Of String, String)
    ''' <summary>
    ''' Related field name to "table.column"; the text before the first dot names the table to join,
    ''' and BuildSQLWherePart uses this map for related fields of both the contact and
    ''' network-device searches.
    ''' </summary>
    Private netDeviceRelatedFieldItems As Dictionary(Of String, String)
    ''' <summary>
    ''' Display field name to column expression for contacts, used for the select list here and for
    ''' conditions in BuildSQLWherePart whenever searchType is not 20.
    ''' </summary>
    Private contactFieldItems As Dictionary(Of String, String)
    ''' <summary>
    ''' Lowercase table name to the ON condition that joins it into a network-device query; a table
    ''' with no entry raises KeyNotFoundException, which the builder turns into an empty result.
    ''' </summary>
    Private searchTableRelations As Dictionary(Of String, String)
#End Region

#Region "SQL Query Builders"

    ''' <summary>
    ''' Each SearchField becomes one aliased select column plus one OR-group of its value
    ''' conditions; the groups and any limiting WHERE clauses are ANDed together. An unknown field
    ''' raises ArgumentException to the caller, and any other failure returns an empty string.
    ''' Example: field "Phone" with two values gives "((c1) OR (c2))" as one AND term.
    ''' </summary>
    Private Function BuildContactsSql(data As List(Of SearchField), ByVal limitingJoinClauses As IDictionary(Of String, String), ByVal limitingWhereClauses As List(Of String)) As String
        Dim fields As New List(Of String)()
        ' A HashSet, so an identical condition group or limiting clause appears only once in the
        ' WHERE.
        Dim conds As New HashSet(Of String)

        ' These labels fill the fixed column aliases through the {contactName}, {locationName} and
        ' {clientName} keys passed to DictFormat below.
        Dim contactNameLabel As String = "Contact Name"
        Dim locationNameLabel As String = "Location Name"
        Dim clientNameLabel As String = "Client Name"
        Dim field As String = ""
        Dim sCond As String = ""
        Dim ops As New List(Of String)
        Dim selectFields As String = ""
        Dim selectStatement As String = ""

        Dim finalSql As String = ""

        Try
            'For each field that we're interested in, convert
            '  to an AS ... statement, so the field gets
            '  returned as 'Field 1' instead of 'firstname'
            For Each item As SearchField In data
                'Search for a key of the original field (e.g. firstname),
                '  use the value as part of the select fields list
                If contactFieldItems.TryGetValue(item.FieldName, field) Then
                    ' The mapped column is lowercased while the alias keeps the display name. The
                    ' lowercasing also lets the later "computers." test match a mapping written as
                    ' "Computers.".
                    fields.Add(String.Format("{0} as `{1}`", contactFieldItems(item.FieldName).ToLower(), item.FieldName))
                Else
                    ' A "select" entry stops reading the remaining items but keeps those already
                    ' processed; any other unmapped name aborts the build.
                    If item.FieldName.ToLower() = "select" Then
                        Exit For
                    End If
                    Throw New ArgumentException("Can't find an appropriate table and column for: " & item.FieldName)
                End If

                'Build our conditions and values array
                ops.Clear()
                For counter As Integer = 0 To item.Values.Count - 1
                    ' Ops and Values are read in parallel by index, so Ops needs at least as many
                    ' entries as Values. searchType 21 makes BuildSQLWherePart resolve plain
                    ' fields through contactFieldItems and use contacts/contactId for EXCLUDE
                    ' subqueries.
                    Dim condition As String = BuildSQLWherePart(item.FieldName, item.Ops(counter), item.RelatedFieldName, item.Values(counter), 21)
                    If condition <> "" Then
                        ops.Add("(" & condition & ")")
                    End If
                Next

                ' The values of one field are alternatives, so they are ORed. Empty conditions
                ' were already dropped, and a field whose conditions are all empty adds no group
                ' at all.
                sCond = String.Join(" OR ", ops.ToArray())
                If sCond <> "" Then
                    'Add the base where statement as our first condition
                    conds.Add("(" & sCond & ")")
                End If
            Next

            ' Extra columns, one per line; the comma after the fixed client column is emitted only
            ' when this list is non-empty, so the column list never ends on a dangling comma.
            selectFields = String.Join(", " & NewLine & "        ", fields.ToArray())

            Dim comma As String = ""
            If selectFields <> "" Then
                comma = ","
            End If

            'Start off our query
            finalSql = "SELECT DISTINCT " & NewLine & _
                "          contacts.contactid, " & NewLine & _
                "          CONCAT(contacts.lastname, ', ', contacts.firstname) AS '{contactName}', " & NewLine & _
                "          locations.name                                     AS '{locationName}', " & NewLine & _
                "          clients.name                                       AS '{clientName}'{selectComma} " & NewLine & _
                "          {additionalSelectClauses}" & NewLine & _
                "FROM " & NewLine & _
                "          contacts " & NewLine & _
                "LEFT JOIN locations " & NewLine & _
                "       ON locations.locationid = contacts.locationid " & NewLine & _
                "LEFT JOIN clients" & NewLine & _
                "       ON clients.clientid = contacts.clientid "

            'Start Create the JOIN clauses
            If selectFields.Contains("computers.") Then
                ' computers is joined only when a selected column refers to it. Its ON accepts a
                ' match by location, contact or client, so one contact can match several
                ' computers; the GROUP BY on contactId at the end folds these back to one row per
                ' contact.
                finalSql &= NewLine & _
                                "LEFT JOIN computers" & NewLine & _
                                "       ON (   (computers.locationid = locations.locationid) " & NewLine & _
                                "           OR (computers.contactid  = contacts.contactid) " & NewLine & _
                                "           OR (computers.clientid   = clients.clientid))"
            End If


            ' Numbers the derived tables limTemp1, limTemp2, … so each limiting join gets a unique
            ' alias.
            Dim limitingJoinClauseCounter As Integer = 1
            Dim additionalJoinClauses = New StringBuilder()

            If limitingJoinClauses IsNot Nothing Then
                For Each key As String In limitingJoinClauses.Keys
                    ' Each key must be "table.column"; a key without a dot throws inside the Try
                    ' and yields an empty result. Example: key "clients.clientid" gives "JOIN
                    ' (subquery) as limTemp1 ON clients.clientid = limTemp1.clientid", an inner
                    ' join that keeps only matching rows.
                    Dim toConstrainTable As String = key.Split("."c)(0)
                    Dim toConstrainColumn As String = key.Split("."c)(1)

                    ' Only tables that are always in this FROM list can be constrained; keys for
                    ' any other table are skipped.
                    If {"contacts", "clients", "locations"}.Contains(toConstrainTable.ToLower()) Then
                        Dim modifiedJoinClause As String = limitingJoinClauses(key)
                        additionalJoinClauses.AppendFormat("     JOIN ({0}) as limTemp{1}" & NewLine & _
                                                           "       ON {2} = limTemp{1}.{3}" & NewLine, _
                                                           modifiedJoinClause, _
                                                           limitingJoinClauseCounter, _
                                                           key, _
                                                           toConstrainColumn)

                        limitingJoinClauseCounter = limitingJoinClauseCounter + 1
                    End If
                Next
            End If

            ' The limiting joins follow the fixed LEFT JOINs and any computers join, and this text
            ' is added before the placeholders are filled.
            finalSql &= NewLine & additionalJoinClauses.ToString()
            'End Create the JOIN caluses


            Dim dictWithSql = New Dictionary(Of String, Object)()
            ' The keys must match the {…} placeholders in the template above, including the
            ' {selectComma} that depends on whether extra columns exist.
            dictWithSql.Add("contactName", contactNameLabel)
            dictWithSql.Add("locationName", locationNameLabel)
            dictWithSql.Add("clientName", clientNameLabel)
            dictWithSql.Add("selectComma", comma)
            dictWithSql.Add("additionalSelectClauses", selectFields)
            Dim formattedSql As String = StringUtilities.DictFormat(finalSql, dictWithSql)
            finalSql = formattedSql

            ' Caller-supplied restrictions go into the same set, so they are ANDed with the search
            ' groups.
            If limitingWhereClauses IsNot Nothing Then
                For Each clause As String In limitingWhereClauses
                    conds.Add(clause)
                Next
            End If

            If conds.Count > 0 Then
                ' Each term goes on its own indented line, joined with AND.
                selectStatement = "        " & String.Join(NewLine & "        AND ", conds.ToArray())

                ' Keeps WHERE on its own line whatever the join text ended with.
                If Not finalSql.EndsWith(NewLine) Then
                    finalSql &= NewLine
                End If
                finalSql &= ("WHERE" & NewLine & selectStatement)
            End If

            ' Grouping and ordering are appended whether or not a WHERE was added.
            finalSql &= (NewLine & _
                "GROUP BY contacts.contactId" & NewLine & _
                "ORDER BY contacts.lastName")

        Catch ex As Exception
            ' Any failure empties the result; only ArgumentException, raised for unknown or
            ' incomplete fields, is passed on to the caller.
            finalSql = ""
            If TypeOf ex Is ArgumentException Then
                Throw
            End If

        End Try

        Return finalSql
    End Function

    ''' <summary>
    ''' Builds a computer query with implicit joins: the tables go in a comma-separated FROM list
    ''' and their link conditions go into WHERE. Columns and tables come from the rows of
    ''' TableModel1. When none of pfCheckIfOr(3), pfCheckIfOr(7) or pfCheckIfOr(11) is true, the
    ''' WHERE holds only the link conditions. Otherwise it also carries the per-row conditions read
    ''' from table.TableModel. Any exception is logged and yields an empty string.
    ''' </summary>
    Public Function BuildComputersSql() As String
        Dim tmpSQL As String

        Try
            Dim FinalSQL As String = String.Empty
            Dim tableConnects As String
            Dim srcTable As String
            ' Computers and Clients are always present. Further tables are appended at most once
            ' each, and presence is checked with a plain substring search on this list.
            Dim expandTables As String = "Computers, Clients"
            ' Collects "x = y and " lines, one per link. The simple branch trims the final " and
            ' ", while the other branch appends its grouped conditions right after it.
            Dim conditional As String = String.Format("Computers.ClientID = Clients.ClientID{0} and ", Environment.NewLine)


            ' Each call starts again from the five base columns.
            g_Fields = "Computers.ComputerID, Clients.Name as `Client Name`, Computers.Name as `Computer Name`, Computers.Domain, Computers.UserName as `Username`"
            'build the columns selection in format table or related_table
            For Each searchRow As Row In TableModel1.Rows

                Dim fieldTest As String = searchRow.Cells.Item(0).Text
                If fieldTest.StartsWith("Related") Then
                    ' splitTableFromRelated must give two parts: the column in the first and the
                    ' table in the second, with any trailing ")" removed. Any other count skips
                    ' the row.
                    Dim tables As String() = splitTableFromRelated(searchRow.Cells.Item(1).Text)
                    If tables.Length = 2 Then
                        srcTable = tables(1).TrimEnd(")"c)
                        'add tables not already included
                        If Not searchRow.Cells.Item(2).Text.ToUpper.StartsWith("EXCLUDE") Then
                            If expandTables.IndexOf(Trim(srcTable)) = -1 Then
                                expandTables = String.Format("{0}, {1} ", expandTables, srcTable)
                                ' Chooses how the new table links to the rest. Location- and
                                ' client-level tables link by their own id, and everything else
                                ' links by ComputerID.
                                Select Case srcTable.ToLowerInvariant
                                    Case "locations"
                                        conditional = String.Format("{0}{1}.LocationID = Computers.LocationID{2} and ", conditional, srcTable, Environment.NewLine)
                                    Case "clients"
                                        conditional = String.Format("{0}{1}.ClientID = Computers.ClientID{2} and ", conditional, srcTable, Environment.NewLine)
                                    Case "eventlogs"
                                        conditional = String.Format("{0}{1}.ComputerID = Computers.ComputerID{2} and ", conditional, srcTable, Environment.NewLine)
                                        ' Event logs are also cut to entries generated after
                                        ' midnight at the start of the previous day, since
                                        ' CURRENT_DATE has no time part.
                                        conditional = String.Format("{0}{1}.Timegen > DATE_SUB(CURRENT_DATE(), INTERVAL 1 DAY){2} and ", conditional, srcTable, Environment.NewLine)
                                    Case "v_extradataclients"
                                        conditional = String.Format("{0}{1}.ClientID = Computers.ClientID{2} and ", conditional, srcTable, Environment.NewLine)
                                    Case "v_extradatalocations"
                                        conditional = String.Format("{0}{1}.LocationID = Computers.LocationID{2} and ", conditional, srcTable, Environment.NewLine)
                                    Case "v_smartattributes"
                                        ' Drive tables link to one another on DriveID, so rows
                                        ' describe the same drive. Only the first drive table
                                        ' found by this ElseIf chain is linked, and the ComputerID
                                        ' link is always added.
                                        If expandTables.ToLowerInvariant().Contains("drives") Then
                                            conditional = String.Format("{0}Drives.DriveID = {1}.DriveID{2} and ", conditional, srcTable, Environment.NewLine)
                                        ElseIf expandTables.ToLowerInvariant().Contains("v_defragmentation") Then
                                            conditional = String.Format("{0}v_defragmentation.DriveID = {1}.DriveID{2} and ", conditional, srcTable, Environment.NewLine)
                                        End If
                                        conditional = String.Format("{0}{1}.ComputerID = Computers.ComputerID{2} and ", conditional, srcTable, Environment.NewLine)
                                    Case "v_defragmentation"
                                        ' Same drive pairing as for v_smartattributes, checking
                                        ' drives before v_smartattributes.
                                        If expandTables.ToLowerInvariant().Contains("drives") Then
                                            conditional = String.Format("{0}Drives.DriveID = {1}.DriveID{2} and ", conditional, srcTable, Environment.NewLine)
                                        ElseIf expandTables.ToLowerInvariant().Contains("v_smartattributes") Then
                                            conditional = String.Format("{0}v_SmartAttributes.DriveID = {1}.DriveID{2} and ", conditional, srcTable, Environment.NewLine)
                                        End If
                                        conditional = String.Format("{0}{1}.ComputerID = Computers.ComputerID{2} and ", conditional, srcTable, Environment.NewLine)
                                    Case "drives"
                                        ' Same pairing again, checking v_defragmentation before
                                        ' v_smartattributes.
                                        If expandTables.ToLowerInvariant().Contains("v_defragmentation") Then
                                            conditional = String.Format("{0}v_defragmentation.DriveID = {1}.DriveID{2} and ", conditional, srcTable, Environment.NewLine)
                                        ElseIf expandTables.ToLowerInvariant().Contains("v_smartattributes") Then
                                            conditional = String.Format("{0}v_SmartAttributes.DriveID = {1}.DriveID{2} and ", conditional, srcTable, Environment.NewLine)
                                        End If
                                        conditional = String.Format("{0}{1}.ComputerID = Computers.ComputerID{2} and ", conditional, srcTable, Environment.NewLine)
                                    Case Else
                                        ' Any table without a special case is linked on
                                        ' ComputerID.
                                        conditional = String.Format("{0}{1}.ComputerID = Computers.ComputerID{2} and ", conditional, srcTable, Environment.NewLine)
                                End Select
                            End If
                            tableConnects = tables(0).Trim()
                            ' Related columns are quoted and aliased as table_column. Example:
                            ' table Drives and column Size add ", Drives.`Size` as `Drives_Size`".
                            If g_Fields.IndexOf(String.Format("{0}.{1}", srcTable, tableConnects)) = -1 Then
                                g_Fields = String.Format("{0}, {1}.`{2}` as `{1}_{2}`", g_Fields, srcTable, tableConnects)
                            End If
                        End If
                    End If
                Else
                    ' Client, Select and Domain rows add no column, because the base list already
                    ' carries client name and domain and "Select" is an empty row.
                    If Not searchRow.Cells.Item(0).Text = "Client" And
                        Not searchRow.Cells.Item(0).Text = "Select" And
                        Not searchRow.Cells.Item(0).Text = "Domain" Then
                        ' A name that already appears after the first character of g_Fields is not
                        ' added again.
                        If g_Fields.IndexOf(searchRow.Cells.Item(0).Text) > 0 Then
                            'do nothing!
                        Else
                            ' Other plain fields become Computers columns under the name
                            ' pfTranslate returns.
                            g_Fields &= ", Computers." & pfTranslate(searchRow.Cells.Item(0).Text)
                        End If
                    End If
                End If
            Next

            FinalSQL = String.Format("Select DISTINCT {0}{1}From ", g_Fields, Environment.NewLine)

            ' Cells 3, 7 and 11 are the value cells of the three condition groups read in the loop
            ' below (cell + 1 for baseSeq 0 to 2).
            If Not pfCheckIfOr(3) AndAlso Not pfCheckIfOr(7) AndAlso Not pfCheckIfOr(11) Then 'build the simplier sql command if no 'or' request is included
                FinalSQL = String.Format("{0}{1}{2}Where {3}", FinalSQL, expandTables, Environment.NewLine, conditional)
                'remove the last and conditional
                If FinalSQL.EndsWith(" and ", System.StringComparison.InvariantCultureIgnoreCase) Then
                    ' Cuts from the last " and " to the end, so the WHERE ends on a complete link
                    ' condition.
                    FinalSQL = FinalSQL.Remove(FinalSQL.LastIndexOf(" and "))
                End If
                tmpSQL = FinalSQL
            Else
                Dim seqConditions As String = String.Empty
                ' Three slots, one per condition-group position (baseSeq 0 to 2), used only in AND
                ' mode.
                Dim searchCriteria(2) As String
                ' The combining mode depends only on whether cell 3 of the first row of table is
                ' blank.
                Dim bAnd As Boolean = String.IsNullOrWhiteSpace(table.TableModel.Rows(0).Cells.Item(3).Text)
                Dim orConditions As New List(Of String)
                Dim fldName As String
                Dim optString As String
                Dim orSeq As String

                Dim srchSeq As String
                Dim systemField As String
                Dim varCompareField As String
                Dim baseSeq As Integer
                Dim cell As Integer
                For Each searchRow As Row In table.TableModel.Rows
                    Try
                        fldName = searchRow.Cells.Item(0).Text.Trim
                        ' Blank rows and the "FIELD"/"SELECT" placeholder rows are skipped.
                        If Not fldName = String.Empty AndAlso Not UCase(fldName) = "FIELD" AndAlso Not UCase(fldName) = "SELECT" Then
                            orSeq = String.Empty
                            optString = searchRow.Cells.Item(1).Text
                            srchSeq = String.Empty
                            baseSeq = 0
                            Do
                                ' Each row holds up to three groups of four cells starting at cell
                                ' 2. The group's cell holds the operator and the next cell the
                                ' value. Example: baseSeq 1 reads cells 6 and 7.
                                cell = baseSeq * 4 + 2
                                If Not searchRow.Cells.Item(cell + 1).Text = "" Then
                                    systemField = searchRow.Cells.Item(cell).Text
                                    varCompareField = searchRow.Cells.Item(cell + 1).Text
                                    ' The arguments map as field = column 0, op = group cell,
                                    ' related = column 1 and variable = value cell.
                                    srchSeq = BuildSQLWherePart(fldName, systemField, optString, varCompareField)
                                    If bAnd Then
                                        ' In AND mode the conditions at the same group position
                                        ' are ANDed across rows, and the positions are later ORed.
                                        ' Example: two rows each with groups 0 and 1 give (r1g0
                                        ' AND r2g0) OR (r1g1 AND r2g1).
                                        searchCriteria(baseSeq) = String.Format("{0}{1}{2}", searchCriteria(baseSeq), If(Not String.IsNullOrEmpty(searchCriteria(baseSeq)), " AND ", String.Empty), srchSeq)
                                    Else
                                        ' In the other mode a row's groups are ORed together, and
                                        ' the rows are ANDed at the end.
                                        orSeq = String.Format("{0}{1}{2}", orSeq, If(Not String.IsNullOrEmpty(orSeq) And baseSeq > 0, " OR ", String.Empty), srchSeq)
                                    End If
                                End If
                                baseSeq += 1
                            Loop While baseSeq <= 2
                            If Not bAnd AndAlso Not String.IsNullOrEmpty(orSeq) Then
                                orConditions.Add(String.Format("({0})", orSeq))
                            End If
                        End If
                    Catch ex As Exception
                        ' A row that fails is logged and skipped, so the remaining rows still
                        ' contribute.
                        modUtil.LogEvent(String.Format("Build SQL Parse Field Error: {0}", ex.Message))
                    End Try
                Next


                If bAnd Then
                    'remove empty sequencial criteria items
                    searchCriteria = searchCriteria.Where(Function(a) Not String.IsNullOrEmpty(a)).ToArray()
                    seqConditions = String.Join(" OR ", Array.ConvertAll(searchCriteria.ToArray(), Function(s) String.Format("({0})", s)))
                Else 'join all partial seq conditions
                    seqConditions = String.Join(" AND ", orConditions.ToArray())
                    orConditions.Clear()
                End If
                ' The grouped conditions follow the trailing " and " of the link conditions,
                ' wrapped in one pair of parentheses.
                FinalSQL = String.Format("{0}{1}{2}Where {3}({4})", FinalSQL, expandTables, Environment.NewLine, conditional, seqConditions)
                tmpSQL = FinalSQL

            End If
        Catch ex As Exception
            ' Logs and returns an empty string, so callers must treat "" as failure.
            LogException(ex, "Error in BuildComputersSql: ")
            tmpSQL = String.Empty
        End Try
        Return tmpSQL
    End Function

    ''' <summary>
    ''' Builds a network-device query. Each device is always left-joined to its location and to that
    ''' location's probe computer. Related fields pull in further tables, each joined once through
    ''' searchTableRelations. Each field's values become an OR-group, and all groups and limiting
    ''' clauses are ANDed. ArgumentException reaches the caller, and any other failure returns "".
    ''' </summary>
    Private Function BuildNetDevicesSql(data As List(Of SearchField), ByVal limitingJoinClauses As IDictionary(Of String, String), ByVal limitingWhereClauses As List(Of String)) As String
        Dim fields As New List(Of String)()
        Dim conds As New HashSet(Of String)
        ' Parallel to usedTables: the ON condition at index i belongs to the table at index i, so
        ' both lists are always extended together.
        Dim joinClauses As New List(Of String) From {"locations.locationid = networkdevices.locationid", "computers.computerid = locations.probeid"}
        Dim field As String = ""
        Dim sCond As String = ""
        Dim relatedField As String = ""
        Dim ops As New List(Of String)
        Dim selectFields As String = ""
        Dim selectStatement As String = ""
        Dim fieldsDiscarded As New List(Of String)
        ' Order matters because a later ON may refer to an earlier table; computers' ON uses
        ' locations, which is joined first.
        Dim usedTables As New List(Of String) From {"locations", "computers"}
        Dim fieldTestTable As String = ""

        Dim deviceNameLabel As String = "Device Name"
        Dim probeComputerNameLabel As String = "Probe Computer Name"
        Dim locationLabel As String = "Location"

        Dim finalSql As String = ""

        Try

            'For each field that we're interested in, convert
            '  to an AS ... statement, so the field gets
            '  returned as 'Field 1' instead of 'firstname'
            For Each item As SearchField In data

                If netDeviceFieldItems.TryGetValue(item.FieldName, field) Then
                    ' Related entries take their column and table from netDeviceRelatedFieldItems
                    ' through RelatedFieldName, and an empty RelatedFieldName aborts with
                    ' ArgumentException.
                    If item.FieldName.ToLower().Contains("related") Then
                        If item.RelatedFieldName <> "" Then
                            If netDeviceRelatedFieldItems.TryGetValue(item.RelatedFieldName, relatedField) Then

                                'find table to join in
                                fieldTestTable = relatedField.Split("."c)(0).ToLower()
                                If Not usedTables.Contains(fieldTestTable) Then
                                    usedTables.Add(fieldTestTable)
                                    joinClauses.Add(searchTableRelations(fieldTestTable))
                                End If
                                ' The alias is the related field's name, not the generic field
                                ' name.
                                fields.Add(String.Format("{0} as `{1}`", relatedField, item.RelatedFieldName))
                            Else
                                Throw New ArgumentException("Can't find an appropriate column for field: " & item.RelatedFieldName & " and related field: " & item.RelatedFieldName)
                            End If
                        Else
                            Throw New ArgumentException("Missing related field name. Is one selected?", "RelatedFieldName")
                        End If
                    Else
                        ' Plain fields keep the mapping as written, with no lowercasing as in the
                        ' contact builder.
                        fields.Add(String.Format("{0} as `{1}`", netDeviceFieldItems(item.FieldName), item.FieldName))
                    End If
                Else
                    If item.FieldName.ToLower() = "select" Then
                        Exit For
                    End If

                    Throw New ArgumentException("Field Name Invalid: " & item.FieldName)
                End If

                'Build our conditions and values array
                ops.Clear()

                For counter As Integer = 0 To item.Values.Count - 1
                    ' searchType 20 makes BuildSQLWherePart use netDeviceFieldItems and
                    ' networkdevices/deviceId.
                    Dim condition As String = BuildSQLWherePart(item.FieldName, item.Ops(counter), item.RelatedFieldName, item.Values(counter), 20)
                    If condition <> "" Then
                        ops.Add("(" & condition & ")")
                    End If
                Next

                sCond = String.Join(" OR ", ops.ToArray())
                If sCond <> "" Then
                    'Add the base where statement as our first condition
                    conds.Add("(" & sCond & ")")
                End If
            Next

            selectFields = String.Join(", " & NewLine & "        ", fields.ToArray())

            Dim comma As String = ""
            If selectFields <> "" Then
                comma = ","
            End If

            'get the field names to discard the fields to be added to the table since they are already there
            For Each field2 As String In fields
                If field2.ToLower.Contains("as") Then
                    field2 = field2.Substring(0, field2.ToLower().IndexOf(" as "))
                End If
                If field2.Contains(".") Then
                    field2 = field2.Substring(0, field2.IndexOf(".")).Trim()
                End If
                fieldsDiscarded.Add(field2)
            Next

            'Start Create the JOIN clauses
            Dim sFromDelta As New StringBuilder()
            For counter As Integer = 0 To usedTables.Count - 1
                ' Each used table becomes a LEFT JOIN with its paired ON line, in the order the
                ' tables were added.
                Dim clause As String = String.Format("        LEFT JOIN {0}{1}", usedTables(counter), NewLine)
                sFromDelta.Append(clause)
                clause = String.Format("               ON {0}{1}", joinClauses(counter), NewLine)
                sFromDelta.Append(clause)
            Next
            'End Create the JOIN caluses

            Dim limitingJoinClauseCounter As Integer = 1

            ' Unlike the contact builder, this expects a dictionary (it may be empty). Nothing
            ' ends in the catch and an empty result.
            For Each key As String In limitingJoinClauses.Keys
                Dim toConstrainTable As String = key.Split("."c)(0)
                Dim toConstrainColumn As String = key.Split("."c)(1)

                ' The device table itself, compared case-sensitively, or any joined table may be
                ' constrained; other keys are skipped.
                If toConstrainTable = "networkdevices" OrElse usedTables.Contains(toConstrainTable.ToLower()) Then
                    Dim modifiedJoinClause As String = limitingJoinClauses(key)
                    ' The inner joins to the limiting subqueries come after all LEFT JOINs, inside
                    ' the {joinClauses} placeholder.
                    sFromDelta.AppendFormat("JOIN ({0}) as limTemp{1}" & NewLine & _
                                                           "  ON {2} = limTemp{1}.{3}" & NewLine, _
                                                          modifiedJoinClause, _
                                                          limitingJoinClauseCounter, _
                                                          key, _
                                                          toConstrainColumn)

                    limitingJoinClauseCounter = limitingJoinClauseCounter + 1
                End If
            Next

            ' Unlike the contact query there is no GROUP BY or ORDER BY; DISTINCT alone removes
            ' duplicate rows.
            finalSql = ("SELECT DISTINCT " & NewLine & _
                        "        networkdevices.deviceid, " & NewLine & _
                        "        networkdevices.name AS '{deviceName}', " & NewLine & _
                        "        computers.name      AS '{probeComputerName}', " & NewLine & _
                        "        locations.name      AS '{location}'{selectComma} " & NewLine & _
                        "        {additionalSelectClause}" & NewLine & _
                        "FROM    networkdevices" & NewLine & _
                        "{joinClauses}")


            'build the main columns for the table
            Dim dictWithSql = New Dictionary(Of String, Object)()
            ' Keys must match the {…} placeholders in the template above.
            dictWithSql.Add("deviceName", deviceNameLabel)
            dictWithSql.Add("probeComputerName", probeComputerNameLabel)
            dictWithSql.Add("location", locationLabel)
            dictWithSql.Add("additionalSelectClause", selectFields)
            dictWithSql.Add("selectComma", comma)
            dictWithSql.Add("joinClauses", sFromDelta.ToString())

            Dim formattedSql As String = StringUtilities.DictFormat(finalSql, dictWithSql)

            finalSql = formattedSql

            'Add any additional where clauses not handled by the built in rows (Eg -- restricting to a set of clients for team user)
            If limitingWhereClauses IsNot Nothing Then
                For Each clause As String In limitingWhereClauses
                    conds.Add(clause)
                Next
            End If

            ' The join text ends with a line break, so WHERE starts on its own line.
            If conds.Count > 0 Then
                selectStatement = "        " & String.Join(NewLine & "        AND ", conds.ToArray())
                finalSql &= ("WHERE" & NewLine & selectStatement)
            End If

        Catch ex As Exception
            ' Same error policy as the contact builder: only ArgumentException propagates.
            finalSql = ""
            If TypeOf ex Is ArgumentException Then
                Throw
            End If

        End Try
        Return finalSql
    End Function
    ''' <summary>
    ''' Returns one condition for a field, an operator and a value, or "" when the value is empty or
    ''' anything fails. searchType 4 handles computer-grid rows, with related fields given as column
    ''' and table text; 20 and 21 resolve through the dictionaries for network devices and contacts.
    ''' EXCLUDE operators become a correlated NOT IN subquery instead of a comparison.
    ''' </summary>
    Public Function BuildSQLWherePart(ByVal field As String, ByVal op As String, ByVal related As String, ByVal variable As String, Optional ByVal searchType As Integer = 4) As String
        Dim str As String = ""
        Dim valuesSplit As String()
        Try
            ' An empty value yields "", which every builder treats as no condition.
            If Not variable = "" Then
                If searchType = 4 Then
                    Try
                        If Not variable = "" Then
                            If field.StartsWith("Related") Then
                                valuesSplit = splitTableFromRelated(related)
                                If valuesSplit.Length = 2 Then
                                    field = Trim(valuesSplit(0))
                                    related = valuesSplit(1)
                                    related = related.TrimEnd(")"c)
                                    related = Trim(related)
                                    If Not op.ToUpper.StartsWith("EXCLUDE") Then
                                        Return pfGetOp(op, variable, related & ".`" & field & "`")
                                    Else
                                        ' The value is escaped with MySqlHelper.EscapeString and
                                        ' used as a LIKE pattern, so % and _ in it still act as
                                        ' wildcards. Example: "%backup%" drops every computer with
                                        ' any matching row in that table.
                                        Return " computers.ComputerID NOT IN (SELECT ComputerID FROM " & related & " WHERE ComputerID = Computers.ComputerID AND " & related & ".`" & field & "` LIKE '" & MySqlHelper.EscapeString(variable) & "') "
                                    End If
                                Else
                                    Return ""
                                End If
                            ElseIf field = "Client" Then
                                ' Client resolves to the Clients table, and every other plain
                                ' field to Computers.
                                field = pfTranslate(field)
                                Return pfGetOp(op, variable, "Clients." & field)
                            Else
                                field = pfTranslate(field)
                                Return pfGetOp(op, variable, "Computers." & field)
                            End If
                        End If
                    Catch ex As Exception
                        ' Failures inside the grid branch are logged and give "".
                        modUtil.LogEvent("Build Sql Where Part Error: " & ex.Message)
                        Return ""
                    End Try
                Else
                    Dim whereClause As String = ""
                    Dim relatedTableAndColumn As String = ""

                    Dim mainTable As String = ""
                    Dim mainIdCol As String = ""
                    ' Chooses the main table and id column for the EXCLUDE subquery; any other
                    ' searchType leaves both empty.
                    Select Case searchType
                        Case 20
                            mainTable = "networkdevices"
                            mainIdCol = "deviceId"
                        Case 21
                            mainTable = "contacts"
                            mainIdCol = "contactId"
                        Case Else
                            'Do Nothing

                    End Select

                    If field.StartsWith("Related") AndAlso Not related = "" Then
                        ' Both the 20 and 21 types use the network-device related map. A missing
                        ' key throws, is logged by the outer catch and yields "".
                        relatedTableAndColumn = netDeviceRelatedFieldItems(related)
                        If Not op.ToUpper.StartsWith("EXCLUDE") Then
                            whereClause = pfGetOp(op, variable, relatedTableAndColumn)
                        Else
                            Dim dictWithSql = New Dictionary(Of String, Object)()
                            dictWithSql.Add("relatedTable", relatedTableAndColumn.Split("."c)(0))
                            dictWithSql.Add("relatedTableAndColumn", relatedTableAndColumn)
                            dictWithSql.Add("var", MySqlHelper.EscapeString(variable))
                            dictWithSql.Add("mainTable", mainTable)
                            dictWithSql.Add("IDcol", mainIdCol)
                            ' Example: searchType 20, a related mapping "alerts.message" and value
                            ' "disk" give " networkdevices.deviceId NOT IN (SELECT deviceId FROM
                            ' alerts WHERE deviceId = networkdevices.deviceId AND alerts.message
                            ' LIKE 'disk') ".
                            whereClause = StringUtilities.DictFormat(" {mainTable}.{IDcol} NOT IN (SELECT {IDcol} FROM {relatedTable} WHERE {IDcol} = {mainTable}.{IDcol} AND {relatedTableAndColumn} LIKE '{var}') ", dictWithSql)
                        End If
                    ElseIf Not field = "" Then
                        Dim fullFieldName As String

                        ' Only type 20 uses the network-device map; every other type falls to
                        ' contactFieldItems.
                        If searchType = 20 Then
                            fullFieldName = netDeviceFieldItems(field)
                        Else
                            fullFieldName = contactFieldItems(field)
                        End If

                        whereClause = pfGetOp(op, variable, fullFieldName)
                    End If

                    Return whereClause
                End If
            End If
        Catch ex As Exception
            LogException(ex, "Error in BuildSQLWherePart: ")
        End Try
        ' Reached only for an empty value or after a logged exception, so the result is "".
        Return str
    End Function
#End Region

End Class
