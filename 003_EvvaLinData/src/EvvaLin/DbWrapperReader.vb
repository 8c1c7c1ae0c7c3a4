' Implements a forward-only data reader over the first table of an already filled DataSet, so
' results from the connection service can be read like a provider reader. Read moves a row index
' that starts before the first row. The typed getters read through GetValue at that index and cast
' the stored object.
Imports EvvaLin.Data
Imports System.Data.Common

Namespace Global.EvvaLin
Public Class DBWrapperReader
    Inherits DbDataReader

    Private _table As DataTable
    Private _isClosed As Boolean
    ''' <summary>
    ''' -1 means before the first row. Read must succeed before any value is read, because row -1 is
    ''' not a valid index.
    ''' </summary>
    Private _currentRow As Integer = -1

    Public Sub New(dataSet As DataSet)
        If dataSet Is Nothing Then
            Throw New ArgumentNullException("dataSet")
        End If

        If dataSet.Tables.Count = 0 Then
            Throw New ArgumentException("DataSet must contain a table.", "dataSet")
        End If

        ' Only the first table is used; NextResult always reports no further result.
        Me._table = dataSet.Tables(0)
    End Sub

    Public Overrides ReadOnly Property FieldCount As Integer
        Get
            Return Me._table.Columns.Count
        End Get
    End Property

    Default Public Overrides ReadOnly Property Item(name As String) As Object
        Get
            Return Me.GetValue(Me.GetOrdinal(name))
        End Get
    End Property

    Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
        Get
            Return Me.GetValue(ordinal)
        End Get
    End Property

    Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
        ' CType converts the stored value where Visual Basic can, for example a Long cell read by
        ' GetInt32 when it fits. A DBNull cell throws InvalidCastException, so check IsDBNull
        ' first.
        Return CType(Me.GetValue(ordinal), Boolean)
    End Function

    Public Overrides Function GetByte(ordinal As Integer) As Byte
        Return CType(Me.GetValue(ordinal), Byte)
    End Function

    Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer() As Byte, bufferOffset As Integer, length As Integer) As Long
        Dim data As Byte() = DirectCast(Me.GetValue(ordinal), Byte())
        If buffer Is Nothing Then
            ' With no buffer, the full length of the value is returned, letting the caller size
            ' one.
            Return data.Length
        End If
        ' Example: 10 bytes, dataOffset 8 and length 5 give count 2. A dataOffset at or past the
        ' end gives 0 and copies nothing.
        Dim count As Long = Math.Min(CLng(length), data.Length - dataOffset)
        If count <= 0 Then
            Return 0
        End If
        Array.Copy(data, dataOffset, buffer, CLng(bufferOffset), count)
        Return count
    End Function

    Public Overrides Function GetChar(ordinal As Integer) As Char
        Return CType(Me.GetValue(ordinal), Char)
    End Function

    Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer() As Char, bufferOffset As Integer, length As Integer) As Long
        Throw New NotSupportedException()
    End Function

    Public Overrides Function GetDateTime(ordinal As Integer) As Date
        ' DirectCast needs the cell to hold a Date already; unlike the CType getters, it tries no
        ' conversion.
        Return DirectCast(Me.GetValue(ordinal), Date)
    End Function

    Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
        Return CType(Me.GetValue(ordinal), Decimal)
    End Function

    Public Overrides Function GetDouble(ordinal As Integer) As Double
        Return CType(Me.GetValue(ordinal), Double)
    End Function

    Public Overrides Function GetEnumerator() As IEnumerator
        Throw New NotSupportedException()
    End Function

    Public Overrides Function GetFloat(ordinal As Integer) As Single
        Return CType(Me.GetValue(ordinal), Single)
    End Function

    Public Overrides Function GetGuid(ordinal As Integer) As Guid
        Return CType(Me.GetValue(ordinal), Guid)
    End Function

    Public Overrides Function GetInt16(ordinal As Integer) As Short
        Return CType(Me.GetValue(ordinal), Short)
    End Function

    Public Overrides Function GetInt32(ordinal As Integer) As Integer
        Return CType(Me.GetValue(ordinal), Integer)
    End Function

    Public Overrides Function GetInt64(ordinal As Integer) As Long
        Return CType(Me.GetValue(ordinal), Long)
    End Function

    Public Overrides Function GetString(ordinal As Integer) As String
        Return DirectCast(Me.GetValue(ordinal), String)
    End Function

    Public Overrides Function GetValue(ordinal As Integer) As Object
        Return Me._table.Rows(Me._currentRow).Item(ordinal)
    End Function

    Public Overrides Function GetValues(result() As Object) As Integer
        ' result must have room for at least FieldCount values, and the count returned is always
        ' FieldCount.
        Array.Copy(Me._table.Rows(Me._currentRow).ItemArray, result, Me._table.Columns.Count)
        Return Me._table.Columns.Count
    End Function

    Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
        ' The DataTable stores database NULL as DBNull, which is what this tests.
        Return TypeOf Me.GetValue(ordinal) Is DBNull
    End Function

    Public Overrides ReadOnly Property HasRows As Boolean
        Get
            ' Counts the table's rows, however far Read has moved.
            Return (Me._table.Rows.Count > 0)
        End Get
    End Property

    Public Overrides ReadOnly Property IsClosed As Boolean
        Get
            Return Me._isClosed
        End Get
    End Property

    Public Overrides ReadOnly Property Depth As Integer
        Get
            Throw New NotSupportedException
        End Get
    End Property

    Public Overrides ReadOnly Property RecordsAffected As Integer
        Get
            Throw New NotSupportedException
        End Get
    End Property

    Public Overrides Function GetDataTypeName(ordinal As Integer) As String
        Throw New NotSupportedException
    End Function

    Public Overrides Function GetFieldType(ordinal As Integer) As Type
        ' The CLR type the DataSet gave the column.
        Return Me._table.Columns(ordinal).DataType
    End Function

    Public Overrides Function GetName(ordinal As Integer) As String
        Return Me._table.Columns(ordinal).ColumnName
    End Function

    Public Overrides Function GetOrdinal(name As String) As Integer
        Throw New NotSupportedException
    End Function

    Public Overrides Function GetSchemaTable() As DataTable
        Throw New NotSupportedException
    End Function

    Public Overrides Function NextResult() As Boolean
        Return False
    End Function

    Public Overrides Sub Close
        ' Only sets the flag; the table stays in memory and its values remain readable.
        Me._isClosed = True
    End Sub

    Public Overrides Function Read As Boolean
        ' With 3 rows, Read moves the index to 0, 1 and 2 and returns True each time. It then
        ' returns False and leaves the index at 2.
        If Me._currentRow < (Me._table.Rows.Count - 1) Then
            Me._currentRow = Me._currentRow + 1
            Return True
        Else
            Return False
        End If
    End Function

End Class
End Namespace
