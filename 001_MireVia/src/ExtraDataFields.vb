''' <summary>
''' Stores and fetches per-record values for named extra fields, kept in ExtraFieldData and keyed by
''' a record id and an ExtraField id, where ExtraField holds each field's definition and IsEncrypted
''' flag. Every write first learns the field's IsEncrypted flag and encrypts the value before an
''' insert-or-update, and every read decrypts the values of encrypted fields after the query. The
''' internal pair works on an EvvaLinExtraData object and finds the field by ID, then Guid, then
''' Name, filling in the ID it finds. The EDF pair takes field ids directly, and the set reader
''' returns a whole DataSet with values already decrypted. The text "-9999" is the not-found or
''' failure value throughout.
''' </summary>
Module ExtraDataFields
    ''' <summary>
    ''' Used by WriteEDF to learn whether a field's values must be encrypted before storing.
    ''' </summary>
    Private Const FieldEncryptionQuery As String = "SELECT IsEncrypted from ExtraField WHERE Id={0} LIMIT 1"
    ''' <summary>
    ''' When the insert hits an existing unique key, only Value is replaced. {2} lands inside single
    ''' quotes.
    ''' </summary>
    Private Const FieldWriteQuery As String = "INSERT into ExtraFieldData (Id, ExtraFieldId, Value) Values({0}, {1}, '{2}') ON DUPLICATE KEY UPDATE Value=Values(Value)"
    ''' <summary>
    ''' Rows with Id 0 act as a default: for dataId 42 with rows 42 and 0, the descending sort
    ''' returns row 42, and with only row 0 present that value is returned. {1} is a condition on
    ''' ExtraField.
    ''' </summary>
    Private Const FieldReadQuery As String = "SELECT Value, IsEncrypted, ExtraField.Id FROM ExtraFieldData
LEFT JOIN Extrafield ON Extrafield.Id = ExtraFieldData.extraFieldId
WHERE extraFieldData.Id IN ({0}, 0) AND {1} ORDER BY extraFieldData.Id DESC LIMIT 1"
    ''' <summary>
    ''' {0} is an optional extra select list that must end in a comma, {1} optional joins, {2} an
    ''' optional complete WHERE clause.
    ''' </summary>
    Private Const FieldReadSetQuery As String = "SELECT ExtraField.Name, ExtraFieldData.Value, {0} ExtraField.IsEncrypted FROM ExtraField
