''' <summary>
''' Builds MySQL-style SQL text (backtick-quoted names, INSERT ... SET, REPLACE INTO, ON DUPLICATE
''' KEY UPDATE) from values queued on an instance. The caller gives a table name in the constructor,
''' queues column values with AddQuickSetData and conditions with AddQuickWhereData, and then calls
''' one of the BuildQuick methods. These walk the queues in insertion order and render each entry
''' through AssignmentInformation.ConvertToSqlAssignment. ResetQuickInformation empties the queues
''' so the same table can be used for another statement. AddColumnMap and AddPrimaryKeyMap record
''' property-to-column maps, and ConvertPropertyColumnMapToSql renders one mapped property read from
''' an object by reflection, using a per-type lookup cache shared by all instances.
''' </summary>
Friend Class SqlHelper
    Inherits EvvaLinCommon.SqlHelper
    ''' <summary>
    ''' Selects how a value is rendered. The three numeric kinds come out unquoted, and every other
    ''' kind is placed inside single quotes.
    ''' </summary>
    Public Enum ColumnTypes As Integer
        SqlInteger = 0
        SqlTinyInt = 1
        SqlText = 2
        SqlChar = 3
        SqlDouble = 4
        SqlDateTime = 5
        SqlBoolAsInt = 6
        SqlBoolAsString = 7
    End Enum

    ''' <summary>
    ''' Indexes the public properties of a type by name. Dictionary.Add throws if two of the
    ''' returned properties share a name.
    ''' </summary>
    Private Class PropertyInformation
        Public PropertyInfoArray As System.Reflection.PropertyInfo()
        Public PropertyLookup As New Dictionary(Of String, System.Reflection.PropertyInfo)
        Public Sub New(ByVal argPropertyInformation As System.Reflection.PropertyInfo())
            PropertyInfoArray = argPropertyInformation
            For Each testProp As System.Reflection.PropertyInfo In argPropertyInformation
                PropertyLookup.Add(testProp.Name, testProp)
            Next
        End Sub
    End Class


    Private Class PropertyColumnMap
        Public Property PropertyName As String
        Public Property ColumnName As String
        Public Property ColumnType As ColumnTypes
        Public Property ColumnLength As Integer
    End Class

    ''' <summary>
    ''' One queued column/value pair. The same type serves as a SET entry and as a WHERE condition,
    ''' so both render as name=value.
    ''' </summary>
    Private Class AssignmentInformation
        Public Property ColumnName As String
        Public Property ValueObject() As Object
        Public Property ColumnType As ColumnTypes

        Public Function ConvertToSqlAssignment() As String
            Dim result As String

            ' This can only be reached from a SET list when argIncludeNulls is True, because every
            ' WHERE loop skips null values before calling here.
            If ValueObject Is Nothing Then
                Return String.Format("{0}=NULL", ColumnName)
            End If

            Select Case ColumnType
                Case ColumnTypes.SqlInteger, ColumnTypes.SqlTinyInt, ColumnTypes.SqlDouble
                    ' For example, 2.5 tagged SqlDouble renders as `price`=2.5 whatever the
                    ' current culture.
                    result = String.Format("`{0}`={1}", ColumnName, SqlHelper.FormatNumberForSql(ValueObject, ColumnType))
                Case ColumnTypes.SqlText, ColumnTypes.SqlChar
                    result = String.Format("`{0}`='{1}'", ColumnName, StringUtilities.CheckString(ValueObject.ToString, ""))
                Case ColumnTypes.SqlDateTime
                    ' CDate throws if the value cannot be converted to a date. Otherwise the value
                    ' is written as yyyy-MM-dd HH:mm:ss on a 24-hour clock.
                    result = String.Format("`{0}`='{1}'", ColumnName, SqlHelper.FormatDateForInsert(CDate(ValueObject)))
                Case ColumnTypes.SqlBoolAsInt
                    ' The number still goes inside quotes, so True gives `col`='1'.
                    ' Convert.ToBoolean also accepts the strings "True"/"False" and numbers, where
                    ' any nonzero value counts as True.
                    result = String.Format("`{0}`='{1}'", ColumnName, If(Convert.ToBoolean(ValueObject), 1, 0))
                Case ColumnTypes.SqlBoolAsString
                    result = String.Format("`{0}`='{1}'", ColumnName, If(Convert.ToBoolean(ValueObject), "True", "False"))
                Case Else
                    result = String.Format("`{0}`='{1}'", ColumnName, StringUtilities.CheckString(ValueObject.ToString, ""))
            End Select

            Return result
        End Function
    End Class

    ''' <summary>
    ''' Shared by every instance, and Purge on any instance empties it for all of them.
    ''' </summary>
    Private Shared _propertyDictionary As New Dictionary(Of Type, PropertyInformation)

    ''' <summary>
    ''' Filled only by AddColumnMap and AddPrimaryKeyMap, and cleared only by Purge, not by
    ''' ResetQuickInformation.
    ''' </summary>
    Private _columnList As List(Of PropertyColumnMap) = New List(Of PropertyColumnMap)
    Private _primaryKeyList As List(Of PropertyColumnMap) = New List(Of PropertyColumnMap)
    Private _tableName As String = ""

    ''' <summary>
    ''' Supplies the SET list for the insert, replace, update and upsert builders, and the column
    ''' list for BuildQuickSelectStatmenet.
    ''' </summary>
    Private _quickSetData As New List(Of AssignmentInformation)
    ''' <summary>
    ''' Conditions are joined with AND, and entries whose value is Nothing are dropped when
    ''' rendered.
    ''' </summary>
    Private _quickWhereData As New List(Of AssignmentInformation)

    Public Sub New()
    End Sub

    Public Sub New(ByVal argTableName As String)
        _tableName = argTableName
    End Sub

    ''' <summary>
    ''' Integer kinds go through Decimal, so the text has no exponent or group separators, and
    ''' fractional values pass through unrounded (3.7 tagged SqlInteger gives 3.7). Doubles use the
    ''' "R" format so the text reads back as the same double. The invariant culture keeps the
    ''' decimal point as ".". Non-numeric text throws FormatException.
    ''' </summary>
    Private Shared Function FormatNumberForSql(ByVal argValue As Object, ByVal argColumnType As ColumnTypes) As String
        If argValue Is Nothing Then
            Return String.Empty
        End If
        If argColumnType = ColumnTypes.SqlDouble Then
            Return Convert.ToDouble(argValue, System.Globalization.CultureInfo.InvariantCulture).ToString("R", System.Globalization.CultureInfo.InvariantCulture)
        End If
        Return Convert.ToDecimal(argValue, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Reflects a type's properties on the first request and returns the cached result after that.
    ''' </summary>
    Private Shared Function GetPropertyInformation(ByVal argType As Type) As PropertyInformation
        If Not _propertyDictionary.ContainsKey(argType) Then
            Dim newInfo As New PropertyInformation(argType.GetProperties)
            _propertyDictionary.Add(argType, newInfo)
        End If
        Return _propertyDictionary(argType)
    End Function

    ''' <summary>
    ''' Looks up the mapped property by name and throws ManagedException when the type lacks it. It
    ''' then reads the current value from argTarget and renders it. Dates and booleans fall to the
    ''' quoted-text branch through Convert.ToString, which turns Nothing into an empty string.
    ''' </summary>
    Private Function ConvertPropertyColumnMapToSql(ByVal argTarget As Object, ByVal argMap As PropertyColumnMap) As String
        Dim targetInformation As PropertyInformation = GetPropertyInformation(argTarget.GetType)
        Dim targetProperty As System.Reflection.PropertyInfo
        Dim result As String = ""

        If Not targetInformation.PropertyLookup.ContainsKey(argMap.PropertyName) Then
            Throw New ManagedException(String.Format("Unable to find column name {0} for type {1}", argMap.PropertyName, argTarget.GetType.ToString))
        Else
            targetProperty = targetInformation.PropertyLookup(argMap.PropertyName)
        End If

        Select Case argMap.ColumnType
            Case ColumnTypes.SqlInteger, ColumnTypes.SqlTinyInt, ColumnTypes.SqlDouble
                result = String.Format("`{0}`={1}", argMap.ColumnName, FormatNumberForSql(targetProperty.GetValue(argTarget, Nothing), argMap.ColumnType))
            Case ColumnTypes.SqlText, ColumnTypes.SqlChar
                result = String.Format("`{0}`='{1}'", argMap.ColumnName, StringUtilities.CheckString(Convert.ToString(targetProperty.GetValue(argTarget, Nothing)), ""))
            Case Else
                result = String.Format("`{0}`='{1}'", argMap.ColumnName, StringUtilities.CheckString(Convert.ToString(targetProperty.GetValue(argTarget, Nothing)), ""))
        End Select

        Return result
    End Function

    ''' <summary>
    ''' Maps are appended in call order, and adding the same property twice gives two entries.
    ''' </summary>
    Public Sub AddColumnMap(ByVal argPropertyName As String, ByVal argColumnName As String, Optional ByVal argColumnType As ColumnTypes = ColumnTypes.SqlText, Optional ByVal argLength As Integer = 0)
        Dim newMap As PropertyColumnMap = New PropertyColumnMap
        newMap.PropertyName = argPropertyName
        newMap.ColumnName = argColumnName
        newMap.ColumnType = argColumnType
        newMap.ColumnLength = argLength
        _columnList.Add(newMap)
    End Sub

    Public Sub AddPrimaryKeyMap(ByVal argPropertyName As String, ByVal argColumnName As String, Optional ByVal argColumnType As ColumnTypes = ColumnTypes.SqlText, Optional ByVal argLength As Integer = 0)
        Dim newMap As PropertyColumnMap = New PropertyColumnMap
        newMap.PropertyName = argPropertyName
        newMap.ColumnName = argColumnName
        newMap.ColumnType = argColumnType
        newMap.ColumnLength = argLength
        _primaryKeyList.Add(newMap)
    End Sub

    ''' <summary>
    ''' Throws ManagedException when no table name was given. Otherwise it returns the UPDATE
    ''' `table` SET prefix.
    ''' </summary>
    Public Function GenerateUpdateSqlStatement(ByVal argTarget As Object) As String
        Dim result As New System.Text.StringBuilder
        If String.IsNullOrEmpty(_tableName) Then
            Throw New ManagedException("GenerateUpdateSqlStatement requires a TableName")
        End If

        If String.IsNullOrEmpty(_tableName) Then
            Throw New ManagedException("GenerateUpdateSqlStatement requires a valid argument")
        End If

        If String.IsNullOrEmpty(_tableName) Then
            Throw New ManagedException("GenerateUpdateSqlStatement requires at least one column to update")
        End If

        result.Append(String.Format("UPDATE `{0}` SET ", _tableName))

        Return result.ToString
    End Function

    ''' <summary>
    ''' Entries keep call order, which becomes the order of the SET list. The default type quotes
    ''' the value as text, so a number needs a numeric type to come out unquoted.
    ''' </summary>
    Public Sub AddQuickSetData(ByVal argColumnName As String, ByVal argValue As Object, Optional ByVal argColumnType As ColumnTypes = ColumnTypes.SqlText)
        Dim newAssignment As New AssignmentInformation
        newAssignment.ColumnName = argColumnName
        newAssignment.ColumnType = argColumnType
        newAssignment.ValueObject = argValue
        _quickSetData.Add(newAssignment)
    End Sub

    ''' <summary>
    ''' Passing Nothing adds an entry that every builder skips when it renders the conditions.
    ''' </summary>
    Public Sub AddQuickWhereData(ByVal argColumnName As String, ByVal argValue As Object, Optional ByVal argColumnType As ColumnTypes = ColumnTypes.SqlText)
        Dim newAssignment As New AssignmentInformation
        newAssignment.ColumnName = argColumnName
        newAssignment.ColumnType = argColumnType
        newAssignment.ValueObject = argValue
        _quickWhereData.Add(newAssignment)
    End Sub

    ''' <summary>
    ''' argIncludeNulls decides whether null values are written as col=NULL or left out. firstLoop
    ''' tracks whether a comma is needed, because skipped entries mean the loop position cannot be
    ''' used. If every value is null and argIncludeNulls is False, the text ends right after SET.
    ''' </summary>
    Public Function BuildQuickInsertSqlStatment(Optional argIncludeNulls As Boolean = False) As String
        Dim result As New System.Text.StringBuilder
        Dim firstLoop As Boolean = True

        If String.IsNullOrEmpty(_tableName) Then
            Throw New ManagedException("BuildQuickInsertSqlStatment requires a TableName")
        End If

        If _quickSetData.Count = 0 Then
            Throw New ManagedException("BuildQuickInsertSqlStatment requires at least one column to update")
        End If

        ' INSERT ... SET names each column next to its value, so there is no separate VALUES list
        ' whose order must match.
        result.Append(String.Format("INSERT INTO `{0}` SET ", _tableName))
        For Each testData In _quickSetData
            If argIncludeNulls OrElse testData.ValueObject IsNot Nothing Then
                If firstLoop = True Then
                    'No comma needed
                Else
                    result.Append(", ")
                End If
                result.Append(testData.ConvertToSqlAssignment)
                firstLoop = False
            End If
        Next

        Return result.ToString
    End Function

    ''' <summary>
    ''' Same walk as BuildQuickInsertSqlStatment, but REPLACE INTO replaces an existing row whose
    ''' unique key matches.
    ''' </summary>
    Public Function BuildQuickReplaceSqlStatment(Optional argIncludeNulls As Boolean = False) As String
        Dim result As New System.Text.StringBuilder
        Dim firstLoop As Boolean = True

        If String.IsNullOrEmpty(_tableName) Then
            Throw New ManagedException("BuildQuickReplaceSqlStatment requires a TableName")
        End If

        If _quickSetData.Count = 0 Then
            Throw New ManagedException("BuildQuickReplaceSqlStatment requires at least one column to update")
        End If

        result.Append(String.Format("REPLACE INTO `{0}` SET ", _tableName))
        For Each testData In _quickSetData
            If argIncludeNulls OrElse testData.ValueObject IsNot Nothing Then
                If firstLoop = True Then
                    'No comma needed
                Else
                    result.Append(", ")
                End If
                result.Append(testData.ConvertToSqlAssignment)
                firstLoop = False
            End If
        Next

        Return result.ToString
    End Function

    ''' <summary>
    ''' Column names and the table name are written as given, without backticks. Conditions come
    ''' from the where queue, and the set queue supplies only column names, so values queued there
    ''' are ignored.
    ''' </summary>
    Public Function BuildQuickSelectStatmenet() As String
        Dim result As New System.Text.StringBuilder
        Dim firstLoop As Boolean = True

        If String.IsNullOrEmpty(_tableName) Then
            Throw New ManagedException("BuildQuickSelectStatmenet requires a TableName")
        End If

        If _quickSetData.Count = 0 Then
            Throw New ManagedException("BuildQuickUpdateSqlStatment requires at least one column to query")
        End If

        result.Append("SELECT ")
        For Each testData In _quickSetData
            If firstLoop = True Then
                'No comma needed
            Else
                result.Append(", ")
            End If
            result.Append(testData.ColumnName)
            firstLoop = False
        Next
        result.Append(" FROM " + _tableName)

        ' Checked first so that a where list holding only nulls adds no WHERE at all and selects
        ' every row.
        If _quickWhereData.Exists(Function(d) d.ValueObject IsNot Nothing) Then
            firstLoop = True
            result.Append(" WHERE ")
            For Each testData In _quickWhereData
                If testData.ValueObject IsNot Nothing Then
                    If firstLoop = True Then
                        'No Comma Needed
                    Else
                        result.Append(" AND ")
                    End If
                    result.Append(testData.ConvertToSqlAssignment)
                    firstLoop = False
                End If
            Next
        End If
        Return result.ToString
    End Function

    Public Function BuildQuickUpdateSqlStatment(Optional argIncludeNulls As Boolean = False) As String
        Dim result As New System.Text.StringBuilder
        Dim firstLoop As Boolean = True

        If String.IsNullOrEmpty(_tableName) Then
            Throw New ManagedException("BuildQuickUpdateSqlStatment requires a TableName")
        End If

        If _quickSetData.Count = 0 Then
            Throw New ManagedException("BuildQuickUpdateSqlStatment requires at least one column to update")
        End If

        result.Append(String.Format("UPDATE `{0}` SET ", _tableName))
        For Each testData In _quickSetData
            If argIncludeNulls OrElse testData.ValueObject IsNot Nothing Then
                If firstLoop = True Then
                    'No comma needed
                Else
                    result.Append(", ")
                End If
                result.Append(testData.ConvertToSqlAssignment)
                firstLoop = False
            End If
        Next

        ' Unlike the select builder, WHERE is added whenever any condition was queued. Conditions
        ' that are all null therefore leave the text ending in WHERE.
        If _quickWhereData.Count > 0 Then
            firstLoop = True
            result.Append(" WHERE ")
            For Each testData In _quickWhereData
                If testData.ValueObject IsNot Nothing Then
                    If firstLoop = True Then
                        'No Comma Needed
                    Else
                        result.Append(" AND ")
                    End If
                    result.Append(testData.ConvertToSqlAssignment)
                    firstLoop = False
                End If
            Next
        End If

        Return result.ToString
    End Function

    Public Function BuildQuickDeleteSqlStatment(Optional argIncludeNulls As Boolean = False) As String
        Dim result As New System.Text.StringBuilder
        Dim firstLoop As Boolean = True

        If String.IsNullOrEmpty(_tableName) Then
            Throw New ManagedException("BuildQuickDeleteSqlStatment requires a TableName")
        End If

        ' With no conditions queued, the statement has no WHERE and applies to every row of the
        ' table.
        result.Append(String.Format("DELETE FROM `{0}` ", _tableName))
        If _quickWhereData.Count > 0 Then
            firstLoop = True
            result.Append(" WHERE ")
            For Each testData In _quickWhereData
                If testData.ValueObject IsNot Nothing Then
                    If firstLoop = True Then
                        'No Comma Needed
                    Else
                        result.Append(" AND ")
                    End If
                    result.Append(testData.ConvertToSqlAssignment)
                    firstLoop = False
                End If
            Next
        End If

        Return result.ToString
    End Function

    Public Function BuildQuickInsertOnDuplicateUpdate(Optional argIncludeNulls As Boolean = False) As String
        Dim result As New System.Text.StringBuilder
        Dim firstLoop As Boolean = True

        If String.IsNullOrEmpty(_tableName) Then
            Throw New ManagedException("BuildQuickInsertOnDuplicate requires a TableName")
        End If

        If _quickSetData.Count = 0 Then
            Throw New ManagedException("BuildQuickInsertOnDuplicate requires at least one column to update")
        End If

        result.Append(String.Format("INSERT INTO `{0}` SET ", _tableName))
        For Each testData In _quickSetData
            If argIncludeNulls OrElse testData.ValueObject IsNot Nothing Then
                If firstLoop = True Then
                    'No comma needed
                Else
                    result.Append(", ")
                End If
                result.Append(testData.ConvertToSqlAssignment)
                firstLoop = False
            End If
        Next

        ' The same set entries are written a second time, so a row that hits a duplicate key gets
        ' every non-skipped value from the insert part.
        result.Append(" ON DUPLICATE KEY UPDATE  ")
        firstLoop = True
        For Each testData In _quickSetData
            If argIncludeNulls OrElse testData.ValueObject IsNot Nothing Then
                If firstLoop = True Then
                    'No comma needed
                Else
                    result.Append(", ")
                End If
                result.Append(testData.ConvertToSqlAssignment)
                firstLoop = False
            End If
        Next

        Return result.ToString
    End Function

    ''' <summary>
    ''' True only when a first table exists and has at least one row. Later tables are not checked.
    ''' </summary>
    Public Shared Function IsDataSetPopulated(ByVal argDataSet As DataSet) As Boolean
        If argDataSet Is Nothing OrElse
            argDataSet.Tables.Count <= 0 OrElse
            argDataSet.Tables(0).Rows.Count <= 0 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Columns are joined with commas as given, and argWhereStatement is appended verbatim after
    ''' WHERE when non-empty. For example, ("t", "id=1", "a", "b") gives SELECT a,b FROM t WHERE
    ''' id=1. A where argument of Nothing throws when its Length is read.
    ''' </summary>
    Public Shared Function BuildSelectStatement(ByVal argTable As String, ByVal argWhereStatement As String, ParamArray argColumns() As String) As String
        Dim result As New System.Text.StringBuilder
        Dim firstLoop As Boolean = True

        result.Append("SELECT ")
        For Each column In argColumns
            If Not firstLoop Then
                result.Append(",")
            End If
            result.Append(column)
            firstLoop = False
        Next
        result.Append(" FROM " + argTable)

        If argWhereStatement.Length > 0 Then
            result.Append(" WHERE " + argWhereStatement)
        End If

        Return result.ToString
    End Function

    Public Shared Function FormatDateForInsert(ByVal argDate As Date) As String
        ' The invariant culture and HH keep the text on a 24-hour clock whatever the machine's
        ' locale, so a quarter past two in the afternoon gives 14:15:00.
        Return argDate.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Keeps the table name and the column maps, so the instance can build the next statement for
    ''' the same table.
    ''' </summary>
    Public Sub ResetQuickInformation()
        _quickSetData.Clear()
        _quickWhereData.Clear()
    End Sub

    Public Sub Purge()
        _tableName = ""
        _columnList.Clear()
        _primaryKeyList.Clear()
        _quickSetData.Clear()
        _quickWhereData.Clear()
        ' This is the shared cache, so it is cleared for every instance. GetPropertyInformation
        ' refills it on demand.
        _propertyDictionary.Clear()
    End Sub
End Class
