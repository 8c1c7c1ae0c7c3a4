Imports System.IO
Imports System.Text
Imports System.Xml

''' <summary>
''' One script stored "packed" as a single LT_Scripts row: the header columns, and the steps in
''' the ScriptData column as a ScriptSteps data set (XML, ASCII only, so that the
''' "convert(ScriptData using Latin1)" reads of the export keep it unchanged). A script that
''' carries licence data is sealed (encrypted): its steps are not read and it is not copied.
''' </summary>
Public Class clsPackedScript

    ''' <summary>
    ''' The bits of LT_Scripts.ScriptFlags (same values as modEnums.ScriptFlags).
    ''' </summary>
    <Flags>
    Public Enum ScriptFlags
        Offline = 1
        IgnoreForMobile = 2
        PublicShareable = 4
        UserResponse = 8
        SystemScript = 16
        MobileScript = 32
        NetworkDeviceScript = 64
        ContactBasedScript = 128
    End Enum

    Public ScriptId As Integer = -1
    Public FolderId As Integer
    Public ScriptName As String = ""
    Public ScriptNotes As String = ""
    Public Permission As String = ""
    Public EditPermission As String = ""
    Public ComputerScript As Integer
    Public LocationScript As Integer
    Public MaintenanceScript As Integer
    Public FunctionScript As Integer
    Public ScriptVersion As Integer
    Public ScriptGuid As String = ""
    Public Flags As ScriptFlags
    Public Parameters As String = ""
    Private _licenseData As Byte()
    Private _unreadableSteps As Boolean

    ''' <summary>
    ''' The steps: one table "ScriptSteps" with the columns of the ScriptSteps table.
    ''' </summary>
    Public _sciptDataSet As DataSet = NewStepsDataSet()

    Private Shared Function NewStepsDataSet() As DataSet
        Dim ds As New DataSet("PackedScript")
        Dim t As DataTable = ds.Tables.Add("ScriptSteps")
        t.Columns.Add("Action", GetType(Integer)).DefaultValue = 0
        t.Columns.Add("FunctionId", GetType(Integer)).DefaultValue = 0
        For Each p In {"Param1", "Param2", "Param3", "Param4", "Param5"}
            t.Columns.Add(p, GetType(String)).DefaultValue = ""
        Next
        t.Columns.Add("Sort", GetType(Integer)).DefaultValue = 0
        t.Columns.Add("Continue", GetType(String)).DefaultValue = "0"
        t.Columns.Add("OSLimit", GetType(Integer)).DefaultValue = 0
        Return ds
    End Function

    Public Property IsSystemScript As Boolean
        Get
            Return (Flags And ScriptFlags.SystemScript) <> 0
        End Get
        Set(value As Boolean)
            If value Then Flags = Flags Or ScriptFlags.SystemScript Else Flags = Flags And Not ScriptFlags.SystemScript
        End Set
    End Property

    ''' <summary>
    ''' True for a sealed script: one with licence data, or whose step data is not a plain
    ''' step set.
    ''' </summary>
    Public ReadOnly Property IsEncrypted As Boolean
        Get
            Return (_licenseData IsNot Nothing AndAlso _licenseData.Length > 0) OrElse _unreadableSteps
        End Get
    End Property

    Public Function GetScriptStepTable() As DataTable
        Return _sciptDataSet.Tables("ScriptSteps")
    End Function

    ''' <summary>
    ''' Adds a step at the end (Sort numbers follow the order of adding).
    ''' </summary>
    Public Sub AddStep(functionId As Integer, param1 As String, param2 As String)
        Dim r As DataRow = GetScriptStepTable().NewRow()
        r("FunctionId") = functionId
        r("Param1") = If(param1, "")
        r("Param2") = If(param2, "")
        r("Sort") = GetScriptStepTable().Rows.Count
        GetScriptStepTable().Rows.Add(r)
    End Sub

    Public Sub ModifyScriptGuid(newGuid As String)
        ScriptGuid = If(newGuid, "")
    End Sub

    ''' <summary>
    ''' Reads an LT_Scripts row (all columns, ScriptData as bytes or as Latin1 text). False when
    ''' the row lacks the script columns.
    ''' </summary>
    Public Function LoadFromDataRow(row As DataRow) As Boolean
        If row Is Nothing OrElse Not row.Table.Columns.Contains("ScriptID") Then Return False
        ScriptId = CInt(row("ScriptID"))
        FolderId = IntOf(row, "FolderID")
        ScriptName = TextOf(row, "ScriptName")
        ScriptNotes = TextOf(row, "ScriptNotes")
        Permission = TextOf(row, "Permission")
        EditPermission = TextOf(row, "EditPermission")
        ComputerScript = IntOf(row, "ComputerScript")
        LocationScript = IntOf(row, "LocationScript")
        MaintenanceScript = IntOf(row, "MaintenanceScript")
        FunctionScript = IntOf(row, "FunctionScript")
        ScriptVersion = IntOf(row, "ScriptVersion")
        ScriptGuid = TextOf(row, "ScriptGuid")
        Flags = CType(IntOf(row, "ScriptFlags"), ScriptFlags)
        Parameters = TextOf(row, "Parameters")
        _licenseData = BytesOf(row, "LicenseData")
        _sciptDataSet = NewStepsDataSet()
        _unreadableSteps = False
        If IsEncrypted Then Return True

        Dim data As Byte() = BytesOf(row, "ScriptData")
        If data IsNot Nothing AndAlso data.Length > 0 Then
            Try
                Using reader As New StringReader(Encoding.GetEncoding(28591).GetString(data))
                    _sciptDataSet.ReadXml(reader, XmlReadMode.IgnoreSchema)
                End Using
            Catch ex As XmlException
                _sciptDataSet = NewStepsDataSet()
                _unreadableSteps = True
            End Try
        End If
        Return True
    End Function

    ''' <summary>
    ''' The steps as stored in LT_Scripts.ScriptData.
    ''' </summary>
    Public Function BuildLtScriptsStepsColumn() As String
        Dim settings As New XmlWriterSettings With {.Encoding = Encoding.ASCII, .Indent = False}
        Using ms As New MemoryStream()
            Using xw As XmlWriter = XmlWriter.Create(ms, settings)
                _sciptDataSet.WriteXml(xw, XmlWriteMode.IgnoreSchema)
            End Using
            Return Encoding.ASCII.GetString(ms.ToArray())
        End Using
    End Function

    ''' <summary>
    ''' The INSERT of this script as a new LT_Scripts row (the server gives the id). Every text
    ''' goes in as a hex literal, so no value can end the statement.
    ''' </summary>
    Public Function BuildLtScriptsInsertStatement() As String
        Dim sb As New StringBuilder("INSERT INTO lt_scripts (FolderID,ScriptName,ScriptNotes,Permission,EditPermission," &
                                    "ComputerScript,LocationScript,MaintenanceScript,FunctionScript,ScriptVersion,ScriptGuid," &
                                    "ScriptFlags,Parameters,LicenseData,ScriptData,Last_Date) VALUES (")
        sb.Append(FolderId).Append(","c)
        sb.Append(TextLiteral(ScriptName)).Append(","c)
        sb.Append(TextLiteral(ScriptNotes)).Append(","c)
        sb.Append(TextLiteral(Permission)).Append(","c)
        sb.Append(TextLiteral(EditPermission)).Append(","c)
        sb.Append(ComputerScript).Append(","c)
        sb.Append(LocationScript).Append(","c)
        sb.Append(MaintenanceScript).Append(","c)
        sb.Append(FunctionScript).Append(","c)
        sb.Append(ScriptVersion).Append(","c)
        sb.Append(TextLiteral(ScriptGuid)).Append(","c)
        sb.Append(CInt(Flags)).Append(","c)
        sb.Append(TextLiteral(Parameters)).Append(","c)
        sb.Append(BlobLiteral(_licenseData)).Append(","c)
        sb.Append(BlobLiteral(Encoding.ASCII.GetBytes(BuildLtScriptsStepsColumn()))).Append(",NOW())")
        Return sb.ToString()
    End Function

    Private Shared Function TextLiteral(value As String) As String
        If String.IsNullOrEmpty(value) Then Return "''"
        Return "CONVERT(" & BlobLiteral(Encoding.UTF8.GetBytes(value)) & " USING utf8)"
    End Function

    Private Shared Function BlobLiteral(data As Byte()) As String
        If data Is Nothing OrElse data.Length = 0 Then Return "NULL"
        Return "X'" & BitConverter.ToString(data).Replace("-", "") & "'"
    End Function

    Private Shared Function TextOf(row As DataRow, column As String) As String
        If Not row.Table.Columns.Contains(column) OrElse IsDBNull(row(column)) Then Return ""
        If TypeOf row(column) Is Byte() Then Return Encoding.UTF8.GetString(DirectCast(row(column), Byte()))
        Return row(column).ToString()
    End Function

    Private Shared Function IntOf(row As DataRow, column As String) As Integer
        If Not row.Table.Columns.Contains(column) OrElse IsDBNull(row(column)) Then Return 0
        Return CInt(row(column))
    End Function

    Private Shared Function BytesOf(row As DataRow, column As String) As Byte()
        If Not row.Table.Columns.Contains(column) OrElse IsDBNull(row(column)) Then Return Nothing
        If TypeOf row(column) Is Byte() Then Return DirectCast(row(column), Byte())
        Return Encoding.GetEncoding(28591).GetBytes(row(column).ToString())
    End Function
End Class
