' Gathers every table name when the form is built, and exports the current dataview definition as
' a single SQL statement in a file. The export takes the properties gathered by getDataView,
' passes each through CheckString, and writes an Insert into Dataviews that includes a freshly
' generated GUID. The remaining declarations are helper types: a permission name/value pair that
' displays its name, and enums that give the column positions of the condition, field, icon and
' table lists.
Imports EvvaLin.Interfaces

Partial Public Class frmDataviewCreator
    Inherits System.Windows.Forms.Form

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _tableList = New List(Of String)

        ' Each table name in the current database is kept so that table options can offer it; an
        ' empty result leaves the list empty.
        Using DS As DataSet = objdbfrm.ExecuteDataTable("Show Tables;") 'Get a list of all tables to use for table other options
            If DS IsNot Nothing AndAlso DS.Tables(0).Rows.Count > 0 Then
                For Each DR As DataRow In DS.Tables(0).Rows
                    _tableList.Add(DR(0).ToString)
                Next
            End If
        End Using
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' An empty path means no file was chosen, and nothing is exported.
        Dim TestString As String = modUtil.saveFile("SQL File|*.sql", "")
        If TestString.Length > 0 Then

            Dim sqlstring As String = ""

            Dim locationLink As String = ""

            Dim computerLink As String = ""


            ' getDataView builds the dataview properties from the form. sqlstring is then
            ' overwritten with the export statement.
            Dim dvlp As ILabListView.LabListViewProperties = getDataView(computerLink, locationLink, sqlstring)

            sqlstring = " Insert Into Dataviews set name=" & modDBaseHelper.CheckString(cbxDataviews.Text, " ", True)
            sqlstring &= ",columnlist=" & modDBaseHelper.CheckString(dvlp.columnlist, " ", True)
            sqlstring &= ",fieldlist=" & modDBaseHelper.CheckString(dvlp.fieldlist, " ", True)
            sqlstring &= ",hiddenlist=" & modDBaseHelper.CheckString(dvlp.hiddenlist, " ", True)
            sqlstring &= ",sqlbody=" & modDBaseHelper.CheckString(dvlp.body, " ", True)
            sqlstring &= ",groupField=" & modDBaseHelper.CheckString(dvlp.groupField, " ", True)
            sqlstring &= ",sortField=" & modDBaseHelper.CheckString(dvlp.sortField, " ", True)
            sqlstring &= ",sortOrder=" & modDBaseHelper.CheckString(dvlp.sortOrder.ToString(), " ", True)
            sqlstring &= ",sqlwhere=" & modDBaseHelper.CheckString(dvlp.where, " ", True)
            sqlstring &= ",idColumn=" & modDBaseHelper.CheckString(dvlp.idColumn, " ", True)
            sqlstring &= ",formatControl=" & modDBaseHelper.CheckString(dvlp.formatControl, " ", True)
            sqlstring &= ",filterControl=" & modDBaseHelper.CheckString(dvlp.filterControl, " ", True)
            sqlstring &= ",iconControl=" & modDBaseHelper.CheckString(dvlp.iconControl, " ", True)

            ' A new GUID is generated on every export, so two exports of the same dataview differ
            ' in their GUID.
            sqlstring &= String.Format(",GUID='{0}'", Guid.NewGuid().ToString("D"))

            sqlstring &= ";"

            ' Environment variables in the chosen path, such as %USERPROFILE%, are expanded first.
            ' False overwrites any existing file instead of appending to it.
            Dim sw As New System.IO.StreamWriter((System.Environment.ExpandEnvironmentVariables(TestString)), False)
            sw.WriteLine("")
            sw.WriteLine(sqlstring)
            sw.Close()
            MsgBox(sqlstring, MsgBoxStyle.OkOnly, "Saved File")
        End If
    End Sub

    Private _indexEnumDictionary As Dictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)

    ''' <summary>
    ''' Pairs a permission name with its enum value. ToString returns the name so a list shows it,
    ''' while Equals compares only Value, so entries with different names but the same value count
    ''' as equal.
    ''' </summary>
    Private Class PermissionNameValue
        Implements IEquatable(Of PermissionNameValue)

        Public Property Name As String
        Public Property Value As Integer

        Public Sub New()
        End Sub

        Public Sub New(PermisionName As String, EnumValue As Integer)
            Name = PermisionName
            Value = EnumValue
        End Sub

        Public Overrides Function ToString() As String
            Return Name
        End Function

        Public Overloads Function Equals(other As PermissionNameValue) As Boolean Implements IEquatable(Of PermissionNameValue).Equals
            Return Value = other.Value
        End Function
    End Class

    ''' <summary>
    ''' Each member names a column position; for example, EnumFieldListSubItems.Format is position
    ''' 13, the fourteenth counting from zero.
    ''' </summary>
    Private Enum EnumFieldConditionListSubItems As Integer
        Condition = 0
        Value = 1
        FontStyle = 2
        ForeColor = 3
        BackColor = 4
        Affect = 5
    End Enum

    Private Enum EnumFieldListSubItems As Integer
        ColumnName = 0
        Field = 1
        ShowColumn = 2
        Linking = 3
        Sort = 4
        SortDirection = 5
        GroupBy = 6
        Hidden = 7
        IDColumn = 8
        Comparor = 9
        CompareTo = 10
        Table = 11
        Filter = 12
        Format = 13
    End Enum

    Private Enum EnumIconListSubItems As Integer
        Column = 0
        Condition = 1
        Value = 2
        IconNumber = 3
    End Enum

    Private Enum EnumTableListSubItems As Integer
        TableName = 0
        JoinType = 1
        JoinedTable = 2
        SourceColumn = 3
        JoinedColumn = 4
    End Enum

End Class