JOIN ExtraFieldData ON ExtraField.Id = ExtraFieldData.ExtraFieldId
{1} {2}"

    '''<summary>Reads a value from the extraFieldData table.</summary>
    '''<param name="dbhost">The database to use.</param>
    '''<param name="dataId">The data ID to read from.</param>
    '''<param name="Data">The extra data to read.</param>
    Public Sub ReadExtraDataInternal(dbhost As Interfaces.IDb, ByVal dataId As Integer, ByRef Data As EvvaLin.Interfaces.EvvaLinExtraData)
        ' Data is ByRef, so the caller gets this new placeholder object back and no query runs.
        If Data Is Nothing Then
            Data = New EvvaLin.Interfaces.EvvaLinExtraData("URR")
            Data.Value = "-9999"
            Data.ID = -9999
            Data.Guid = ""
            Return
        Else
            If dbhost Is Nothing Then
                Data.Value = "-9999"
                Return
            End If
            ' Preset so the value stays "-9999" if no row matches or the query fails.
            Data.Value = "-9999"
        End If
        Dim sql As String = ""
        ' A positive ID wins, then a non-empty Guid, then Name. Guid and Name are matched with
        ' LIKE, so wildcard characters in them act as patterns.
        If Data.ID > 0 Then
            sql = String.Format(FieldReadQuery, dataId, String.Format("extraField.ID = '{0}'", StringUtilities.CheckString(Data.ID.ToString, "")))

        ElseIf (Not Data.Guid = "") Then
            sql = String.Format(FieldReadQuery, dataId, String.Format("extraField.LtGuid LIKE '{0}'", StringUtilities.CheckString(Data.Guid, "")))
        Else
            sql = String.Format(FieldReadQuery, dataId, String.Format("extraField.Name LIKE '{0}'", StringUtilities.CheckString(Data.Name, "")))
        End If
        Dim ds As System.Data.DataSet = dbhost.ExecuteDataTable(sql)
        Try
            If Not ds Is Nothing Then
                If ds.Tables.Count < 1 Then Exit Sub
                If ds.Tables(0).Rows.Count < 1 Then Exit Sub
            Else
                Exit Sub
            End If

            Dim dr As System.Data.DataRow = ds.Tables(0).Rows(0)

            ' Stores the ID resolved by Guid or Name, so later calls on this object take the ID
            ' path.
            If Data.ID < 1 Then Data.ID = CInt(dr("Id"))

            If CInt(dr("IsEncrypted")) = 1 Then
                Data.Value = EvvaLinHash.Decrypt(CStr(dr("Value")), "", "ENCRYPTION_KEY_PLACEHOLDER")
            Else
                Data.Value = CStr(dr("Value"))
            End If
        Catch ex As Exception
            ' The logged text includes the full SQL.
            LogEvent(String.Format("Error in ReadExtraData - Query:{0}   Error Message:{1}", sql, ex.Message))
        Finally
            ' Runs on every Exit Sub inside the Try as well as after errors.
            ds?.Dispose()
        End Try
    End Sub

    '''<summary>Writes a value to the extraFieldData table.</summary>
    '''<param name="dbhost">The database to use.</param>
    '''<param name="data">The extra data to write</param>
    Friend Sub WriteExtraDataInternal(dbhost As Interfaces.IDb, dataId As Integer, ByRef Data As EvvaLin.Interfaces.EvvaLinExtraData)
        ' Record ids below 1 are rejected, so the Id 0 default row that reads fall back to is
        ' never written here.
        If dataId < 1 Then Return

        Try
            Dim securedField As Boolean = False

            ' One query resolves the field id and its encryption flag together.
            If Data.ID < 1 Then
                ' Get ExtraFieldId from name
                Dim sql As String = ""
                If Not Data.Guid = "" Then
                    sql = String.Format("SELECT ID, IsEncrypted FROM extraField WHERE LtGuid LIKE '{0}'", StringUtilities.CheckString(Data.Guid, ""))
                Else
                    sql = String.Format("SELECT ID, IsEncrypted FROM extraField WHERE name LIKE '{0}'", StringUtilities.CheckString(Data.Name, ""))
                End If
                Using ds As DataSet = dbhost.ExecuteDataTable(sql)
                    Try
                        ' With no matching field, Rows(0) throws, and the ID becomes 0 so the
                        ' check below skips the write.
                        Dim dr As System.Data.DataRow = ds.Tables(0).Rows(0)
                        Data.ID = CInt(dr("Id"))
                        If CInt(dr("IsEncrypted")) = 1 Then
                            securedField = True
                        End If
                    Catch ex As Exception
                        Data.ID = 0
                    End Try
                End Using
            Else
                ' Check Security of field
                Try
                    ' A result equal to the "-9999" default passed in means no such field, and
                    ' nothing is written.
                    Dim encryptedFlag As String = dbhost.GetValue(String.Format("SELECT `IsEncrypted` FROM `extrafield` WHERE `ID` = {0}", Data.ID), "-9999")
                    If encryptedFlag = "-9999" Then Return
                    ' CBool accepts numeric text such as "0" or "1", or "True"/"False"; other text
                    ' throws and is logged here.
                    securedField = CBool(encryptedFlag)
                Catch ex As Exception
                    LogEvent(String.Format("Error in WriteExtraData - Field:{0}   Error Message:{1}", Data.ID, ex.Message))
                    Return
                End Try
            End If

            If Data.ID < 1 Then Return

            Dim sqlUpdate As String = ""
            ' Encrypted output is inserted as is, while plain text first goes through CheckString.
            If securedField Then
                sqlUpdate = String.Format(FieldWriteQuery, dataId, Data.ID, EvvaLinHash.Encrypt(Data.Value, "", "", "ENCRYPTION_KEY_PLACEHOLDER"))
            Else
                sqlUpdate = String.Format(FieldWriteQuery, dataId, Data.ID, StringUtilities.CheckString(Data.Value, ""))
            End If
            dbhost.ExecuteNonQuery(sqlUpdate)

        Catch ex As Exception
            LogEvent("Plugin Error " & ex.TargetSite.Name & ": " & ex.Message)
        End Try
    End Sub

    Public Function ReadEDF(dbhost As Interfaces.IDb, fieldId As Integer, valueId As Integer) As String
        Try
            ' Same fallback to record 0 as the internal read. A missing row makes Rows(0) throw,
            ' and the empty Catch then yields "-9999".
            Using ds As DataSet = dbhost.ExecuteDataSet(String.Format(FieldReadQuery, valueId, "extraField.Id=" & fieldId))
                Dim dr As System.Data.DataRow = ds.Tables(0).Rows(0)
                If CBool(dr("IsEncrypted")) Then
                    Return EvvaLinHash.Decrypt(CStr(dr("value")), "", "ENCRYPTION_KEY_PLACEHOLDER")
                Else
                    Return CStr(dr("value"))
                End If
            End Using
        Catch ex As Exception

        End Try
        Return "-9999"
    End Function

    ''' <summary>
    ''' Returns False when the field does not exist or when the database reports no affected rows.
    ''' </summary>
    Public Function WriteEDF(dbhost As Interfaces.IDb, fieldId As Integer, valueId As Integer, value As String) As Boolean
        ' Figure out if this thing is already using encryption
        Dim sqlEncryptQuery As String = String.Format(FieldEncryptionQuery, fieldId)
        Dim result As String = dbhost.GetValue(sqlEncryptQuery, "-9999")
        If result = "-9999" Then
            'No query information found
            Return False
        End If

        Dim fieldEncryption As Boolean = CBool(result)
        Dim sqlUpdate As String = ""
        Dim updateValue As String
        If fieldEncryption Then
            updateValue = EvvaLinHash.Encrypt(value, "", "", "ENCRYPTION_KEY_PLACEHOLDER")
        Else
            updateValue = StringUtilities.CheckString(value, "")
        End If
        sqlUpdate = String.Format(FieldWriteQuery, valueId, fieldId, updateValue)
        Dim result1 As Integer = dbhost.ExecuteNonQuery(sqlUpdate)
        If result1 > 0 Then Return True
        Return False
    End Function

    Public Function ReadEDFSet(dbhost As Interfaces.IDb, selectFields As String, joinClauses As String, whereClause As String) As System.Data.DataSet
        Dim res As System.Data.DataSet = Nothing
        Try
            ' The comma lets the caller's columns precede ExtraField.IsEncrypted. For example,
            ' "ExtraFieldData.Id" becomes "ExtraFieldData.Id," in the select list. A Nothing
            ' selectFields throws here and ends in the Catch, which returns Nothing.
            If Not selectFields.Trim.Length = 0 Then
                If Not selectFields.Trim.EndsWith(",") Then
                    selectFields &= ","
                End If
            End If
            If Not whereClause = "" Then
                whereClause = "WHERE " & whereClause
            End If
            res = dbhost.ExecuteDataSet(String.Format(FieldReadSetQuery, selectFields, joinClauses, whereClause))
            ' Decryption rewrites only the in-memory rows, not the table.
            For Each row As System.Data.DataRow In res.Tables(0).Rows
                If CInt(row("IsEncrypted")) = 1 Then
                    row("Value") = EvvaLinHash.Decrypt(CStr(row("Value")), "", "ENCRYPTION_KEY_PLACEHOLDER")
                End If
            Next
            ' IsEncrypted is dropped only when selectFields is exactly empty. Whitespace-only or
            ' caller-supplied lists keep the column.
            If selectFields = "" Then res.Tables(0).Columns.Remove("IsEncrypted")
        Catch ex As Exception
            LogEvent(String.Format("Error in ReadEDFSet - Error Message:{0}", ex.Message))
            ' On any error the partly built DataSet is released and Nothing is returned.
            res?.Dispose()
            res = Nothing
        End Try
        Return res
    End Function
End Module
